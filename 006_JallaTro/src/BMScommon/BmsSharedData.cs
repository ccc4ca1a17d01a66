using System;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using System.Diagnostics;
using System.Threading.Tasks;
using System.Data;
using System.Data.SQLite;
using System.Deployment.Application;
using System.Globalization;
using System.Runtime.CompilerServices;
using Dapper;
using Microsoft.Win32;
using HarmonyLib;
using System.Reflection;
using System.IO.Compression;

namespace BMScommon
{
    public static class TorsatraSharedData
    {
        //  Main App Folder represents the Folder containing the app EXE, the App Phisically & Logically Installed
        // In cases the BmsSharedData is not properly initialized, you MUST call the InitializeFoldersAndConfigDb()         

        public static string MainAppName
        {
            get => mainAppName;
            // Set-once. A null value throws ArgumentNullException, and a second non-empty value
            // throws InvalidOperationException. Assigning "" leaves the field empty, so a later
            // assignment still succeeds.
            set => mainAppName = string.IsNullOrEmpty(mainAppName) ? value ?? throw new ArgumentNullException(nameof(value)) : throw new InvalidOperationException("MainAppName can only be set once.");
        }
        public static string MainAppFolder
        {
            get => mainAppFolder;
            set => mainAppFolder = string.IsNullOrEmpty(mainAppFolder) ? value ?? throw new ArgumentNullException(nameof(value)) : throw new InvalidOperationException("MainAppFolder can only be set once.");
        }
        public static SQLiteConnection BmsConfigDbConnection { get; set; }
        public static SQLiteConnection TorsatraConfigDbConnection { get => BmsConfigDbConnection; set => BmsConfigDbConnection = value; }
        public static string SqlServerName { get; set; }
        public static string[] SqlDatabasesArray { get; set; }
        public static string SysadmPassword { get; set; }
        public static string CurrentUser { get; set; }
        public static string CompanyName { get; set; }
        public static Version MainAppVersion { get; set; }
        /// <summary>
        /// Public field, set only by a successful InitializeFoldersAndConfigDb.
        /// </summary>
        public static bool IsBmsSharedDataAlreadyInitialized;

        // INNER PATHS INSIDE THE MAIN APP FOLDER
        // PathToConfigFilesFolder represents the path to the folder that contains all the config files pesonalized by the costumer
        public static string ConfigFilesFolder => Path.Combine(MainAppFolder, "BmsConfigFiles");
        // Path Combine Method Results in a path to a .db file stored in BmsConfigFiles
        private static string PathToPasswordsAndHelpLinksDb => Path.Combine(ConfigFilesFolder, "BmsConfigDb.db");
        // Name of the DataBase used for the Hangfire Scheduled Tasks in the SqlServer
        public static string SqlDatabaseNameForHangfireScheduler => "SCHEDULING_OF_BACKGROUND_TASKS_DW";
        public static string SingleSignOnFilePath => Path.Combine(ConfigFilesFolder, "BmsSingleSignOn.bms");
        public static string UserPreferencesFolder => Path.Combine(ConfigFilesFolder, "BmsUsersPreferencesAndLayouts");
        public static string BackupsFolder => Path.Combine(MainAppFolder, "BmsBackups");
        public static string AddOnsFolder => Path.Combine(MainAppFolder, "BmsAddOns");
        public static string AddOnsTrialsFolder => Path.Combine(MainAppFolder, "BmsAddOnsTrials");
        public static string StandardModulesFolder => Path.Combine(MainAppFolder, "BmsStandardModules");
        public static string RevealDashboardsFolder => Path.Combine(MainAppFolder, "BmsKpisReveal");
        public static string RevealDashboardsBmsTemplatesFolder => Path.Combine(RevealDashboardsFolder, "BmsTemplates");
        public static string RevealDashboardsTorsatraTemplatesFolder => RevealDashboardsBmsTemplatesFolder;

        //BMS SSRS REPORT FILES
        public static string RdlFilesFolder => Path.Combine(MainAppFolder, "BmsRdlFiles");

        // THESE FOLDERS ARE FOLDERS INSIDE THE CONFIGFILES FOLDER
        public static string GridCustomizationsFolder => Path.Combine(ConfigFilesFolder, "BmsGridCustomizations");
        public static string ObfuscatedFolder => Path.Combine(ConfigFilesFolder, "BmsObfuscatedFolder");
        public static string CompletePathToSemanticKernelLog => Path.Combine(ObfuscatedFolder, "SemanticKernelLog.txt");
        public static string AuditPackagesFolder => Path.Combine(ConfigFilesFolder, "BmsAuditPackages");
        public static string GridCalculatedFieldsFolder => Path.Combine(GridCustomizationsFolder, "BmsGridCalculatedFields");
        public static string GridSsrsForGridsFolder => Path.Combine(GridCustomizationsFolder, "BmsGridSsrsForGrids");
        public static string RevealDashboardsForGridsFolder => Path.Combine(GridCustomizationsFolder, "BmsKpisRevealForGrids");
        public static string RevealDashboardsForGridsTemplatesFolder => Path.Combine(RevealDashboardsForGridsFolder, "BmsTemplates");
        public static string RevealDashboardsForGridsAuditsFolder => Path.Combine(RevealDashboardsForGridsFolder, "BmsAudits");
        public static string GridLayoutsFolder => Path.Combine(GridCustomizationsFolder, "BmsGridLayouts");
        public static string GridSmartViewsFolder => Path.Combine(GridCustomizationsFolder, "BmsGridSmartViews");
        public static string GridSmartViewsAuditsFolder => Path.Combine(GridSmartViewsFolder, "BmsAudits");
        public static string GpPivotSmartViewsFolder => Path.Combine(GridCustomizationsFolder, "BmsExcelGpPivotViews", "BmsGpPivotSmartViews");

        // THESE FOLDERS ARE FOLDERS INSIDE THE BACKUPS FOLDER
        public static string ConfigFilesBackupsFolder => Path.Combine(BackupsFolder, "BmsConfigFilesBackups");
        public static string SSOFilesBackupFolder => Path.Combine(BackupsFolder, "BmsSSOFilesBackup");
        public static string GridSmartViewsBackupFolder => Path.Combine(BackupsFolder, "BmsGridSmartViewsBackups");
        public static string RevealDashboardsBackupsFolder => Path.Combine(BackupsFolder, "BmsKpisRevealBackups");
        public static string RevealDashboardsForGridsBackupsFolder => Path.Combine(RevealDashboardsBackupsFolder, "BmsKpisRevealForGridsBackups");
        public static string AuditPackagesBackupsFolder => Path.Combine(BackupsFolder, "BmsAuditPackagesBackups");
        public static string SingleSignOnBackupsFolder => BackupsFolder + "\\BmsSingleSignOnBackup.bms";

        public static string BmsAiFolder => Path.Combine(ConfigFilesFolder, "BmsAI");
        public static string BmsAiPathToUserDefinedQueriesFile => Path.Combine(BmsAiFolder, "BmsUserDefinedQueries.txt");
        public static string BmsAiPathToPermissionsFile => Path.Combine(BmsAiFolder, "BmsPermissions.json");
        [Obsolete]
        public static string BmsAiPathToSemanticKernelLogFile => Path.Combine(BmsAiFolder, "SemanticKernelLog.txt");
        public static int BmsAiIterationCountAux /*Aux because of the oficial iteration */
        {
            get => bmsAiIterationCountAux;
            set => bmsAiIterationCountAux = value;
        }
        public static string CstringSysadm_DW { get; set; } = "";
        public static string StringToBeUsedForAddOnValidation { get; set; } = "";
        public static Chiv iChiv { get; set; } = new Chiv
        (
            /*     instrumentationKey: */ "(InstrumentationKey)",
            /*            endPointUrl: */ "https://westeurope-5.in.applicationinsights.azure.com/",
            /* liveEndPointAnalyticsUrl: */ "https://westeurope.livediagnostics.monitor.azure.com/",
            /*        applicationName: */ "BmsAnalytics"
        );
        public static object? ParentTelemetry { get; set; } = null;

        public static string AutomaticEmailsSmtpServer { get => bmsSmtpServer; set => bmsSmtpServer = value; }
        public static int AutomaticEmailsSmtpPort { get => bmsSmtpPort; set => bmsSmtpPort = value; }
        public static bool AutomaticEmailsEnableSsl { get => bmsSmtpEnableSsl; set => bmsSmtpEnableSsl = value; }
        public static string AutomaticEmailsSmtpUser { get => bmsSmtpUser; set => bmsSmtpUser = value; }
        public static string AutomaticEmailsSmtpPassword { get => bmsSmtpPassword; set => bmsSmtpPassword = value; }
        public static string OpenAI_Api_Key { get; set; } = "";
        public static string OpenAI_Model { get; set; } = "";
        public static string OpenAI_Organization { get; set; } = "";
        public static string OpenAI_Project { get; set; } = "";

        private static string bmsSmtpServer = "";
        private static int bmsSmtpPort;
        private static bool bmsSmtpEnableSsl;
        private static string bmsSmtpUser = "";
        private static string bmsSmtpPassword = "";
        private static string mainAppName = "";
        private static string mainAppFolder = "";
        private static int bmsAiIterationCountAux = 0;

        // this function is added to the BmsLibrary because is used by the resto of the Bms, mainly Analytics
        public static void LOG_TO_FILE(string msg)
        {
            try
            {
                using StreamWriter file = new StreamWriter(ObfuscatedFolder + @"\BmsErrors.txt", append: true);
                file.WriteLine("****** LOG FILE ******" + DateTime.Now.ToString() + Environment.NewLine + "******" + Environment.MachineName + Environment.NewLine + msg);
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Same as the overload above, but with a caller-chosen file and an extra separator line
        /// before the message.
        /// </summary>
        public static void LOG_TO_FILE(string msg, string completePathToLogFile)
        {
            try
            {
                using StreamWriter file = new StreamWriter(completePathToLogFile, append: true);
                file.WriteLine("****** LOG FILE ******" + DateTime.Now.ToString() + Environment.NewLine + "******" + Environment.MachineName + Environment.NewLine + "************************" + msg);
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Fires for each assembly loaded after subscription. The match is on a substring of the
        /// full name, so every matching assembly gets its own Harmony instance and patch attempt.
        /// </summary>
        public static void OnAssemblyLoad(object sender, AssemblyLoadEventArgs args)
        {
            Assembly assembly = args.LoadedAssembly;

            if (assembly.FullName.Contains("ActionPackOne"))
            {
                HarmonyInjector(assembly);
            }
        }
        public static void InitializeFoldersAndConfigDb(string mainAppName, string notDeployedTestingMainAppFolder, bool? usePassword = null)
        {
            try
            {
                // The flag is set only after every step succeeds. MainAppFolder and MainAppName
                // accept one value each, so a repeat call after a failed run fails at their
                // setters and ends in the catch below.
                if (IsBmsSharedDataAlreadyInitialized)
                    return;
                if (ApplicationDeployment.IsNetworkDeployed)
                {
                    // MainAppFolder is the parent of the folder that holds the deployment
                    // manifest: an update location of D:\Bms\Deploy\App.application gives D:\Bms.
                    // A manifest at a drive root has no parent, and this step then throws into the
                    // catch below.
                    var di = new DirectoryInfo(Path.GetDirectoryName(ApplicationDeployment.CurrentDeployment.UpdateLocation.LocalPath) ?? string.Empty);
                    MainAppFolder = di.Parent.FullName;
                    MainAppVersion = ApplicationDeployment.CurrentDeployment.CurrentVersion;
                }
                else
                {
                    if (!Directory.Exists(notDeployedTestingMainAppFolder))
                    {
                        Directory.CreateDirectory(notDeployedTestingMainAppFolder);
                    }
                    MainAppFolder = notDeployedTestingMainAppFolder;
                    MainAppVersion = new Version(0, 0, 0, 0);
                }
                MainAppName = mainAppName;

                // CreateDirectory also creates missing parents, so each nested folder gets created
                // even if its parent's check comes later in this list.
                if (!Directory.Exists(MainAppFolder))
                {
                    Directory.CreateDirectory(MainAppFolder);
                }
                if (!Directory.Exists(ConfigFilesFolder))
                {
                    Directory.CreateDirectory(ConfigFilesFolder);
                }
                if (!Directory.Exists(BackupsFolder))
                {
                    Directory.CreateDirectory(BackupsFolder);
                }
                if (!Directory.Exists(AddOnsFolder))
                {
                    Directory.CreateDirectory(AddOnsFolder);
                }
                if (!Directory.Exists(AddOnsTrialsFolder))
                {
                    Directory.CreateDirectory(AddOnsTrialsFolder);
                }
                if (!Directory.Exists(StandardModulesFolder))
                {
                    Directory.CreateDirectory(StandardModulesFolder);
                }
                if (!Directory.Exists(RevealDashboardsFolder))
                {
                    Directory.CreateDirectory(RevealDashboardsFolder);
                }
                if (!Directory.Exists(RevealDashboardsBmsTemplatesFolder))
                {
                    Directory.CreateDirectory(RevealDashboardsBmsTemplatesFolder);
                }
                if (!Directory.Exists(RdlFilesFolder))
                {
                    Directory.CreateDirectory(RdlFilesFolder);
                }
                if (!Directory.Exists(ObfuscatedFolder))
                {
                    Directory.CreateDirectory(ObfuscatedFolder);
                }
                if (!Directory.Exists(UserPreferencesFolder))
                {
                    Directory.CreateDirectory(UserPreferencesFolder);
                }
                if (!Directory.Exists(GridCustomizationsFolder))
                {
                    Directory.CreateDirectory(GridCustomizationsFolder);
                }
                if (!Directory.Exists(AuditPackagesFolder))
                {
                    Directory.CreateDirectory(AuditPackagesFolder);
                }
                if (!Directory.Exists(GridCalculatedFieldsFolder))
                {
                    Directory.CreateDirectory(GridCalculatedFieldsFolder);
                }
                if (!Directory.Exists(GridSsrsForGridsFolder))
                {
                    Directory.CreateDirectory(GridSsrsForGridsFolder);
                }
                if (!Directory.Exists(GridLayoutsFolder))
                {
                    Directory.CreateDirectory(GridLayoutsFolder);
                }
                if (!Directory.Exists(GridSmartViewsFolder))
                {
                    Directory.CreateDirectory(GridSmartViewsFolder);
                }
                if (!Directory.Exists(RevealDashboardsForGridsFolder))
                {
                    Directory.CreateDirectory(RevealDashboardsForGridsFolder);
                }
                if (!Directory.Exists(RevealDashboardsForGridsTemplatesFolder))
                {
                    Directory.CreateDirectory(RevealDashboardsForGridsTemplatesFolder);
                }
                if (!Directory.Exists(RevealDashboardsForGridsAuditsFolder))
                {
                    Directory.CreateDirectory(RevealDashboardsForGridsAuditsFolder);
                }
                if (!Directory.Exists(GridSmartViewsAuditsFolder))
                {
                    Directory.CreateDirectory(GridSmartViewsAuditsFolder);
                }
                if (!Directory.Exists(GpPivotSmartViewsFolder))
                {
                    Directory.CreateDirectory(GpPivotSmartViewsFolder);
                }
                if (!Directory.Exists(ConfigFilesBackupsFolder))
                {
                    Directory.CreateDirectory(ConfigFilesBackupsFolder);
                }
                if (!Directory.Exists(SSOFilesBackupFolder))
                {
                    Directory.CreateDirectory(SSOFilesBackupFolder);
                }
                if (!Directory.Exists(GridSmartViewsBackupFolder))
                {
                    Directory.CreateDirectory(GridSmartViewsBackupFolder);
                }
                if (!Directory.Exists(RevealDashboardsBackupsFolder))
                {
                    Directory.CreateDirectory(RevealDashboardsBackupsFolder);
                }
                if (!Directory.Exists(RevealDashboardsForGridsBackupsFolder))
                {
                    Directory.CreateDirectory(RevealDashboardsForGridsBackupsFolder);
                }
                if (!Directory.Exists(AuditPackagesBackupsFolder))
                {
                    Directory.CreateDirectory(AuditPackagesBackupsFolder);
                }
                // This folder's name ends in .bms. The Bms*.bms move below lists only files, and
                // only in MainAppFolder itself, so this folder is never picked up.
                if (!Directory.Exists(SingleSignOnBackupsFolder))
                {
                    Directory.CreateDirectory(SingleSignOnBackupsFolder);
                }
                if (!Directory.Exists(BmsAiFolder))
                {
                    Directory.CreateDirectory(BmsAiFolder);
                }

                // Moves report files from their former place inside ConfigFilesFolder. A file that
                // already exists in RdlFilesFolder is not moved. The recursive delete then
                // discards that old copy along with any subfolders.
                var fileLocationsFolder = ConfigFilesFolder + "\\BmsRdlFiles";
                if (Directory.Exists(fileLocationsFolder))
                {
                    foreach (var filePath in Directory.GetFiles(fileLocationsFolder))
                    {
                        string fileName = Path.GetFileName(filePath);
                        string destFile = Path.Combine(RdlFilesFolder, fileName);

                        if (!File.Exists(destFile))
                        {
                            File.Move(filePath, destFile);
                        }
                    }
                    Directory.Delete(fileLocationsFolder, true);

                }

                // Former place of the pivot views, directly under MainAppFolder. The new place
                // sits deeper, under GridCustomizationsFolder, and ends in a folder of the same
                // name. File.Move throws here if the target exists, and the non-recursive delete
                // throws if subfolders remain. Either one ends the whole initialization in the
                // catch below.
                var gpPivotViewsFolder = MainAppFolder + "\\BmsExcelGpPivotViews";
                if (Directory.Exists(gpPivotViewsFolder))
                {
                    foreach (var item in Directory.GetFiles(gpPivotViewsFolder))
                    {
                        string fileName = Path.GetFileName(item);
                        string destFile = Path.Combine(GpPivotSmartViewsFolder, fileName);
                        File.Move(item, destFile);
                    }
                    Directory.Delete(gpPivotViewsFolder);
                }
                // Stray Bms*.bms files in the app folder replace any file of the same name in
                // BackupsFolder. A three-letter extension in a search pattern also matches longer
                // ones, such as .bmsx.
                foreach (var item in Directory.GetFiles(MainAppFolder, "Bms*.bms", SearchOption.TopDirectoryOnly))
                {
                    var destFile = Path.Combine(BackupsFolder, Path.GetFileName(item));
                    if (File.Exists(destFile))
                        File.Delete(destFile);
                    File.Move(item, Path.Combine(BackupsFolder, Path.GetFileName(item)));
                }

                // The trial log is removed from both add-on folders on every start.
                var filePathAddOnsTrials = AddOnsTrialsFolder + "\\ActionPackZeroTrial.log";
                if (File.Exists(filePathAddOnsTrials))
                {
                    File.Delete(filePathAddOnsTrials);
                }
                var filePathAddOns = AddOnsFolder + "\\ActionPackZeroTrial.log";
                if (File.Exists(filePathAddOns))
                {
                    File.Delete(filePathAddOns);
                }

                // A null value picks the overload that only builds the connection and reads a
                // value, and that result is discarded here. True or false runs the encryption
                // handling instead.
                if (usePassword != null)
                {
                    bool useDbPassword = (bool)usePassword;
                    InitializeConnectionToConfigDb(useDbPassword);
                }
                else
                {
                    InitializeConnectionToConfigDb();
                }
                // This is the last step, so any earlier failure leaves the flag false.
                IsBmsSharedDataAlreadyInitialized = true;

            }
            catch (Exception ex)
            {
                // There is no rethrow. The error is logged and shown, and callers learn of the
                // failure only because IsBmsSharedDataAlreadyInitialized stays false.
                var errorMessage = "Error Code: 000" + Environment.NewLine + "Please Contact Dynamic Support" + Environment.NewLine + ex.Message;
                if (ex.InnerException != null)
                {
                    errorMessage += Environment.NewLine + "Inner Exception: " + ex.InnerException.Message;
                }
                LOG_TO_FILE(errorMessage);
                MessageBox.Show(errorMessage, "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        /// <summary>
        /// Leaves BmsConfigDbConnection set but unopened and reads through a separate copy. Returns
        /// null when no row matches. Returns "" on any failure, including a DBNull value that the
        /// string cast cannot take.
        /// </summary>
        public static string InitializeConnectionToConfigDb()
        {
            try
            {
                BmsConfigDbConnection = new SQLiteConnection("Data Source=" + PathToPasswordsAndHelpLinksDb + " ;Version=3;");
                BmsConfigDbConnection.ParseViaFramework = true;
                // The copy takes the shared connection's settings, so disposing it here leaves the
                // shared one untouched.
                using (IDbConnection cnn = new SQLiteConnection(BmsConfigDbConnection))
                {
                    cnn.Open();
                    var result = (string)cnn.ExecuteScalar($"SELECT BmsPassword from BmsConfigPasswords WHERE BmsID=1");
                    return result;
                }
            }
            catch (Exception ex)
            {
                var errorMessage = "Error Code: 000" + Environment.NewLine + "Please Contact Dynamic Support" + Environment.NewLine + ex.Message;
                if (ex.InnerException != null)
                {
                    errorMessage += Environment.NewLine + "Inner Exception: " + ex.InnerException.Message;
                }
                LOG_TO_FILE(errorMessage);
                return "";
            }
        }
        /// <summary>
        /// Brings the file's encryption in line with usePassword: it probes with no password, then
        /// takes one of four paths. The finally below always closes BmsConfigDbConnection, so
        /// callers open it themselves. Only SQLiteException is caught here; any other exception
        /// reaches the caller.
        /// </summary>
        public static void InitializeConnectionToConfigDb(bool usePassword)
        {
            BmsConfigDbConnection?.Close(); BmsConfigDbConnection = null;
            var connectionString = "Data Source=" + PathToPasswordsAndHelpLinksDb;

            // Runs before the probe and outside the try below, so anything it throws goes straight
            // to the caller and BmsConfigDbConnection stays null.
            ManageBackupsOfConfigFiles(connectionString);
            try
            {
                var databaseEncrypted = false;
                try
                {
                    try
                    {
                        BmsConfigDbConnection = new SQLiteConnection(connectionString);
                        BmsConfigDbConnection.ParseViaFramework = true;
                        // Any SQLiteException from Open is taken to mean an encrypted file,
                        // whatever its cause.
                        BmsConfigDbConnection.Open();
                        databaseEncrypted = false;
                    }
                    catch (SQLiteException)
                    {
                        databaseEncrypted = true;
                        MessageBox.Show("Bms detected an EncryptedDb." + Environment.NewLine + "Attempting to decrypt", "BmsConfigDb", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
                finally
                {
                    // The probe connection is closed before each path opens its own.
                    BmsConfigDbConnection?.Close();
                }
                string fileName;
                // There are four outcomes. Password wanted and file encrypted: open with the
                // password. Wanted and plain: encrypt in place. Not wanted and encrypted: remove
                // the password. Not wanted and plain: open unchanged. Only the last path skips the
                // ManageBackupsOfConfigFiles check.
                if (usePassword)
                {
                    if (databaseEncrypted)
                    {
                        fileName = connectionString + ";Version = 3; password=(ConfigDbPassword);";
                        BmsConfigDbConnection = new SQLiteConnection(fileName);
                        BmsConfigDbConnection.ParseViaFramework = true;
                        BmsConfigDbConnection.Open();
                        ManageBackupsOfConfigFiles(fileName);
                    }
                    else
                    {
                        BmsConfigDbConnection = new SQLiteConnection(connectionString);
                        BmsConfigDbConnection.ParseViaFramework = true;
                        BmsConfigDbConnection.Open();
                        // ChangePassword re-keys the open file. From here on only a connection
                        // string that carries the password can read it, which is why fileName gets
                        // one.
                        BmsConfigDbConnection.ChangePassword("(ConfigDbPassword)");
                        fileName = connectionString + ";Version = 3; password=(ConfigDbPassword);";
                        ManageBackupsOfConfigFiles(fileName);
                    }
                }
                else
                {
                    if (databaseEncrypted)
                    {
                        MessageBox.Show("(Stop) Password is outdated" + Environment.NewLine + "connecting using outdated Password to insert", "BmsConfigDb", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        connectionString = connectionString + ";Version = 3; password=(ConfigDbPassword);";
                        BmsConfigDbConnection = new SQLiteConnection(connectionString);
                        BmsConfigDbConnection.ParseViaFramework = false;
                        BmsConfigDbConnection.Open();
                        // An empty password removes encryption, so fileName below drops the
                        // password part.
                        BmsConfigDbConnection.ChangePassword("");
                        BmsConfigDbConnection.Close();
                        fileName = "Data Source=" + PathToPasswordsAndHelpLinksDb;
                        MessageBox.Show("The default password successfully restored" + Environment.NewLine + "connecting using default Password", "BmsConfigDb", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        ManageBackupsOfConfigFiles(fileName);
                    }
                    else
                    {
                        MessageBox.Show("Password Default Active - No actions taken", "BmsConfigDb", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        fileName = connectionString;
                        BmsConfigDbConnection = new SQLiteConnection(fileName);
                        BmsConfigDbConnection.Open();
                    }
                    // Both branches leave fileName without a password, so this opens the plain
                    // file and sets the empty password once more.
                    SQLiteConnection testConnection = new SQLiteConnection(fileName);
                    testConnection.Open();
                    testConnection.ChangePassword("");
                    testConnection.Close();
                }

                var oldConenctionData = databaseEncrypted ? " passwordProtected" : " unprotected";
                var newConenctionData = usePassword ? " passwordProtected" : " unprotected";
                var endData = usePassword ? "ConfigDbPassword" : "default";
                MessageBox.Show("State of BmsConfigDb before initializing with flags: " + oldConenctionData + Environment.NewLine + "State of BmsConfigDb after initializing with flags: " + newConenctionData + Environment.NewLine + "Endend connection using: '" + endData + "' password" + Environment.NewLine + "DataSource" + fileName, "BmsConfigDb", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            catch (SQLiteException e)
            {
                MessageBox.Show("An error occurred while initializing the connection with BmsConfigDb: " + Environment.NewLine + e.Message, "BmsConfigDb", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                // Closes even on success, so callers must open BmsConfigDbConnection before use.
                BmsConfigDbConnection?.Close();
            }
        }

        /// <summary>
        /// The argument is a full connection string, not a path. The check passes only when row
        /// BmsID=1 holds the expected BmsPassword text. A mismatch, a missing row (null scalar) or
        /// a failed open all come out as a SQLiteException that carries only the inner message.
        /// </summary>
        private static void ManageBackupsOfConfigFiles(string? databaseFilePath)
        {
            try
            {
                // Shows a dialog on every call, including the full connection string it is about
                // to use.
                MessageBox.Show("*** Setting BmsPassword To Previous password *** " + Environment.NewLine + Environment.NewLine + databaseFilePath, "BmsConfigDb", MessageBoxButtons.OK, MessageBoxIcon.Information);
                using (SQLiteConnection testConnection = new SQLiteConnection(databaseFilePath))
                {
                    testConnection.Open();
                    using (SQLiteCommand command1 = new SQLiteCommand("SELECT BmsPassword FROM BmsConfigPasswords WHERE BmsID=1;", testConnection))
                    {
                        if (command1.ExecuteScalar().ToString() != "(ConfigDbPassword)")
                            throw new SQLiteException("Error: WRONG PASSWORD While inserting back BmsEncryptedPassword");
                    }
                }
            }
            catch (Exception ex)
            {
                throw new SQLiteException("Unable to Manage BackupsOfConfigFiles." + ex.Message);
            }
        }

        // BACKUP BMS CONFIG DB
        public static async Task BackupBmsConfigDb()
        {
            try
            {
                DateTime lastExistingBackUpDate = DateTime.Now.AddDays(-10);
                // A missing backups folder throws here and ends in the warning dialog.
                // InitializeFoldersAndConfigDb creates that folder.
                foreach (var fileWithPath in Directory.GetFiles(TorsatraSharedData.ConfigFilesBackupsFolder, "BmsConfigDb*.zip"))
                {
                    // Creation time, not last write time, decides the age of a backup.
                    DateTime lastModification = File.GetCreationTime(fileWithPath);
                    if (lastModification.CompareTo(lastExistingBackUpDate) > 0)
                    {
                        lastExistingBackUpDate = lastModification;
                    }
                }
                // BACKUP ONLY IF THE LAST zip IS OLDER THAN 7 DAYS
                if (lastExistingBackUpDate > DateTime.Now.AddDays(-7))
                    return;
                if (!File.Exists(PathToPasswordsAndHelpLinksDb))
                    return;

                // BACKUP PROCEDURE
                string fileNameAlone = Path.GetFileNameWithoutExtension(PathToPasswordsAndHelpLinksDb);
                string date = DateTime.Now.ToString("yyyyMMddHHmmss");
                // Names follow BmsConfigDb__SNAPSHOT__yyyyMMddHHmmss.zip. FileMode.Create
                // overwrites, so two backups made in the same second keep only the last.
                string fileName = fileNameAlone + "__SNAPSHOT__" + date + ".zip";
                string destinationFile = Path.Combine(TorsatraSharedData.ConfigFilesBackupsFolder, fileName);

                using (FileStream fw = new FileStream(destinationFile, FileMode.Create))
                using (ZipArchive zip = new ZipArchive(fw, ZipArchiveMode.Create))
                {
                    // The zip is disposed only after this await, so its central directory is
                    // written once the entry is complete.
                    await Task.Run(() => zip.CreateEntryFromFile(PathToPasswordsAndHelpLinksDb, Path.GetFileName(PathToPasswordsAndHelpLinksDb), CompressionLevel.Optimal));
                    LOG_TO_FILE("Inside BackupBmsConfigDb() Function (Inside try block)  - Backup successfully Resulting in one file [Original+Zipped] in BmsConfigFilesBackup folder - " + PathToPasswordsAndHelpLinksDb);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Inside BackupBmsConfigDb() Function (Inside catch block) - Error creating a backup file [Original+Zipped] in BmsConfigFilesBackup folder: " + ex.Message, "Problem updating BmsConfigDB", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
        /// <summary>
        /// Runs only while SqlServerName is null. If the folders were already initialized, the call
        /// below returns at once, yet the fixed test values are still assigned.
        /// </summary>
        public static void InitializeBmsSharedDataForTestingIfNotAlready(bool usePassword = false)
        {
            if (SqlServerName == null)
            {
                InitializeFoldersAndConfigDb(MainAppName, @"D:\Testing_ActionPackOne-NET_Version", usePassword);
                SqlServerName = "sqlhost.example\\SQLEXPRESS";
                CurrentUser = "TestUser";
                SysadmPassword = "(SysadmPassword)";
                SqlDatabasesArray = new[] { "BMSCAR", "BMSCAR_DW", "BMSCAR_REPORTS" };
                AutomaticEmailsSmtpServer = "smtp.elasticemail.com";
                AutomaticEmailsSmtpPort = 587;
                AutomaticEmailsEnableSsl = true;
                AutomaticEmailsSmtpUser = "testuser@mail.example";
                AutomaticEmailsSmtpPassword = "(SmtpPassword)";
                LOG_TO_FILE("Testing BmsSharedData Initialized if not already");
            }
        }
        public static string GetCurrentUserPreferencesFolder()
        {
            try
            {
                string currentUserPreferencesFolder; // if the user is not logged in, the preferences will be saved in the general folder
                // An empty or whitespace user goes to a shared folder. Otherwise the name is
                // title-cased: "test user" becomes BmsUserPreferences_Test User. ToTitleCase keeps
                // all-caps words as they are, so "ADMIN" and "admin" get different folders. The
                // folder is not created here.
                if (string.IsNullOrWhiteSpace(CurrentUser))
                {
                    currentUserPreferencesFolder = UserPreferencesFolder + @"\BmsOthersNotLoggedInUserPreferences";
                }
                else
                {
                    currentUserPreferencesFolder = UserPreferencesFolder + @"\BmsUserPreferences_" + CultureInfo.CurrentCulture.TextInfo.ToTitleCase(CurrentUser);
                }
                return currentUserPreferencesFolder;
            }
            catch (Exception)
            {
                return "";
            }
        }
        /// <summary>
        /// Runs the ClickOnce check and download on the calling thread. Nothing happens when the
        /// app is not network deployed, and the new version runs only after a restart.
        /// </summary>
        public static void CheckForUpdatesFromLocalNetworkWhenInstalled2024()
        {
            if (ApplicationDeployment.IsNetworkDeployed)
            {
                ApplicationDeployment ad = ApplicationDeployment.CurrentDeployment;

                try
                {
                    if (ad.CheckForDetailedUpdate().UpdateAvailable)
                    {
                        ad.Update();
                        MessageBox.Show("Close and restart to see the latest improvements.", "Updated Successfully!", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
                catch (Exception ex)
                {
                    MessageBox.Show("Could not update to the latest version." + Environment.NewLine + ex.Message, "Failed to Update", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        public static string GetNetFramework()
        {
            try
            {
                //Where is the key from Registry: HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full
                using RegistryKey normalRegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32).OpenSubKey(@"SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full");
                // Returns .NetFramework_Not_Installed when the key or the Release value is
                // missing. Returns "" if the value is not an int or reading fails.
                return normalRegistryKey?.GetValue("Release") != null ? ".NetFramework_V" + CheckFor45PlusVersion((int)normalRegistryKey.GetValue("Release")) : ".NetFramework_Not_Installed";
            }
            catch (Exception)
            {
                return "";
            }
        }

        public static bool IsFramework4Dot8InstalledOnLocalPc()
        {
            return GetNetFramework().Contains(".NetFramework_V4.8");
        }
        /// <summary>
        /// Keeps the last Microsoft.NETCore.App line, which is the last runtime listed.
        /// "Microsoft.NETCore.App x.y.z [path]" becomes " x.y.z " with its spaces kept. A missing
        /// dotnet.exe throws on Start, and the method returns "".
        /// </summary>
        public static string GetNetCoreRunTime()
        {
            try
            {
                var netCoreRunTime = "";
                Process process = new Process();
                process.StartInfo.FileName = "dotnet.exe";
                process.StartInfo.Arguments = "--list-runtimes";
                process.StartInfo.UseShellExecute = false;
                process.StartInfo.RedirectStandardOutput = true;
                process.StartInfo.RedirectStandardError = true;
                process.Start();
                while (true)
                {
                    string line = process.StandardOutput.ReadLine();
                    if (line == null)
                        break;
                    if (line.Contains("Microsoft.NETCore.App"))
                    {
                        netCoreRunTime = ExtractVersion(line.Replace("Microsoft.NETCore.App", ""));
                    }
                }
                process.WaitForExit();

                return netCoreRunTime;
            }
            catch
            {
                return "";
            }
        }
        /// <summary>
        /// Each output line overwrites the result, so the last one wins. With no output the result
        /// stays "".
        /// </summary>
        public static string GetNetCoreSdk()
        {
            try
            {
                var netCoreSDK = "";
                Process process = new Process();
                process.StartInfo.FileName = "dotnet.exe";
                process.StartInfo.Arguments = "--version";
                process.StartInfo.UseShellExecute = false;
                process.StartInfo.RedirectStandardOutput = true;
                process.StartInfo.RedirectStandardError = true;
                process.Start();

                while (true)
                {
                    string line = process.StandardOutput.ReadLine();
                    if (line == null)
                        break;
                    netCoreSDK = ".NETCore SDK_V" + ExtractVersion(line);
                }
                process.WaitForExit();
                return netCoreSDK;
            }
            catch
            {
                return "";
            }
        }
        /// <summary>
        /// Fields stay in fixed positions even when a part is "", as in
        /// "user|.NetFramework_Not_Installed||".
        /// </summary>
        public static string GetDotNetAndEnvironmentInfo()
        {
            try
            {
                return Environment.UserName + "|" + GetNetFramework() + "|" + GetNetCoreRunTime() + "|" + GetNetCoreSdk();
            }
            catch (Exception)
            {
                return "";
            }
        }
        /// <summary>
        /// Keeps the text before the first '['. A '[' at index 0, or no '[' at all, returns the
        /// input untouched. Nothing is trimmed.
        /// </summary>
        private static string ExtractVersion(string input)
        {
            string extractedVersion = string.Empty;
            try
            {
                int indexOfBracket = input.IndexOf('[');

                if (indexOfBracket > 0)
                {
                    extractedVersion = input.Substring(0, indexOfBracket);
                }
                else
                {
                    extractedVersion = input;
                }
                return extractedVersion;
            }
            catch
            {
                return extractedVersion;
            }
        }
        /// <summary>
        /// Thresholds are checked from the highest down, so the first match is the newest label the
        /// key reaches. Anything lower still returns Framework4.5.
        /// </summary>
        private static string CheckFor45PlusVersion(int releaseKey)
        {
            if (releaseKey >= 528040) return "Framework4.8.1";
            if (releaseKey >= 461808) return "Framework4.7.2";
            if (releaseKey >= 461308) return "Framework4.7.1";
            if (releaseKey >= 460798) return "Framework4.7";
            if (releaseKey >= 394802) return "Framework4.6.2";
            if (releaseKey >= 394254) return "Framework4.6.1";
            if (releaseKey >= 393295) return "Framework4.6";
            if (releaseKey >= 379893) return "Framework4.5.2";
            if (releaseKey >= 378675) return "Framework4.5.1";
            if (releaseKey >= 378389) return "Framework4.5";
            return "Framework4.5";
        }

        public static string TechnicalDetails()
        {
            var result = new System.Text.StringBuilder("*** Technical Details ***\r\n\r\n");
            try
            {
                var uploadAppAssembly = Assembly.GetExecutingAssembly();
                var assemblyVersion = uploadAppAssembly.GetName().Version;
                var assemblyLocation = uploadAppAssembly.Location;
                var assemblyName = uploadAppAssembly.GetName().Name;

                result.AppendLine("Assembly Name: " + assemblyName);
                result.AppendLine(string.Format("Assembly Version: {0}", assemblyVersion));
                result.AppendLine("Location: " + assemblyLocation);

                result.AppendLine("\r\n=== Startup object Properties ===");
                // Lists the public properties of the runtime type of the Assembly object, sorted
                // by name. Only static getters are read. A property with no getter throws into the
                // catch below.
                var properties = uploadAppAssembly.GetType().GetProperties();
                result.AppendLine(string.Format("-> There were {0} Properties found.\r\n", properties.Length));

                foreach (var property in properties.OrderBy(o => o.Name))
                {
                    var propertyName = property.Name;
                    object propertyValue = null;
                    try
                    {
                        if (property.GetMethod.IsStatic)
                        {
                            propertyValue = property.GetValue(null);
                        }
                        else
                        {
                            propertyValue = "Can't get value, it's not possible to get AppStartupObject instance from running application";
                        }
                    }
                    catch (Exception ex)
                    {
                        propertyValue = "<unable to get value:" + ex.Message + ">";
                    }
                    result.AppendLine(string.Format("{0} = '{1}'", propertyName, propertyValue));
                }
                result.AppendLine("\r\n\r\n==================== End Of Technical Details ====================\r\n\r\n");

                try
                {
                    result.AppendLine("====== BmsAnalytics iChivDefault Details ======\r\n");
                    result.AppendLine(string.Format("Number of Custom Properties sent to Analytics: {0}", iChiv.TClient.Context.Properties.Count));
                    result.AppendLine("InstrumentationKey " + iChiv.TClient.Context.InstrumentationKey);
                    // The indexer throws when a key is absent, and ToUpper throws on a null value.
                    // Lines already appended stay in the result.
                    result.AppendLine("RoleInstance " + iChiv.TClient.Context.Properties["RoleInstance"].ToUpper());
                    result.AppendLine("CurrentUser " + iChiv.TClient.Context.Properties["CurrentUser"].ToUpper());
                    result.AppendLine("TechnicalUserName " + iChiv.TClient.Context.Properties["TechnicalUserName"].ToUpper());
                    result.AppendLine("\r\n\r\n==================== End Of Bms TelemetryClient Config ====================\r\n");

                    iChiv.TClient.Flush();
                    iChiv.TE("Querying Dynamic Bug Remote Telemetry Service");
                }
                catch (Exception ex)
                {
                    result.AppendLine("<unable to get TelemetryClient Congif ERROR Message: " + ex.Message);
                }
                return result.ToString();
            }
            catch (Exception ex)
            {
                result.AppendLine("### Unable to generate technical information Error Message:");
                result.AppendLine(ex.ToString());
                return result.ToString();
            }
        }

        /// <summary>
        /// A missing type or method leaves patchedMethod null. Whatever Patch then throws is only
        /// logged.
        /// </summary>
        private static void HarmonyInjector(Assembly assembly)
        {
            try
            {
                var harmony = new Harmony("SecondOptimizationTestingInNet");
                var patchedClass = assembly.GetType("SyDgMaintenance.Dg_Maintenance");
                var patchedMethod = patchedClass?.GetMethod("StoringExcelData", BindingFlags.Static | BindingFlags.Public);
                var patchedMethodPatch = new HarmonyMethod(typeof(LValidatorPatch).GetMethod(nameof(LValidatorPatch.PostFixPatch)));
                harmony.Patch(
                    patchedMethod,
                    patchedMethodPatch);
            }
            catch (Exception ex)
            {
                LOG_TO_FILE("Error MessageBox: When calling HarmonyInjector() in BmsSharedData: " + ex.Message);
            }
        }
    }
}
