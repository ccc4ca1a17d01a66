/*
 * Runs an R or Python script over the widget's data and shows the page the script produces in a
 * browser view. Each reload reads the configured interpreter paths, from the SDK when embedded or
 * from long-term storage otherwise, and then resolves an interpreter for the chosen language. If
 * one is found, any error view is removed, a loading indicator is shown while ScriptEvaluator
 * runs, and the output path is loaded on the main thread. If none is found, an error view with a
 * localized "not found" message is shown; outside embedded mode it also has a button that opens
 * the interpreter location dialog. The _executingScript flag keeps a second evaluation from
 * starting while one is running.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.ML;
using System;

namespace Infragistics
{
    /// <summary>
    /// Handles viz types that need to launch R or Python scripts to generate a web view.
    /// </summary>
    public class ScriptVisualization : BaseVisualization
    {
        CPJSExtensionBrowserBase _browser;
        RPButtonErrorStateView _errorStateView;
        ProgressDisplayView _loadingIndicator;
        ObjectBlock _downloadDesktop;
        ObjectBlock _showInterpreterDialog;
        /// <summary>
        /// Set true when an evaluation starts and reset in its completion callback. A reload made
        /// in between does not start another run and is not queued.
        /// </summary>
        Boolean _executingScript = false;
        /// <summary>
        /// Holds the configured R and Python paths; LoadInterpreterSettings refreshes them at the
        /// start of every reload.
        /// </summary>
        ScriptEvaluator evaluator;

        public ScriptVisualization(String contextId) : this(contextId, new CPJSExtensionBrowser(contextId))
        {
        }

        /// <summary>
        /// Embedded hosts supply paths through the SDK. Otherwise the "PythonConfiguredPath" and
        /// "RConfiguredPath" entries of this context's long-term storage are read.
        /// </summary>
        private void LoadInterpreterSettings()
        {
            if (global::Reveal.Sdk.SdkUtility.IsEmbedded())
            {
                evaluator.PythonConfiguredPath = global::Reveal.Sdk.SdkUtility.GetPythonInterpreterPath();
                evaluator.RConfiguredPath = global::Reveal.Sdk.SdkUtility.GetRInterpreterPath();
            }
            else
            {
                evaluator.PythonConfiguredPath = CPLongTermMemoryStorageUtility.Utility(ContextId).GetString("PythonConfiguredPath");
                evaluator.RConfiguredPath = CPLongTermMemoryStorageUtility.Utility(ContextId).GetString("RConfiguredPath");
            }
        }

        public ScriptVisualization(String contextId, CPJSExtensionBrowserBase browser) : base(contextId)
        {
            evaluator = new ScriptEvaluator();
            _browser = browser;
            _browser.MessageReceived = (obj) => { MessageReceived(obj); };
            this.AddSubview(_browser);
        }
        /// <summary>
        /// Returns an interpreter path, or null when none can be found. A null Language is written
        /// back to the settings as "R". The configured path for the language is preferred when it
        /// is non-empty and verified; otherwise the detected install path is used. For example,
        /// with Python chosen and no configured path, GetPythonInstallPath is asked; an empty
        /// answer gives null. Only "R" selects R, so any other language follows the Python route.
        /// </summary>
        private String InterpreterAvailable()
        {
            if(Settings.Language == null)
            {
                Settings.Language = "R";
            }
            if (Settings.Language.Equals("R") && evaluator.RConfiguredPath != null && evaluator.RConfiguredPath != "" &&
                ScriptEvaluator.VerifyInterpreterLocation("R", evaluator.RConfiguredPath))
            {
                return evaluator.RConfiguredPath;
            }
            if (Settings.Language.Equals("Python") && evaluator.PythonConfiguredPath != null && evaluator.PythonConfiguredPath != "" &&
                ScriptEvaluator.VerifyInterpreterLocation("Python", evaluator.PythonConfiguredPath))
            {
                return evaluator.PythonConfiguredPath;
            }

            String resolvedPath = Settings.Language.Equals("R") ?
                    ScriptEvaluator.GetRInstallPath() :
                    ScriptEvaluator.GetPythonInstallPath(3);

            // An empty detected path is turned into null, so callers only need to test for null.
            String validatedPath = String.IsNullOrEmpty(resolvedPath) ? null : resolvedPath;
            if(validatedPath == null)
            {
                return null;
            }
            else
            {
                return validatedPath;
            }
        }

        /// <summary>
        /// Does nothing when no error view is shown; otherwise it styles the view with the widget's
        /// theme.
        /// </summary>
        private void ApplyVisualizationErrorTheme()
        {
            if (_errorStateView != null)
            {
                _errorStateView.SetTheme(DashboardThemeManager.Manager(ContextId).GetTheme(WidgetWrapper.ThemeId));
            }
        }

        public ScriptVisualizationSettings Settings => (ScriptVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings;

        /// <summary>
        /// Does nothing when no error view exists. After removing one it invalidates measurement so
        /// layout runs again.
        /// </summary>
        void RemoveErrorStateView()
        {
            if (_errorStateView != null)
            {
                RemoveSubview(_errorStateView);
                _errorStateView = null;
                InvalidateMeasure();
            }
        }
        protected override void ReloadData()
        {
            base.ReloadData();
            LoadInterpreterSettings();
            if (InterpreterAvailable() != null)
            {
                RemoveErrorStateView();

                //spam protection
                if (!_executingScript)
                {
                    _executingScript = true;
                    ToggleLoadingIndicator(true);
                    // Passes the data layer context, widget id, the widget's data table, language
                    // and script. The callback receives the output path, which may be null.
                    evaluator.EvaluateScript(DataLayerContextManager.Context(ContextId), WidgetWrapper.Widget.Id, WidgetWrapper.Data.Table,
                        Settings.Language, Settings.Script,
                        (String outputPath) =>
                        {
                            // Views and the guard flag are changed only on the main thread.
                            NativeThreadUtility.ExecuteOnMainThread(() =>
                            {
                                // A null output leaves the browser untouched, but the indicator
                                // and guard are still cleared, so a later reload can run again.
                                if (outputPath != null)
                                {
                                    _browser.LoadUrl(outputPath);
                                }
                                ToggleLoadingIndicator(false);
                                _executingScript = false;
                            });
                        });
                }
            }
            else
            {
                // A new error view is created on every failed reload; an earlier one is
                // removed first.
                RemoveErrorStateView();
                _errorStateView = new RPButtonErrorStateView(ContextId, CPPopupPosition.Bottom);
                // Any language other than "R" gets the Python key and message.
                String messageKey = Settings.Language.Equals("R") ?
                    EMLocalizationKeys.RNotFound :
                    EMLocalizationKeys.PythonNotFound;

                String message = Settings.Language.Equals("R") ?
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RNotFound) :
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PythonNotFound);

                _errorStateView.SetParameters(EMIcons.Icons().GetErrorAlertIcon(), messageKey, message, null, message, true);
                
                // The set-path button is offered only outside embedded mode, where paths come from
                // storage rather than the SDK.
                if (!global::Reveal.Sdk.SdkUtility.IsEmbedded())
                {
                    // Opens the location dialog with the current language and the path resolved
                    // now. When it completes, the error view is removed and the widget delegate is
                    // asked to update every scripting widget.
                    _showInterpreterDialog = (object o) =>
                    {
                        RPScriptLocationSettingsView.Show(this, Settings.Language, InterpreterAvailable(), (object s) =>
                        {
                            NativeThreadUtility.ExecuteOnMainThread(() =>
                            {
                                RemoveErrorStateView();
                                WidgetWrapper.WidgetDelegate.UpdateAllScriptingWidgets();
                            });
                        });
                    };
                    var actionIconPath = Settings.Language.Equals("R") ?
                        VizIcons.Icons().GetScriptRVisualizationIcon(false) :
                        EMIcons.Icons().GetPythonIcon();

                    var actionIconTitle = Settings.Language.Equals("R") ?
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RSetPath) :
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PythonSetPath);

                    _errorStateView.SetPrimaryAction(actionIconPath, actionIconTitle, _showInterpreterDialog);
                }

                this.AddSubview(_errorStateView);
            }
        }
        /// <summary>
        /// Showing creates, adds and starts a new indicator. Hiding stops it, removes it and clears
        /// the field. Either way, layout is rerun so the indicator is positioned or its space is
        /// given back.
        /// </summary>
        void ToggleLoadingIndicator(Boolean loading)
        {
            if (!loading)
            {
                if (_loadingIndicator != null)
                {
                    _loadingIndicator.Stop();
                    RemoveSubview(_loadingIndicator);
                    _loadingIndicator = null;
                }
            }
            else
            {
                _loadingIndicator = new ProgressDisplayView(ContextId, true);
                AddSubview(_loadingIndicator);
                _loadingIndicator.Start();
            }
            LayoutContent();
        }
        /// <summary>
        /// Reruns SizeChanged with the current size, but only once both dimensions are positive.
        /// </summary>
        void LayoutContent()
        {
            if (CurrentWidth > 0 && CurrentHeight > 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }
        public override void ApplyTheme()
        {
            base.ApplyTheme();
            ApplyVisualizationErrorTheme();
        }
        public override void ThemeUpdated()
        {
            base.ThemeUpdated();
            ApplyVisualizationErrorTheme();
        }
        /// <summary>
        /// Messages from the script page are accepted and ignored.
        /// </summary>
        private void MessageReceived(Object response)
        {
        }
        /// <summary>
        /// The error view and the browser both fill the whole area. The indicator is placed in the
        /// center on top: with w=300, h=200 and a 40×40 indicator, it sits at (130, 80).
        /// </summary>
        public override void SizeChanged(Double w, Double h)
        {
            base.SizeChanged(w, h);

            if (_errorStateView != null)
            {
                MeasureView(_errorStateView, 0, 0, w, h);
            }

            MeasureView(_browser, 0, 0, w, h);

            if (_loadingIndicator != null)
            {
                // The indicator height is 40 density-scaled units; its width comes from the
                // indicator itself for that height.
                var indicatorSize = NativeUIUtility.Utility().Densify(40);
                var indicatorWidth = _loadingIndicator.CalculateWidth(indicatorSize);
                MeasureView(_loadingIndicator, (w - indicatorWidth) / 2, (h - indicatorSize) / 2, indicatorWidth, indicatorSize);
                _loadingIndicator.BringToFront();
            }
        }
    }
}
