/*
 * Full-size dialog that wraps the JSON transformation editor with Close and Done buttons. Done
 * calls Save, which hands the parsed transformation to the caller's handler and then closes; the
 * value is null when no edit was reported or the text did not parse. Escape asks for confirmation
 * before closing.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class PostTransformationEditorViewController : ViewControllerBase
    {
        PostTransformationEditorView _editorView;
        ObjectBlock _handler;

        public PostTransformationEditorViewController(string contextId, PostTransformation transformation, ObjectBlock handler) : base(contextId)
        {
            _handler = handler;

            // The editor view is built in the constructor, so it exists before LoadSubviews adds
            // it to the view.
            _editorView = new PostTransformationEditorView(this.ContextId, transformation);
        }

        public override void LoadSubviews()
        {
            base.LoadSubviews();

            View.AddSubview(_editorView);
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), 
                delegate (double x, double y) 
            {
                Close();
            }));

            AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetDoneColorlessIcon(),
                delegate (double x, double y)
            {
                Save();
            }));
        }

        /// <summary>
        /// Unlike the script editor's Save, this calls the handler even with null, and closes only
        /// afterward.
        /// </summary>
        public void Save()
        {
            var transformation = _editorView.GetUpdatedTransformation();

            _handler(transformation);
            Close();
        }

        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            View.MeasureView(_editorView, 0, 0, w, h);
        }

        public override bool HasNavBar => true;
        protected override bool CustomNavBarExeperience => true;
        protected override bool HasTitleIcon => true;
        protected override EscapeKeyCloseMode EscapeKeyMode => EscapeKeyCloseMode.AskToClose;

        /// <summary>
        /// Confirms through a popup before closing; the single callback supplied closes the dialog.
        /// </summary>
        protected override void AskToClose()
        {
            CPPopupManager.Ask(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AskToClose),
                null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No), CurrentTheme.ErrorColor.Native, null,
                delegate (object o)
            {
                Close();
            }, null);
        }
    }
}
