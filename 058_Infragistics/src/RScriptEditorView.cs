/*
 * Hosts a web code editor for an R or Python script and keeps _script in sync with it through
 * messages. On "ready" the current script is sent, each "updated" message overwrites _script, and
 * GetUpdatedScript returns that cached text.
 */
namespace Infragistics
{
    public class RScriptEditorView : CPViewBase
    {
        string _script;

        CPJSExtensionBrowser _browser;

        public RScriptEditorView(string contextId, string language, string script) : base(contextId)
        {
            _script = script;

            _browser = new CPJSExtensionBrowser(this.ContextId);
            // A null language or the R language id selects the R page; any other value selects the
            // Python page.
            string lang = language == null || language == RPEditorScriptSettingsProvider.Language_R ? "r" : "python";
            _browser.LoadUrl("https://downloads.example/reportplus/reveal/codemirror/" + lang + "_editor.html");

            AddSubview(_browser);

            LoadScript();
        }

        private void LoadScript()
        {
            _browser.MessageReceived = delegate (object obj) 
            {
                CPJSONObject jsonObj = CPJSONObject.CreateFromString((string)obj);

                string message = jsonObj.ResolveStringForKey("message");
                if (message == "ready")
                {
                    CPJSONObject data = new CPJSONObject();
                    // A null script is sent as an empty string, so a new script opens in an empty
                    // editor.
                    data.SetValueForKey("code", _script == null ? "" : _script);
                    _browser.SendData(data.ConvertToString());
                }
                else if (message == "updated")
                {
                    _script = jsonObj.ResolveStringForKey("code");
                }
            };
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            this.MeasureView(_browser, 0, 0, w, h);
        }

        public string GetUpdatedScript()
        {
            return _script;
        }

    }
}
