/*
 * Runs R and Python scripts for ML widgets as external processes and turns each outcome into an
 * HTML page in the temp folder. SaveScript and SaveData write temp_{id}.{ext} and
 * {prefix}Input_{id}.csv. RunRScript and RunPythonScript then delete the old page, locate the
 * interpreter once per instance through CheckRSetup or CheckPythonSetup, and start it on the saved
 * script with RunProcessAsync. Before Python scripts can run, an installer script must first
 * succeed in adding pandas and matplotlib through pip. Filtered stderr text becomes an error page;
 * otherwise the page shows the image {lang}Output_{id}.png. The caller receives the page path plus
 * either the error text or null.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using System.Threading.Tasks;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Core;
using Infragistics.ReportPlus.DataLayer.Dashboard;
using Microsoft.Win32;

namespace Infragistics.ReportPlus.DataLayer.Engine.ML
{
    /// <summary>
    /// Interpreter lookups are cached in rSetupStatus and pythonSetupStatus, and the module check
    /// in PythonHasRequiredModules, all per instance. setupLock is static, so lookups are
    /// serialized across every instance.
    /// </summary>
    public class ScriptEvaluator : ScriptEvaluatorBase
    {
        private static ILogger logger = LoggerFactory.Instance.GetLogger("ScriptEvaluator");
        private static object setupLock = new object();
        private static string RExecutableName = "rscript.exe";
        private static string PythonExecutableName = "python.exe";
        private string _pythonConfiguredPath;
        private string _rConfiguredPath;
        private ScriptingLanguageSetupStatus rSetupStatus;
        private ScriptingLanguageSetupStatus pythonSetupStatus;

        /// <summary>
        /// Installer script that runs before Python scripts until one run succeeds. It installs
        /// whichever of pandas and matplotlib pip does not list. On a failed install it writes a
        /// line starting "Error:" to stderr, and RunProcessAsync's filter keeps that line as the
        /// failure message.
        /// </summary>
        private const string PythonModulesInstall = @"

import pip._internal as pip
import pkg_resources
import sys
import os
import subprocess

required_pkgs = ['pandas', 'matplotlib']
installed_pkgs = [d.key for d in pkg_resources.working_set]

for package in required_pkgs:
    if package not in installed_pkgs:
        if subprocess.call([sys.executable, '-m', 'pip', 'install', package]) != 0:
            sys.stderr.write('Error: The required module, ' + package + ' is missing, please install manually using pip.\n')
            sys.stderr.flush()";

        /// <summary>
        /// Set only after the installer finishes without filtered errors, so a failed install is
        /// tried again on the next Python run.
        /// </summary>
        private bool PythonHasRequiredModules = false;

        /// <summary>
        /// When non-empty, this replaces the registry lookup and must be the folder holding
        /// python.exe. It is read only on this instance's first setup check.
        /// </summary>
        public string PythonConfiguredPath
        {
            set
            {
                _pythonConfiguredPath = value;
            }

            get
            {
                return _pythonConfiguredPath;
            }
        }

        /// <summary>
        /// When non-empty, this is used as the folder that directly holds rscript.exe, in place of
        /// the registry's ...\bin result. It is read only on this instance's first setup check.
        /// </summary>
        public string RConfiguredPath
        {
            set
            {
                _rConfiguredPath = value;
            }

            get
            {
                return _rConfiguredPath;
            }
        }

        /// <summary>
        /// Every script, data, image and page file used here lives in this folder.
        /// </summary>
        protected override string TempPath
        {
            get
            {
                return Path.GetTempPath();
            }
        }

        /// <summary>
        /// Writes the HTML page that shows either the error text or the plot image. It returns
        /// early when the file already exists, so callers delete stale output first. The error text
        /// is HTML-encoded; the image path is written as it is.
        /// </summary>
        private void SaveOutputFile(string path, string imgPath, string errorOutput, string imgStyle)
        {
            if (File.Exists(path)) return;
            using (StreamWriter scriptWriter = File.CreateText(path))
            {
                scriptWriter.WriteLine(" <html>");
                scriptWriter.WriteLine("<body>");
                if (errorOutput != null)
                {
                    scriptWriter.WriteLine("<pre>" + WebUtility.HtmlEncode(errorOutput) + "</pre>");
                }
                else
                {
                    if (imgStyle == null)
                        imgStyle = "";

                    // imgPath is relative, so the browser resolves it against the page's own
                    // folder in the temp directory. The optional style text is inserted into the
                    // img tag as it is.
                    scriptWriter.WriteLine("<p style=\"text-align:center;\"><img src=\"" + imgPath + "\" " + imgStyle + "></p>");
                }
                scriptWriter.WriteLine("</body>");
                scriptWriter.WriteLine("</html>");
            }
        }

        /**
         * Check if an R environment is available.
         */
        private string CheckRSetup()
        {
            lock (setupLock)
            {
                // The status is computed once per instance; later changes to RConfiguredPath, or
                // an R installed afterwards, are not picked up.
                if (rSetupStatus == null)
                {
                    // An empty configured path falls back to the registry, whose result may itself
                    // be empty; the status check then relies on PATH.
                    String installPath = String.IsNullOrEmpty(RConfiguredPath) ? GetRInstallPath() : RConfiguredPath;

                    rSetupStatus = GetScriptingLanguageSetupStatus(installPath, RExecutableName, "--version");
                }
                return rSetupStatus.SetupError;

            }
        }

        /**
         * Check if a Python environment is available.
         */
        private string CheckPythonSetup()
        {
            lock (setupLock)
            {
                if (pythonSetupStatus == null)
                {
                    // Without a configured path, only Python 3 installs are searched for.
                    String installPath = String.IsNullOrEmpty(PythonConfiguredPath) ? GetPythonInstallPath(3) : PythonConfiguredPath;
                    pythonSetupStatus = GetScriptingLanguageSetupStatus(installPath, PythonExecutableName, "--version");
                }
                return pythonSetupStatus.SetupError;
            }
        }

        /*
         * Gets the setup status for a scripting language.
         *
         * @param defaultLocation {string} The location of the executable if not found in the system PATH. Can be an empty string to indicate no default location.
         * @param executableName {string} The name of the executable to look for.
         * @param testArguments {string} The arguments to use to start the process to verify it exists.
         * @return {ScriptingLanguageSetupStatus}
         */
        private ScriptingLanguageSetupStatus GetScriptingLanguageSetupStatus(string defaultLocation, string executableName, string testArguments)
        {
            // Environment variables such as %ProgramFiles% are expanded before the file check.
            defaultLocation = GetExpandedLocation(defaultLocation);

            // With an empty location, the combined path is just the executable name, checked
            // against the working directory.
            string executablePath = Path.Combine(defaultLocation, executableName);

            // Check if installed on default location
            if (!File.Exists(executablePath))
            {
                // Check if executable is in PATH
                ProcessStartInfo startInfo = new ProcessStartInfo()
                {
                    FileName = executableName,
                    Arguments = testArguments,
                    CreateNoWindow = true,
                    WindowStyle = ProcessWindowStyle.Hidden
                };
                // When the file is missing, running the bare name with testArguments shows whether
                // PATH resolves it. Exit code 0 means found, and the bare name is then used to
                // launch scripts.
                Process process = new Process()
                {
                    StartInfo = startInfo
                };
                try
                {
                    process.Start();
                    process.WaitForExit();
                    // A non-zero exit, or Start throwing because the name cannot be resolved,
                    // leaves executablePath null.
                    if (process.ExitCode == 0)
                        executablePath = executableName;
                    else
                    {
                        logger.Error($"Unexpected exit code running {executableName}: {process.ExitCode}");
                        executablePath = null;
                    }
                }
                catch (Exception e)
                {
                    logger.Error($"{executableName} not found in PATH: {e}");
                    executablePath = null;
                }
            }
            // Each status returned here has exactly one of path and error set.
            if (executablePath == null)
                return new ScriptingLanguageSetupStatus(null, executableName + " not found in system PATH or default location: " + defaultLocation);

            return new ScriptingLanguageSetupStatus(executablePath, null);
        }


        /**
         * Looks up the Python install path using the windows registry. Returns an empty string if the installation wasn't found
         * @param int major The Python major version to search (e.g. 3 for Python 3.6, the default)
         */
        public static string GetPythonInstallPath(int major = 3)
        {
            string val = "";
            string path = "SOFTWARE";

            try
            {
                // The current user's SOFTWARE key is used only if it has Python\PythonCore.
                // Otherwise the local machine's key is tried, first directly and then under its
                // Wow6432Node branch.
                RegistryKey key = Registry.CurrentUser.OpenSubKey(path);

                if (key == null || key.OpenSubKey("Python\\PythonCore") == null)
                {
                    key = Registry.LocalMachine.OpenSubKey(path);
                }

                if (key == null)
                {
                    return val;
                }

                RegistryKey pythonKey = key.OpenSubKey("Python\\PythonCore");

                if (pythonKey == null)
                {
                    pythonKey = key.OpenSubKey("Wow6432Node\\Python\\PythonCore");
                }

                if (pythonKey == null)
                {
                    return val;
                }

                // Matches version subkeys for the given major, such as "3.10" or "3.9-32".
                Regex pythonVersionRegex = new Regex("^" + major + @"\.(\d+)(-(\d+))?$");
                // Subkeys are sorted by minor version, then by the parsed suffix group, which
                // includes the dash. So "3.10" scores 0 and "3.10-32" scores -32, and among "3.8",
                // "3.10" and "3.10-32" the pick is "3.10". With no match, First throws and the
                // catch returns the empty string.
                string latestVersion = pythonKey.GetSubKeyNames()
                    .Select(n => pythonVersionRegex.Match(n))
                    .Where(m => m.Success)
                    .OrderByDescending(m => int.Parse(m.Groups[1].Value))
                    .ThenByDescending(m => m.Groups.Count < 3 || string.IsNullOrEmpty(m.Groups[2].Value) ? 0 : int.Parse(m.Groups[2].Value))
                    .Select(m => m.Groups[0].Value)
                    .First();

                RegistryKey verKey = pythonKey.OpenSubKey(latestVersion + @"\InstallPath");

                if (verKey == null)
                {
                    return val;
                }

                // ExecutablePath names python.exe itself, so its folder is returned, to which the
                // caller later appends the executable name.
                string executablePath = (string)verKey.GetValue("ExecutablePath");
                if (!string.IsNullOrEmpty(executablePath))
                {
                    return Path.GetDirectoryName(executablePath);
                }
                else
                {
                    return val;
                }
            }
            catch
            {
                // Any registry or parsing error yields the empty string.
                return val;
            }
        }

        /**
         * Looks up the R install path using the windows registry. Returns an empty string if the installation wasn't found
         */
        public static string GetRInstallPath()
        {
            string val = "";
            try
            {
                string path = @"SOFTWARE\R-core\R";
                // Three places are tried in order: the current user, the local machine in the
                // process's default view, and then the local machine's 64-bit view.
                RegistryKey key = Registry.CurrentUser.OpenSubKey(path);

                if (key == null)
                {
                    key = Registry.LocalMachine.OpenSubKey(path);
                }
                if (key == null)
                {
                    using (RegistryKey lm64 = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64))
                    {
                        key = lm64.OpenSubKey(path);
                    }
                }

                if (key == null)
                {
                    return val;
                }
                // An InstallPath directly on the R key wins. Otherwise version subkeys are tried
                // from the last name returned backwards, and the first with an InstallPath is
                // taken.
                string installPath = (string)key.GetValue("InstallPath");
                if (string.IsNullOrEmpty(installPath))
                {
                    string[] subkeys = key.GetSubKeyNames();

                    for (int i = subkeys.Length - 1; i >= 0; i--)
                    {
                        RegistryKey rKey = key.OpenSubKey(subkeys[i]);
                        installPath = (string)rKey.GetValue("InstallPath");
                        if (!string.IsNullOrEmpty(installPath))
                        {
                            break;
                        }
                    }
                    if (string.IsNullOrEmpty(installPath))
                    {
                        return val;
                    }
                }
                // rscript.exe sits in the install's bin folder, so an InstallPath of C:\R yields
                // C:\R\bin.
                return installPath + "\\bin";
            }
            catch
            {
                return val;
            }
        }


        /**
         * Verify if the provided interpreter location exists for the selected language
         * 
         * @param  language          {String(R|Python)} Selected programming language
         * @param  interpreterPath   {String} Specified interpretter location 
         * @return {boolean} Returns true if interpretter location is valid for the selected language
         */
        public static bool VerifyInterpreterLocation(string language, string interpreterPath)
        {
            var execName = "";
            // Any language other than exactly "R" is treated as Python. R expects the install
            // root, so "C:\R" checks C:\R\bin\rscript.exe; Python expects the folder that holds
            // python.exe.
            if (language.Equals("R"))
            {
                execName = "\\bin\\rscript.exe";
            }
            else
            {
                execName = "\\python.exe";
            }

            //Verify that the interpreter directory exists
            if (!NativeFileUtility.FileExists(interpreterPath + execName)) return false;
            return true;
        }

        /*
         * @param location {String} The location to expand, e.g.,   "C:\user\data" or "%User Profile%\data"
         */
        private static string GetExpandedLocation(string location)
        {
            return Environment.ExpandEnvironmentVariables(location);
        }

        private static string QuoteArgument(string value)
        {
            // Embedded quotes are removed rather than escaped before the value is wrapped. A path
            // with spaces therefore stays one argument: C:\a b\x.r becomes "C:\a b\x.r".
            return "\"" + value.Replace("\"", "") + "\"";
        }

        protected override void RunRScript(string widgetId, DoubleStringBlock completion)
        {
            // The page path uses forward slashes; SaveOutputFile writes to it and the caller
            // receives it unchanged.
            string outputPath = TempPath.Replace("\\", "/") + "/ROutput_" + widgetId + ".html";

            // Deleting first matters because SaveOutputFile keeps an existing file. File.Delete
            // does nothing when the file is absent.
            File.Delete(outputPath);

            string error = CheckRSetup();
            if (error != null)
            {
                // A setup failure still writes a page, so the caller gets a file showing the error
                // text.
                SaveOutputFile(outputPath, null, error, null);
                completion.Invoke(outputPath, error);
                return;
            }

            // This runs the file SaveScript wrote with extension "r", so SaveScript must have run
            // for this widgetId first.
            ProcessStartInfo startInfo = new ProcessStartInfo()
            {
                FileName = rSetupStatus.ExecutablePath,
                Arguments = QuoteArgument(TempPath + "\\temp_" + widgetId + ".r")
            };

            // Runs after the process exits. A null errorOutput makes the page show the image
            // rather than text.
            RunProcessAsync(startInfo, (errorOutput) =>
            {
                SaveOutputFile(outputPath, "ROutput_" + widgetId + ".png", errorOutput, "style =\"max-width:100%;max-height:800px;\"");
                completion(outputPath, errorOutput);
            }
    );
        }

        protected override void RunPythonScript(IDataLayerContext context, string widgetId, IDataTable data, DoubleStringBlock completion)
        {
            string outputPath = TempPath.Replace("\\", "/") + "/PythonOutput_" + widgetId + ".html";

            File.Delete(outputPath);

            string error = CheckPythonSetup();
            if (error != null)
            {
                SaveOutputFile(outputPath, null, error, null);
                completion.Invoke(outputPath, error);
                return;
            }

            // When module installation is still needed, it runs before the widget's script.
            CheckPythonModulesAndExecuteScript(context, outputPath, widgetId, completion);
        }

        private void ExecutePythonScript(String path, String widgetId, DoubleStringBlock completion)
        {
            ProcessStartInfo startInfo = new ProcessStartInfo()
            {
                FileName = pythonSetupStatus.ExecutablePath,
                Arguments = QuoteArgument(TempPath + "\\temp_" + widgetId + ".py")
            };
            RunProcessAsync(startInfo, (errorOutput) =>
            {
                SaveOutputFile(path, "PythonOutput_" + widgetId + ".png", errorOutput, null);
                completion(path, errorOutput);
            }
    );
        }

        private void CheckPythonModulesAndExecuteScript(IDataLayerContext context, String path, String widgetId, DoubleStringBlock completion)
        {
            if (PythonHasRequiredModules)
            {
                ExecutePythonScript(path, widgetId, completion);
                return;
            }

            // The installer script is written per widget, but its run is scheduled under one fixed
            // key pair, "Python" and "modules_setup".
            string moduleSetupFilepath = TempPath.Replace("\\", "/") + "temp_modules_" + widgetId + ".py";
            using (StreamWriter scriptWriter = File.CreateText(moduleSetupFilepath))
            {
                scriptWriter.WriteLine(PythonModulesInstall);
            }
            var startInfo = new ProcessStartInfo
            {
                FileName = pythonSetupStatus.ExecutablePath,
                Arguments = QuoteArgument(moduleSetupFilepath)
            };

            // taskCompletion is invoked first, so the executor sees the setup task as finished
            // before the widget's own script starts.
            context.TaskExecutor.ExecuteUniqueTask("Python", "modules_setup", new DataLayerScheduledAsyncBlock((DataLayerBlock taskCompletion) =>
            {
                RunProcessAsync(startInfo, (errorOutput) =>
                {
                    taskCompletion.Invoke();
                    // Any filtered stderr from the installer fails this widget and leaves
                    // PythonHasRequiredModules false.
                    if (errorOutput != null)
                    {
                        SaveOutputFile(path, null, errorOutput, null);
                        completion.Invoke(path, errorOutput);
                        return;
                    }
                    PythonHasRequiredModules = true;
                    ExecutePythonScript(path, widgetId, completion);
                }
            );
            }), new DataLayerErrorBlock ((ReportPlusError e) =>
            {
                // Errors from the task executor are turned into a page the same way as script
                // errors.
                SaveOutputFile(path, null, e.ErrorMessage, null);
                completion.Invoke(path, e.ErrorMessage);
            }));
        }

        /*
          * Save the script for a ML widget to a temporary file for reference when executing it
          *  @param script: script to be saved
          */
        protected override void SaveScript(string widgetId, string script, string extension, ExecutionBlock completion)
        {
            // Overwrites any earlier script for the same widget and extension. RunRScript and
            // ExecutePythonScript read temp_{id}.r and temp_{id}.py from this folder.
            string path = TempPath.Replace("\\", "/") + "/temp_" + widgetId + "." + extension;
            using (StreamWriter scriptWriter = File.CreateText(path))
                scriptWriter.WriteLine(script);
            // completion runs synchronously, after the file has been closed.
            completion();
        }

        /*
          * Save the input for a ML widget to a temporary file for reference when executing the script
          *  @param data: data to be saved
          */
        protected override void SaveData(string prefix, string widgetId, IDataTable data, ExecutionBlock completion)
        {
            // Writes a header of column names with "../" removed, then one line per data row.
            int colCount = data.ColumnCount;
            string path = TempPath.Replace("\\", "/") + "/" + prefix + "Input_" + widgetId + ".csv"; ;
            using (StreamWriter scriptWriter = File.CreateText(path))
            {
                for (int col = 0; col < colCount; col++)
                {
                    if (col > 0)
                    {
                        scriptWriter.Write(",");
                    }
                    scriptWriter.Write(data.GetColumn(col).Name.Replace("../", ""));
                }
                scriptWriter.WriteLine();

                int rowCount = data.RowCount;
                // When the table has a totals row, the last row is left out.
                if (data.HasTotalsRow())
                    rowCount--;
                for (int row = 0; row < rowCount; row++)
                {
                    // Numbers are written raw in invariant culture, so 1234.5 stays 1234.5
                    // whatever the locale. Other values use their formatted text with line breaks
                    // and commas replaced by spaces, which keeps each row on one line with the
                    // same column count. Fields are not quoted.
                    for (int col = 0; col < colCount; col++)
                    {
                        if (col > 0)
                        {
                            scriptWriter.Write(",");
                        }
                        // Write out the raw data in this case
                        if (data.GetColumn(col).Type == DashboardDataType.Number)
                            scriptWriter.Write(Convert.ToString(data.GetValue(row, col), CultureInfo.InvariantCulture));
                        else
                            scriptWriter.Write(data.GetFormattedValue(row, col).Replace('\n', ' ').Replace('\r', ' ').Replace(',', ' '));
                    }
                    scriptWriter.WriteLine();
                }
            }
            completion.Invoke();
        }

        private static void RunProcessAsync(ProcessStartInfo startInfo, StringBlock completion)
        {
            // Redirecting stderr requires UseShellExecute to be false, and EnableRaisingEvents is
            // needed for Exited to fire.
            startInfo.RedirectStandardError = true;
            startInfo.UseShellExecute = false;
            startInfo.CreateNoWindow = true;
            startInfo.WindowStyle = ProcessWindowStyle.Hidden;
            Process process = new Process()
            {
                StartInfo = startInfo,
                EnableRaisingEvents = true
            };
            Task<string> errorTextTask = null;
            // startLock makes the Exited handler wait until Start has returned and errorTextTask
            // is assigned, because the process may exit before that assignment.
            object startLock = new object();
            process.Exited += (object sender, EventArgs args) =>
            {
                StringReader errorReader;
                lock (startLock)
                {
                    // Reading Result blocks until all of stderr has been read.
                    errorReader = new StringReader(errorTextTask.Result);
                }
                String error = "";
                bool inError = false;
                string line;
                // Keeps lines starting with "Error:" or "Error ", plus the next line after any
                // kept line ending in ':'. A line starting with "File ", as in a Python traceback,
                // replaces what was gathered with itself and all remaining text. For example,
                // stderr "Warning x", "Error in f():", "  bad arg" yields "Error in f():\n  bad
                // arg".
                while ((line = errorReader.ReadLine()) != null)
                {
                    if (line.Trim().StartsWith("Error:") || line.Trim().StartsWith("Error ") || inError)
                    {
                        error += line + "\n";
                        if (line.Trim().EndsWith(":"))
                        {
                            inError = true;
                        }
                        else
                        {
                            inError = false;
                        }
                    }
                    else if (line.Trim().StartsWith("File "))
                    {
                        error = line + Environment.NewLine + errorReader.ReadToEnd();
                        break;
                    }
                }
                // Other stderr output, such as warnings, is dropped; an empty result is passed on
                // as null, meaning success.
                error = error.Trim();

                process.Dispose();
                completion(string.IsNullOrEmpty(error) ? null : error);
            };
            process.ErrorDataReceived += (object sender, DataReceivedEventArgs args) => Console.Out.WriteLine(args.Data);
            process.OutputDataReceived += (object sender, DataReceivedEventArgs args) => Console.Out.WriteLine(args.Data);
            try
            {
                lock (startLock)
                {
                    process.Start();
                    errorTextTask = process.StandardError.ReadToEndAsync();
                }
            }
            catch (Exception e)
            {
                // If Start throws, the process never ran and Exited does not fire, so the failure
                // is reported here instead.
                completion("Error executing " + startInfo.FileName + ": " + e.Message);
            }
        }
    }

    /// <summary>
    /// Result of one interpreter lookup. Each instance created in this file sets exactly one of
    /// ExecutablePath and SetupError, and callers treat a null SetupError as success.
    /// </summary>
    class ScriptingLanguageSetupStatus
    {
        public string SetupError
        {
            get;
            private set;
        }

        public string ExecutablePath
        {
            get;
            private set;
        }

        public ScriptingLanguageSetupStatus(String path, String error)
        {
            this.SetupError = error;
            this.ExecutablePath = path;
        }
    }
}
