/*
 * Shows the editable card with a title box above a scrollable multi-line editor. Its initial
 * values come from the widget. Every title edit is written straight to the widget's Title, while
 * the body text reaches the data spec only through SaveToDataSpec. Title edits, body edits and
 * toolbar updates all set _hasChanges, which the dialog reads to decide whether to prompt or save.
 * Layout recomputes the editor's height from its text and sizes the scroll content to match.
 */
using Infragistics.ReportPlus.DashboardModel;
using System;
using System.Linq;

namespace Infragistics
{
    /**
    * @hidden 
    */
    public class RPEditorTextVisualizationTextArea : CPView, CPTextViewKeyboardDelegate
    {
        private Widget _widget;

        private CPGridViewItemTextBoxCell _titleBox;
        private RPEditorTextVisualizationTextField _textField;

        /// <summary>
        /// Starts false and is set by title edits, body edits and Update. No code here clears it.
        /// </summary>
        private Boolean _hasChanges;

        private CPScrollView _scrollView;
        private CPInteractionView _scrollContainer;

        public RPEditorTextVisualizationTextArea(String contextId, Widget widget, DashboardTheme theme) : base(contextId)
        {
            _widget = widget;
            _hasChanges = false;

            SetBackgroundColor(NativeColorUtility.ConvertIntToNativeColor(theme.WidgetBackgroundColor));

            SetCornerRadius(CurrentTheme.ItemCornerRadius);
            CurrentTheme.ApplyLevel1Shadow(this);

            // The hint colour is the foreground colour with an alpha of 255 times RestOpacity,
            // truncated. For example, 0.6 gives 153.
            var fcolor = ColorUtility.ApplyAlphaToNativeColor((Int32)(255 * CurrentTheme.RestOpacity), ColorUtility.ConvertToNative(theme.ForegroundColor));

            _titleBox = new CPGridViewItemTextBoxCell(ContextId, CPTheme.ItemGuideStyleMedium, "x");
            _titleBox.UseBorder = false;
            _titleBox.UseShadow = false;
            _titleBox.SupportsHoverBackground = false;
            _titleBox.OverrideFontSize = CurrentTheme.FontSizeH4;
            _titleBox.TextView.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Title));
            _titleBox.TextView.SetHintTextColor(fcolor);
            _titleBox.TextView.SetTextColor(NativeColorUtility.ConvertIntToNativeColor(theme.ForegroundColor));
            _titleBox.SetBackgroundColor(NativeColorUtility.ConvertIntToNativeColor(theme.WidgetBackgroundColor));
            _titleBox.EnsureStates();
            _titleBox.TextView.DisableNewLines = false;
            _titleBox.SetAccessibilityName("NewTextboxTitle");
            AddSubview(_titleBox);

            _scrollView = new CPScrollView(ContextId);
            _scrollView.SetBackgroundColor(CPTheme.ClearColor().Native);
            _scrollView.PinchGestureEnabled = false;
            _scrollView.AlwaysBounceVertical = false;
            this.AddSubview(_scrollView);

            _scrollContainer = new CPInteractionView(ContextId);
            _scrollContainer.IsFocusable = false;
            // Clicking anywhere in the scroll content, including empty space below the text, moves
            // focus into the editor.
            _scrollContainer.AddClickHandler(new PointExecutionBlock((x, y) =>
            {
                _textField.GiveEditorFocus();
            }));
            _scrollContainer.SetBackgroundColor(CPTheme.ClearColor().Native);
            _scrollView.AddSubview(_scrollContainer);

            _textField = new RPEditorTextVisualizationTextField(ContextId);
            _textField.Editor.RegisterScrollView(_scrollView);
            _textField.Editor.SetHintTextColor(fcolor);
            _textField.Editor.SetTextColor(NativeColorUtility.ConvertIntToNativeColor(theme.ForegroundColor));
            _textField.Editor.SetBackgroundColor(NativeColorUtility.ConvertIntToNativeColor(theme.WidgetBackgroundColor));
            _textField.Editor.KeyboardDelegate = this;
            _textField.SetAccessibilityName("NewTextboxText");
            _scrollContainer.AddSubview(_textField);

            // The stored values load before the change handlers below are registered, so filling
            // in the initial title and text does not set _hasChanges.
            SetValuesFromSpec();

            _titleBox.RegisterTextChanged(new ExecutionBlock(() =>
            {
                TitleChanged();
            }));

            // Body edits trigger a relayout because the editor's height is recomputed from its
            // text in SizeChanged.
            _textField.Editor.RegisterTextChanged(new ExecutionBlock(() =>
            {
                base.TriggerSizeChanged();
                _hasChanges = true;
            }));
        }

        /// <summary>
        /// On-screen keyboard resizing applies to this whole text area rather than to the editor
        /// alone.
        /// </summary>
        public CPViewBase ResolveViewToResizeForKeyboard(CPTextViewBase textView)
        {
            return this;
        }

        public Boolean HasChanges()
        {
            return _hasChanges;
        }


        /// <summary>
        /// The title is copied into the widget on every keystroke. A title that is null or only
        /// whitespace uses the regular font, and any other title uses the medium font; for example,
        /// "  " trims to "" and so gets the regular font.
        /// </summary>
        private void TitleChanged()
        {
            String text = _titleBox.TextView.GetText();
            _widget.Title = text;

            _hasChanges = true;

            if (text == null || NativeStringUtility.Trim(text).Length == 0)
            {
                _titleBox.Font = CurrentTheme.RegularFont;
            }
            else
            {
                _titleBox.Font = CurrentTheme.MediumFont;
            }
        }

        private void SetValuesFromSpec()
        {
            var spec = (TextBoxDataSpec)_widget.DataSpec;
            _titleBox.SetText(_widget.Title);

            TextBoxVisualization.SetupTextboxWithSpec(_textField.Editor, spec);
        }

        /// <summary>
        /// Applies the alignment and font size that the toolbar has already written into the spec,
        /// without touching the text.
        /// </summary>
        private void SetValuesFromToolbar()
        {
            var spec = (TextBoxDataSpec)_widget.DataSpec;
            _textField.Editor.SetTextAlignment(VisualizationHelper.ResolveTextAlignment(spec.Alignment));
            _textField.Editor.SetFont(VisualizationHelper.ResolveFontSize(ContextId, spec.FontSize), CurrentTheme.RegularFont);
        }

        /// <summary>
        /// Copies only the body text; the title is already on the widget.
        /// </summary>
        public void SaveToDataSpec(TextBoxDataSpec dataspec)
        {
            dataspec.Text = _textField.Editor.GetText();
        }

        /// <summary>
        /// The dialog calls this after each toolbar change. The change is marked first, then the
        /// new font and alignment are applied, then layout is redone for the new text height.
        /// </summary>
        public void Update()
        {
            _hasChanges = true;

            SetValuesFromToolbar();

            base.TriggerSizeChanged();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // Small screens use the expanding keyboard mode; all others resize only while editing.
            if (CurrentTheme.IsSmallScreen)
            {
                _textField.Editor.KeyboardResizeMode = CPTextViewOnScreenKeyboardResizeMode.ResizeExpanding;
            }
            else
            {
                _textField.Editor.KeyboardResizeMode = CPTextViewOnScreenKeyboardResizeMode.ResizeWhenEditing;
            }

            var padding = CurrentTheme.Padding15;

            var dy = padding;

            // The title is measured at the full width before w is reduced for the side margins.
            var titleH = _titleBox.GetCalculatedHeight(w);
            this.MeasureView(_titleBox, 0.0, dy, w, titleH);
            dy += titleH + padding;

            var margin = padding;
            w -= margin * 2.0;
            var maxH = h - dy - padding;

            // For example, with w=500, h=400, padding 15 and a title height of 40, dy becomes 70
            // and the scroll view is placed at (15, 70) with size 470 by 315.
            this.MeasureView(_scrollView, padding, dy, w, h - dy - padding);

            var viewHeight = _textField.GetCalculatedHeight(w);
            _scrollContainer.MeasureView(_textField, 0.0, 0.0, w, viewHeight);
            // The content is never shorter than the visible area: a 200-high text keeps a 315-high
            // content, while a 600-high text scrolls.
            _scrollView.SetContentSize(w, Math.Max(maxH, viewHeight));
        }
    }
}
