/*
 * Hosts a web-based JSON editor in a browser view and exchanges the transformation with it through
 * messages. On the page's "ready" message, the transformation is serialized and sent under "code";
 * each "updated" message replaces the cached _jsonText. GetUpdatedTransformation parses the last
 * cached text back into a PostTransformation, so it returns nothing until the page has reported at
 * least one edit.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;
using System.Collections.Generic;

namespace Infragistics
{
    public class PostTransformationEditorView : CPViewBase
    {
        PostTransformation _transformation;

        CPJSExtensionBrowser _browser;
        string _jsonText;

        public PostTransformationEditorView(string contextId, PostTransformation transformation) : base(contextId)
        {
            _transformation = transformation;

            _browser = new CPJSExtensionBrowser(this.ContextId);
            _browser.LoadUrl("https://downloads.example/reportplus/reveal/codemirror/json_editor.html");

            AddSubview(_browser);

            LoadTransformation();
        }

        private void TitleChanged(string newTitle)
        {
        }

        private void LoadTransformation()
        {
            // The handler is installed right after LoadUrl in the constructor. Messages are JSON
            // strings with a "message" key, and other message kinds are ignored.
            _browser.MessageReceived = delegate (object obj)
            {
                CPJSONObject jsonObj = CPJSONObject.CreateFromString((string)obj);

                string message = jsonObj.ResolveStringForKey("message");
                if (message == "ready")
                {
                    var transformationJson = NativeDataLayerUtility.SerializeToJson((Dictionary<string, object>)((IJSONSerializable)_transformation).ToJson(), true, delegate (ReportPlusError error)
                    {
                    });

                    CPJSONObject data = new CPJSONObject();
                    // A null serialization result is sent as an empty string, so the page always
                    // receives a string under "code".
                    data.SetValueForKey("code", transformationJson == null ? "" : transformationJson);
                    _browser.SendData(data.ConvertToString());
                }
                else if (message == "updated")
                {
                    _jsonText = jsonObj.ResolveStringForKey("code");
                }
            };
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            this.MeasureView(_browser, 0, 0, w, h);
        }

        /// <summary>
        /// Returns null when no edit has arrived or the cached text does not deserialize; the
        /// controller's Save passes that null straight to its handler.
        /// </summary>
        public PostTransformation GetUpdatedTransformation()
        {
            string json = _jsonText;

            if (String.IsNullOrEmpty(json))
            {
                return null;
            }

            var jsonDictionary = NativeDataLayerUtility.DeserializeFromJson(json, new DataLayerErrorBlock(delegate (ReportPlusError error) 
            {
            }));

            if (jsonDictionary == null)
            {
                return null;
            }

            return PostTransformation.FromJson(jsonDictionary);
        }

    }
}
