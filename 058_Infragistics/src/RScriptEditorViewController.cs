/*
 * Dialog that wraps the script editor with Close and Done buttons and returns the edited script to
 * the caller. Done calls Save, which closes the dialog and then passes the script to the handler,
 * but does nothing when the script is null. Escape asks for confirmation before closing.
 */
namespace Infragistics
{
    public class RScriptEditorViewController : ViewControllerBase
    {
        RScriptEditorView _editorView;
        ObjectBlock _handler;

        public RScriptEditorViewController(string contextId, string language, string script, ObjectBlock handler) : base(contextId)
        {
            _handler = handler;

            _editorView = new RScriptEditorView(this.ContextId, language, script);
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
        /// A null script leaves the dialog open and the handler uncalled. For example, this happens
        /// when the editor was opened with null and the page never sent an update.
        /// </summary>
        public void Save()
        {
            var script = _editorView.GetUpdatedScript();

            if (script != null)
            {
                // Close runs before the handler here, which is the reverse of the transformation
                // editor's order.
                Close();
                _handler(script);
            }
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
