/*
 * Shows a modal dialog where the user edits or removes the free-text description on a
 * VisualizationAI object. The static Show builds the view and opens it through CPPopupManager as a
 * modal dialog, returning the popup id. SetupViews creates a multi-line text box, pre-filled from
 * the object's existing description, and an Update and a Remove button. Either button closes the
 * popup, writes the new description (text or null) back onto the same VisualizationAI instance and
 * passes that instance to the caller's action handler. The popup delegate callbacks move keyboard
 * focus into the text box once the dialog is shown and out of it after it closes.
 */
using System.Windows;
using Infragistics.ReportPlus.DashboardModel;
using NativeCommon.Localize;

namespace Infragistics
{
    /// <summary>
    /// A view for managing AI training.
    /// </summary>
    public class RPEditorTrainAIView : CPViewBase, CPPopupViewDelegate
    {
        /// <summary>
        /// The object being edited; both button actions change its Description in place and hand
        /// this same instance to _actionHandler.
        /// </summary>
        VisualizationAI _visualizationAI;

        CPTimer _timerDebounce;

        /// <summary>
        /// Caller-supplied callback that receives the edited VisualizationAI after the dialog
        /// closes.
        /// </summary>
        ObjectBlock _actionHandler;

        CPDialogTextBox _descriptionInput;

        CPButtonAreaView _buttonArea;

        CPIconLabelButton _removeTrainingButton, _updateTrainingButton;

        public RPEditorTrainAIView(string contextId, ObjectBlock actionHandler, VisualizationAI visualizationAI) : base(contextId)
        {
            _visualizationAI = visualizationAI;
            _timerDebounce = new CPTimer(contextId);

            _actionHandler = actionHandler;

            // layout the tops views
            SetupViews();
            UIUtility.SetAccessibilityName(this, "EditorTrainAIView");
        }

        /// <summary>
        /// Set up the training views
        /// </summary>
        public void SetupViews()
        {
            // set input box with padding

            _descriptionInput = new CPDialogTextBox(ContextId, true, CPTheme.ItemGuideStyleMedium, "descriptionInput");
            // The hint text is a localized template with the current AI name filled in by
            // UpdateStringWithParams.
            _descriptionInput.SetHintText(CPStringUtility.UpdateStringWithParams(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AITrainingDescriptionHint), RVUtility.Utility(ContextId).GetAIName()));

            // set existing description if exists
            if (_visualizationAI != null && _visualizationAI.Description != null)
            {
                _descriptionInput.SetText(_visualizationAI.Description);
            }

            _descriptionInput.TopAligned = true;
            _descriptionInput.SetIcon(EMIcons.Icons().GetAlignLeftIcon());
            this.AddSubview(_descriptionInput);

            _buttonArea = new CPButtonAreaView(ContextId);
            AddSubview(_buttonArea);

            // Each button gets a point-execution block and ignores the tap coordinates; Remove
            // uses the Delete style and Update uses the Ok style.
            _removeTrainingButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AITrainingRemove), new PointExecutionBlock((double x, double y) => { RemoveTraining(); }), CPIconButtonStyle.Delete);
            UIUtility.SetAccessibilityName(_removeTrainingButton, "removeTrainingButton");
            _updateTrainingButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Update), new PointExecutionBlock((double x, double y) => { UpdateTraining(); }), CPIconButtonStyle.Ok);
            UIUtility.SetAccessibilityName(_updateTrainingButton, "updateTrainingButton");
        }

        private void RemoveTraining()
        {
            // The popup is closed before the description is cleared, so the handler runs after the
            // dialog has been dismissed.
            Close();
            // if no description exists then just remove the training altogether
            _visualizationAI.Description = null;
            _actionHandler(_visualizationAI);
        }

        private void UpdateTraining()
        {
            Close();
            // The text box is read after Close; the value is whatever the user typed, including an
            // empty string if the box was cleared.
            _visualizationAI.Description = _descriptionInput.GetText();
            _actionHandler(_visualizationAI);
        }

        private void Close()
        {
            CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
        }

        public override void Unload()
        {
            base.Unload();

            if (_timerDebounce != null)
            {
                _timerDebounce.Stop();
                _timerDebounce = null;
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // The top offset is two Padding10 steps, one for the starting y and one added just
            // before the input. For example, with Padding10 = 10 the input starts at y = 20.
            double padding = CurrentTheme.Padding10;

            double horizontalPadding = CurrentTheme.ResolvePaddingForModal(w);
            double viewWidth = w - horizontalPadding * 2;

            double areaHeight = _buttonArea.GetCalculatedHeight(w);
            double descriptionHeight = _descriptionInput.GetCalculatedHeight() * 4;

            double y = padding;


            // load input
            double x = (w / 2) - (viewWidth / 2);
            y += padding;
            MeasureView(_descriptionInput, x, y, viewWidth, descriptionHeight);

            // load areaheight
            MeasureView(_buttonArea, 0, h - areaHeight, w, areaHeight);
        }

        public override double GetCalculatedWidth()
        {
            // The dialog is nine tenths of the theme's medium dialog width. For example, 500 / 10
            // * 9 = 450.
            return CurrentTheme.MediumDialogWidth / 10 * 9;
        }

        public override double GetCalculatedHeight()
        {
            double calculatedWidth = GetCalculatedWidth();
            double padding = CurrentTheme.Padding5;
            double areaHeight = _buttonArea.GetCalculatedHeight(calculatedWidth);
            double descriptionHeight = _descriptionInput.GetCalculatedHeight() * 4;

            // Header plus button area plus the description (four times one text-box height) plus
            // three Padding5 gaps. For example, 44 + 60 + 5*2 + 30*4 + 5 = 239.
            return CurrentTheme.HeaderHeight + areaHeight + padding * 2 + descriptionHeight + padding;
        }

        public string PopupId { get; set; }

        /// POPUP MANAGER DELEGATE
        public void CleanupAfterPopupCloses()
        {
            // Releases focus once the popup is gone, so the text box does not keep keyboard input.
            _descriptionInput.ClearFocus();
        }

        /// POPUP MANAGER DELEGATE
        public void PopupClosing()
        {
        }

        /// POPUP MANAGER DELEGATE
        public void PopupFinishedShowing()
        {
            // Focus is given only after the show animation finishes, so the user can type right
            // away.
            _descriptionInput.SetFocus();
        }

        #region Extensions

        /// <summary>
        /// Shows the AI training dialog
        /// </summary>
        public static string Show(string contextId, CPViewBase rootView, ObjectBlock actionHandler, VisualizationAI visualizationAI, PathIcon icon)
        {
            RPEditorTrainAIView view = new RPEditorTrainAIView(contextId, actionHandler, visualizationAI);

            string title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AITrainingDialogTitle);
            string popupId = CPPopupManager.ShowModalDialogWithView(rootView, view, title, icon, false);

            UIUtility.SetPopUpAccessibilityName(contextId, popupId, "EditorTrainAIDialog");
            return popupId;
        }

        #endregion
    }
}
