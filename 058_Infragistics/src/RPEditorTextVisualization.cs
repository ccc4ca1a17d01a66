/*
 * Runs the modal dialog that creates or edits a text box widget. Show builds the view and opens it
 * as a modal popup. The constructor makes a default widget when none is given, then hands that
 * same Widget object to both the toolbar and the text area, and the toolbar's callback reaches the
 * text area through Updated. Title, font size and alignment are written into the widget as they
 * change, while the body text is copied in only when the tick button saves. Saving then replaces
 * the visualization settings, passes the widget to the success block and closes the popup.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Reveal.Sdk;
using System;

namespace Infragistics
{
    /**
    * @hidden 
    */
    public class RPEditorTextVisualization : CPViewBase, CPPopupViewDelegate
    {
        /// <summary>
        /// Receives the edited widget; it is invoked only from SaveVisualization, and only when the
        /// text area reports changes.
        /// </summary>
        private ObjectBlock _successBlock;

        private RPEditorTextVisualizationToolbar _toolbar;
        private RPEditorTextVisualizationTextArea _textArea;
        private DashboardTheme _dashboardTheme;
        private Widget _widget;

        public RPEditorTextVisualization(string contextId, Widget widget, DashboardTheme theme, ObjectBlock successBlock) : base(contextId)
        {
            _widget = widget;
            _dashboardTheme = theme;
            // A null widget means a new text box: it gets a fresh id, a 30 by 30 span and a text
            // spec with empty text.
            if (_widget == null)
            {
                _widget = new Widget();
                _widget.Id = NativeDataLayerUtility.NewUuid();
                _widget.RowSpan = 30;
                _widget.ColumnSpan = 30;
                _widget.DataSpec = new TextBoxDataSpec() { Text = "" };
            }

            _successBlock = successBlock;

            // Each toolbar change runs this callback, so the text area re-reads the font size and
            // alignment that the toolbar has just written into the shared data spec.
            _toolbar = new RPEditorTextVisualizationToolbar(ContextId, _widget, new ExecutionBlock(() =>
            {
                this.Updated();
            }));
            this.AddSubview(_toolbar);

            _textArea = new RPEditorTextVisualizationTextArea(ContextId, _widget, _dashboardTheme);
            this.AddSubview(_textArea);
        }

        private void Updated()
        {
            _textArea.Update();
        }

        public static void Show(CPViewBase relativeView, Widget widget, DashboardTheme theme, ObjectBlock successBlock)
        {
            RPEditorTextVisualization visview = new RPEditorTextVisualization(relativeView.ContextId, widget, theme, successBlock);
            // Show checks the widget argument, not the default widget the constructor may create,
            // so a null argument yields the "new" title and any other value yields the "edit"
            // title.
            var title = widget == null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NewTextbox) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditTextbox);
            CPPopupManager.ShowModalDialogWithView(relativeView, visview, NativeEMLocalizeUtil.Localize(title), EMIcons.Icons().GetTextboxIcon(), visview.GetNavBarButtons(), false, true);
        }

        /// <summary>
        /// Builds the buttons in the order tick (save), close, then help, and adds help only when
        /// the SDK is not embedded.
        /// </summary>
        public CPList GetNavBarButtons()
        {
            CPList buttons = new CPList();

            CPIconLabelButton editButton = new CPIconLabelButton(ContextId, CurrentTheme.NavButtonStyleGuideSize);
            editButton.SetIcon(EMIcons.Icons().GetTickIcon());
            editButton.AddClickHandler(new PointExecutionBlock((x, y) =>
            {
                SaveVisualization();
            }));
            buttons.Add(editButton);

            CPIconLabelButton closeButton = new CPIconLabelButton(ContextId, CurrentTheme.NavButtonStyleGuideSize);
            closeButton.SetIcon(EMIcons.Icons().GetCloseIcon());
            closeButton.AddClickHandler(new PointExecutionBlock((x, y) =>
            {
                this.CloseEditor();
            }));
            buttons.Add(closeButton);

            if (!SdkUtility.IsEmbedded())
            {
                CPIconLabelButton helpButton = new CPIconLabelButton(ContextId, CurrentTheme.NavButtonStyleGuideSize);
                helpButton.SetIcon(EMIcons.Icons().GetHelpIcon());
                helpButton.AddClickHandler(new PointExecutionBlock((x, y) =>
                {
                    RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.TextBoxVisualization);
                }));
                buttons.Add(helpButton);
            }

            return buttons;
        }

        /// <summary>
        /// With no changes it closes at once. Otherwise it asks whether to save: Save runs the
        /// normal save path, Discard closes without saving, and the third choice does nothing, so
        /// the editor stays open.
        /// </summary>
        private void CloseEditor()
        {
            if (_textArea.HasChanges())
            {
                ObjectBlock noBlock = new ObjectBlock((object obj) => {
                });

                ObjectBlock discardBlock = new ObjectBlock((obj) =>
                {
                    CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
                });

                ObjectBlock saveBlock = new ObjectBlock((obj) =>
                {
                    SaveVisualization();
                });

                // A null or empty title falls back to the generic text box name, which is then put
                // in place of "%@" in the save prompt.
                String widgetName = _widget.Title == null || _widget.Title == "" ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TextboxViz) : _widget.Title;
                String desc = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SaveMessage), "%@", widgetName);
                CPPopupManager.Ask(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UnsavedChanges), desc,
                               NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Save), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Discard), CurrentTheme.AccentColor.Native, null, saveBlock, discardBlock, noBlock);
            }
            else
            {
                CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
            }
        }

        /// <summary>
        /// When nothing changed it only closes, and the success block is not called.
        /// </summary>
        private void SaveVisualization()
        {
            if (!_textArea.HasChanges())
            {
                CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
                return;
            }

            // The title shows only when it is non-empty. For example, a null or "" title gives
            // false.
            _widget.IsTitleVisible = _widget.Title != null && _widget.Title != "" ? true : false;

            // The cast requires the widget's DataSpec to be a TextBoxDataSpec; any other type
            // throws InvalidCastException.
            _textArea.SaveToDataSpec((TextBoxDataSpec)_widget.DataSpec);

            // Any existing visualization settings are replaced by a new TEXT_BOX settings object.
            var set = new TextBoxVisualizationSettings();
            set.VisualizationType = "TEXT_BOX";
            _widget.VisualizationSettings = set;

            _successBlock.Invoke(_widget);

            CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
        }

        /// <summary>
        /// The toolbar spans the full width at the top, and the text area fills the rest, inset by
        /// the padding on the left, right and bottom. For example, with w=600, h=600, a toolbar
        /// height of 48 and padding 20, the text area sits at (20, 48) with size 560 by 532.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // Despite its name, dx tracks the vertical offset.
            var dx = 0.0;

            var toolBarHeight = _toolbar.GetCalculatedHeight();
            this.MeasureView(_toolbar, 0, dx, w, toolBarHeight);
            dx += toolBarHeight;

            var padding = CurrentTheme.DisplayAreaPadding;
            if (CurrentTheme.IsSmallArea(w)) {
                padding = 0;
            }

            this.MeasureView(_textArea, padding, dx, w - 2 * padding, h - dx - padding);
        }

        /// <summary>
        /// The dialog asks for the theme's medium width and a height of 600, scaled for density.
        /// </summary>
        public override double GetCalculatedWidth()
        {
            return CurrentTheme.MediumDialogWidth;
        }

        public override double GetCalculatedHeight()
        {
            return NativeUIUtility.Utility().Densify(600);
        }

        /// <summary>
        /// Every close path passes this id to ClosePopup.
        /// </summary>
        public string PopupId { get; set; }

        /// <summary>
        /// These popup delegate callbacks intentionally do nothing.
        /// </summary>
        public void CleanupAfterPopupCloses() { }
        public void PopupClosing(){}
        public void PopupFinishedShowing() {}
    }
}
