/*
 * Builds a themed, padded, scrollable multiline text area. The outer view holds a scroll view,
 * which holds a click-catching container, which holds a grid cell that wraps the editor. Typing or
 * calling Update sets a change flag and triggers a re-layout. SizeChanged then insets everything
 * by the padding, asks the field how tall its text needs to be (never less than the visible scroll
 * height) and sets the scroll content size to match, so long text scrolls. Clicks on the container
 * and focus arriving through container navigation are all redirected into the editor.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
    public class RPExportTextArea : CPView
    {
        /// <summary>
        /// Created in the constructor; Unload still checks it for null before forwarding.
        /// </summary>
        private RPExportTextAreaField _textField;
        /// <summary>
        /// Only ever set to true in this class and never cleared, so it reports whether anything
        /// changed since construction.
        /// </summary>
        private bool _hasChanges;
        private CPScrollView _scrollView;
        private CPInteractionView _scrollContainer;

        public RPExportTextArea(string contextId, string hintText) : base(contextId)
        {
            _hasChanges = false;

            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            SetCornerRadius(CurrentTheme.ItemCornerRadius);
            CurrentTheme.ApplyLevel1Shadow(this);

            // Alpha is 255 times RestOpacity, truncated by the int cast; a RestOpacity of 0.5
            // gives 127.
            Color hintTextColor = ColorUtility.ApplyAlphaToNativeColor((int)(255.0 * CurrentTheme.RestOpacity), CurrentTheme.ForegroundColor.Native);

            _scrollView = new CPScrollView(ContextId);
            _scrollView.SetBackgroundColor(CPTheme.ClearColor().Native);
            _scrollView.PinchGestureEnabled = false;
            _scrollView.AlwaysBounceVertical = false;
            AddSubview(_scrollView);

            _scrollContainer = new CPInteractionView(ContextId);
            _scrollContainer.IsFocusable = false;
            // A click anywhere on the container hands focus to the editor.
            _scrollContainer.AddClickHandler(new PointExecutionBlock(delegate (double x, double y)
            {
                _textField.GiveEditorFocus();

            }));
            _scrollContainer.SetBackgroundColor(CPTheme.ClearColor().Native);
            _scrollView.AddSubview(_scrollContainer);

            _textField = new RPExportTextAreaField(ContextId, hintText);
            _textField.Editor.RegisterScrollView(_scrollView);
            _textField.Editor.SetHintTextColor(hintTextColor);
            _textField.Editor.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _textField.Editor.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            _textField.Editor.SetTextAlignment(TextAlignment.Left);
            _textField.Editor.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            // Newlines are allowed so the text can span several lines.
            _textField.Editor.DisableNewLines = false;
            _scrollContainer.AddSubview(_textField);

            // Each text change re-runs layout, so the content size keeps up with the editor's
            // growing height.
            _textField.Editor.RegisterTextChanged(delegate
            {
                TriggerSizeChanged();
                _hasChanges = true;
            });
        }

        public string GetText()
        {
            return _textField.Editor.GetText();
        }

        public void SetText(string text)
        {
             _textField.Editor.SetText(text);
        }

        public bool HasChanges()
        {
            return _hasChanges;
        }

        /// <summary>
        /// Marks the area changed and re-lays it out even when the text itself has not changed.
        /// </summary>
        public void Update()
        {
            _hasChanges = true;
            TriggerSizeChanged();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double padding = CurrentTheme.Padding15;
            double topPadding = padding;

            // Example: with padding 15, w 300 and h 200, the inner width is 270 and scrollH is
            // 170. If the text needs 400, the content is 270 by 400 and scrolls; if it needs only
            // 100, the field is stretched to 170.
            w = w - (padding * 2);
            double scrollH = h - topPadding - padding;

            MeasureView(_scrollView, padding, topPadding, w, h - topPadding - padding);

            double calculatedHeight = _textField.GetCalculatedHeight(w, scrollH);
            _scrollContainer.MeasureView(_textField, 0, 0, w, calculatedHeight);

            _scrollView.SetContentSize(w, Math.Max(scrollH, calculatedHeight));
        }

        public override void Unload()
        {
            base.Unload();

            if (_textField != null)
            {
                _textField.Unload();
            }
        }
    }

    /// <summary>
    /// Cell that hosts the multiline editor; as a focusable container it sends every kind of focus
    /// entry to the editor.
    /// </summary>
    public class RPExportTextAreaField : CPGridViewItemCellBase, DynamicFocusableContainer
    {
        private CPMultilineTextView _rtb;

        public RPExportTextAreaField(string contextId, string hintText) : base(contextId, CPTheme.ItemGuideStyleSmall, "x")
        {
            _rtb = new CPMultilineTextView(contextId);
            _rtb.TextBoxPadding = 0;
            _rtb.SetHintText(hintText);

            // Registered with the text view manager here and unregistered in Unload, so the two
            // must stay paired.
            CPTextViewManager.Register(_rtb, null);
            _rtb.KeyboardResizeMode = CPTextViewOnScreenKeyboardResizeMode.CUSTOM;

            ContentContainer.SetBackgroundColor(CPTheme.ClearColor().Native);
            ContentContainer.AddSubview(_rtb);
        }

        public CPMultilineTextView Editor
        {
            get
            {
                return _rtb;
            }
        }

        public double GetCalculatedHeight(double w, double scrollH)
        {
             // CalculateSizeToFit has to run first so that GetCalculatedHeight reads a height
             // measured for this width. The Math.Max keeps the field at least as tall as the
             // visible scroll area.
             _rtb.CalculateSizeToFit(w);
             return Math.Max(_rtb.GetCalculatedHeight(), scrollH);
        }

        protected override bool SupportsHighlightBackgroundView
        {
            get
            {
                return false;
            }
        }

        protected override void LayoutContent(double w, double h)
        {
            ContentContainer.MeasureView(_rtb, 0, 0, w, h);
        }

        public void GiveEditorFocus()
        {
            _rtb.SetFocus();
        }

        public void ContainerGotForwardFocus()
        {
            GiveEditorFocus();
        }

        public void ContainerGotBackwardFocus()
        {
            GiveEditorFocus();
        }

        /// <summary>
        /// Always true, so container navigation always stops on this field.
        /// </summary>
        public bool ContainerHasFocusableElements()
        {
            return true;
        }

        public void ElementInContainerGotManualFocus(CPViewBase element)
        {
            GiveEditorFocus();
        }

        public override void Unload()
        {
            base.Unload();
            CPTextViewManager.UnregisterTextView(_rtb);
        }
    }
}
