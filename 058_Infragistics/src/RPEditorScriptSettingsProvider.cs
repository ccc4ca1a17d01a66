/*
 * Builds the editor rows for a script visualization and keeps its script text in step with the
 * widget's current columns. The constructor fixes the language to R or Python, and later steps
 * read that language from the shared settings object. Opening the editor rebuilds the commented
 * column header through GetDefaultScript. For an existing script, InjectColumnsIntoScript keeps
 * the user's code below that header. Saving writes the script back and notifies.
 */
using Infragistics.Collections;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.ML;

namespace Infragistics
{
    public class RPEditorScriptSettingsProvider : RPEditorBaseSettingsProvider
    {
        public static readonly string Language_R = "R";
        public static readonly string Language_Python = "Python";

        /// <summary>
        /// Fallback returned by GetCurrentLanguage when Language is null.
        /// </summary>
        private static readonly string Language_Default = Language_R;
        private ScriptVisualizationSettings _vizSettings;
        public RPEditorScriptSettingsProvider(CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings, bool isR) : base(parentView, vizSpec, settings)
        {
            // Any language already stored in the settings is overwritten by the isR flag.
            _vizSettings = (ScriptVisualizationSettings)this._settings;
            _vizSettings.Language = isR ? Language_R : Language_Python;
        }

        public override CPList ResolveSettingsList()
        {
            CPList lst = base.ResolveSettingsList();

            const string styleString = "";

            lst.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ScriptSettings), styleString, RPEditorSettingsDisplayValueType.String,
                    (c) => ShowScriptEditor((CPViewBase)c), (obj) =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        info.TriggerIcon = EMIcons.Icons().GetSwapIcon();
                        info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit);
                    }));

            // The interpreter path row is offered only when the code is not running as an embedded
            // SDK.
            if (!global::Reveal.Sdk.SdkUtility.IsEmbedded())
            {
                lst.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ScriptInterpreterPath), styleString, RPEditorSettingsDisplayValueType.String, (c) =>
                {
                    // The working directory is the folder holding the found interpreter, with
                    // Python 3 requested for Python. It is null when no install path is found.
                    string installPathString = this._vizSettings.Language.Equals(Language_R) ? ScriptEvaluator.GetRInstallPath() : ScriptEvaluator.GetPythonInstallPath(3);
                    if (!string.IsNullOrEmpty(installPathString))
                        installPathString = System.IO.Path.GetDirectoryName(installPathString);

                    string workingDirectory = string.IsNullOrEmpty(installPathString) ? null : installPathString;

                    RPScriptLocationSettingsView.Show(c, this._vizSettings.Language, workingDirectory, (s) =>
                    {
                    });
                }, (obj) =>
                {
                    RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                    info.TriggerIcon = EMIcons.Icons().GetSwapIcon();
                    info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Update);
                }));
            }

            return lst;
        }

        void SetupLanguage(RPEditorSettingsInfo info)
        {
            info.DisplayString = this.GetCurrentLanguage();
        }

        string GetCurrentLanguage()
        {
            if (this._vizSettings.Language != null)
                return this._vizSettings.Language;
            return Language_Default;
        }

        private void ShowScriptEditor(CPViewBase relativeView)
        {
            // An empty script gets a fresh column header. Otherwise the header is rebuilt from the
            // current columns and the existing code is kept after it.
            if (CPStringUtility.IsNullOrEmpty(_vizSettings.Script))
            {
                _vizSettings.Script = GetDefaultScript(GetCurrentLanguage(), this.WidgetProxy.Data);
            }
            else
            {
                _vizSettings.Script = InjectColumnsIntoScript(GetCurrentLanguage(), WidgetProxy.Data, _vizSettings.Script);
            }
            RScriptEditorViewController viewController = new RScriptEditorViewController(this.ContextId, _vizSettings.Language, _vizSettings.Script, new ObjectBlock((ns) =>
            {
                _vizSettings.Script = (string)ns;
                this.NotifySettingsUpdated(true);
            }));
            CPPopupManager.ShowMediumScreenModalDialog(relativeView, viewController, true);
        }

        private static string GetDefaultScript(string language, IDataTableResult result)
        {
            const string comment = "#The following modules are imported with the script. There is no need to uncomment \r\n" +
                                         "#them or call plt.show at the end of your script as it is already done for you.\r\n" +
                                         "#\r\n" +
                                         "#import matplotlib\r\n" +
                                         "#import matplotlib.pyplot as plt\r\n" +
                                         "#import numpy as np\r\n" +
                                         "#import pandas as pd\r\n" +
                                         "#\n";
            string script = "#You can access the following columns:\n";
            CPList columns = new CPList();
            var table = result == null ? null : result.Table;
            // With no table or no columns, only the heading line is returned, with the import
            // notes in front for Python.
            if (table == null || table.ColumnCount == 0)
            {
                if (!language.Equals(Language_Python))
                    return script;
                return comment + script;
            }
            int columnsCount = result.Table.ColumnCount;
            for (int i = 0; i < columnsCount; i++)
                columns.Add(table.GetColumn(i).Name);

            // Any language other than Python gets R-style lines. For example, column "Unit Price"
            // becomes #data['Unit Price'] in Python and #dataset$Unit.Price in R.
            if (language == Language_Python)
            {
                script = comment + script;
                for (int i = 0; i < columnsCount; i++)
                {
                    string col = (string)columns[i];
                    script += "#data['" + col + "']\n";
                }
            }
            else
            {
                for (int i = 0; i < columnsCount; i++)
                {
                    string col = (string)columns[i];
                    script += "#dataset$" + GetRColumnName(col) + "\n";
                }
            }
            script += "\n";
            return script;
        }

        static string GetRColumnName(string name)
        {
            // Spaces become dots and "../" sequences are removed, so "Unit Price" becomes
            // "Unit.Price".
            name = NativeStringUtility.Replace(name, " ", ".");
            name = NativeStringUtility.Replace(name, "../", "");
            return name;
        }

        static string InjectColumnsIntoScript(string language, IDataTableResult result, string script)
        {
            string codeBlock = "";
            // i is the character offset where the current line starts in script; each line adds
            // its length plus one for the split newline. For example, "#a\nx=1" reaches offset 3
            // at its second line and keeps "x=1".
            int i = 0;
            var defaultScript = GetDefaultScript(language, result);
            var lines = NativeStringUtility.Split(script, "\n");
            for (var j = 0; j < lines.Length; j++)
            {
                var l = lines[j];
                var isCommentLine = NativeStringUtility.StartsWith(l, "#") || l.Trim().Length == 0;
                var length = l.Length;
                // Blank lines count with the leading comments; the cut happens at the first
                // non-comment line, so the code is kept from that line on.
                if (!isCommentLine)
                {
                    codeBlock = NativeStringUtility.Substring(script, i, script.Length - i);
                   break;
                }
                i += length + 1;
            }
            // If every line is a comment or blank, codeBlock stays empty and the result is the
            // fresh header alone, so the old comment lines are dropped.
            return defaultScript + codeBlock;
        }
    }
}
