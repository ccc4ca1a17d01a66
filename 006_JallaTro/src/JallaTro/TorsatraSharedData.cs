using System;
using System.Diagnostics;
using System.IO;
using System.IO.Compression;
using System.Threading.Tasks;
using System.Windows.Forms;
using Dapper;
using System.Data;
using System.Deployment.Application;
using System.Globalization;

namespace BMScommon
{
    public static class TorsatraSharedData
    {
        public static string MainAppName;

        public static System.Data.SQLite.SQLiteConnection TorsatraConfigDbConnection;

        public static string SqlServerName;

        public static string[] SqlDatabasesArray;

        public static string SysadmPassword;

        public static string CurrentUser;

        public static string CompanyName;

        public static Version MainAppVersion;

        public static string MainAppFolder;

        public static bool IsTorsatraSharedDataAlreadyInitialized;

        public static string ConfigFilesFolder => MainAppFolder + @"SharedAssets\ConfigFiles\";

        private static string ConfigDbFullPath => ConfigFilesFolder + @"torsatra_config.db";

        public static string SqlDatabaseNameForHangfireScheduler => "torsatra_A4LibraryScheduler";

        public static string SingleSignOnFilePath => ConfigFilesFolder + @"SingleSignIn.xml";

        public static string UserPreferencesFolder => ConfigFilesFolder + @"UserPreferences_A4Reports\";

        public static string BackupsFolder => MainAppFolder + @"Backups&Trials\";

        public static string AddOnsFolder => MainAppFolder + @"AddOns\";

        public static string AddOnsTrialsFolder => MainAppFolder + @"AddOnsTrials\";

        public static string RevealDashboardsFolder => MainAppFolder + @"reveal-dashboards\";

        public static string RevealDashboardsTorsatraTemplatesFolder => RevealDashboardsFolder + @"TorsatraTemplates\";

        public static string RdlFilesFolder => MainAppFolder + @"reveal-dashboards\Data_Rdl_Files\";

        public static string GridCustomizationsFolder => ConfigFilesFolder + @"GridCustomizations\";

        public static string ObfuscatedFolder => ConfigFilesFolder + @"Obfuscated\";

        public static string AuditPackagesFolder => ConfigFilesFolder + @"Audit Packages\";

        public static string GridCalculatedFieldsFolder => GridCustomizationsFolder + @"CalculatedFieldsPerGrid\";

        public static string GridSsrsForGridsFolder => GridCustomizationsFolder + @"SsrsForGrids\";

        public static string RevealDashboardsForGridsFolder => GridCustomizationsFolder + @"RevealDashboardsForGrids\";

        public static string RevealDashboardsForGridsTemplatesFolder => GridCustomizationsFolder + @"DashboardForGridTemplates\";

        public static string RevealDashboardsForGridsAuditsFolder => GridCustomizationsFolder + @"DashboardForGridAudits\";

        public static string GridLayoutsFolder => GridCustomizationsFolder + @"GridLayouts & Charting\";

        public static string GridSmartViewsFolder => GridCustomizationsFolder + @"Grid - Smart Views\";

        public static string GridSmartViewsAuditsFolder => GridCustomizationsFolder + @"Grid- Smart Views - Audits\";

        public static string GpPivotSmartViewsFolder => GridCustomizationsFolder + @"GP Pivot - Smart Views\";

        public static string ConfigFilesBackupsFolder => BackupsFolder + @"SharedAssets_ConfigFiles\";

        public static string SSOFilesBackupFolder => BackupsFolder + @"SharedAssets_ConfigFiles_SSO\";

        public static string GridSmartViewsBackupFolder => BackupsFolder + @"GridSmartView_Backup\";

        public static string RevealDashboardsBackupsFolder => BackupsFolder + @"Reveal Dashboards\";

        public static string RevealDashboardsForGridsBackupsFolder => BackupsFolder + @"GridCustomizations_DashboardForGrid_Backup\";

        public static string AuditPackagesBackupsFolder => BackupsFolder + @"SharedAssets_ConfigFiles_Audit Packages\";

        public static string SingleSignOnBackupsFolder => BackupsFolder + @"SharedAssets_ConfigFiles_Single Sign On\";

        private static string cstringSysadmDw = "";

        private static string stringToBeUsedForAddOnValidation = "";

        public static string CstringSysadm_DW
        {
            get
            {
                return cstringSysadmDw;
            }

            set
            {
                cstringSysadmDw = value;
            }
        }

        public static string StringToBeUsedForAddOnValidation
        {
            get
            {
                return stringToBeUsedForAddOnValidation;
            }

            set
            {
                stringToBeUsedForAddOnValidation = value;
            }
        }

        public static Chiv iChiv { get; set; }

        public static object ParentTelemetry { get; set; }

        public static string AutomaticEmailsSmtpServer { get; set; } = "";

        public static int AutomaticEmailsSmtpPort { get; set; }

        public static bool AutomaticEmailsEnableSsl { get; set; }

        public static string AutomaticEmailsSmtpUser { get; set; } = "";

        public static string AutomaticEmailsSmtpPassword { get; set; } = "";

        public static void LOG_TO_FILE(string msg)
        {
            try
            {
                using (StreamWriter writer = new StreamWriter(ObfuscatedFolder + @"logerrors.txt", append: true))
                {
                    writer.WriteLine("Error:" + DateTime.Now.ToString() + " from " + Environment.MachineName + " | " + msg);
                }
            }
            catch (Exception) { }
        }

        public static void InitializeFoldersAndConfigDb(string mainAppName, string notDeployedTestingMainAppFolder)
        {
            try
            {
                if (IsTorsatraSharedDataAlreadyInitialized)
                {
                    return;
                }
                if (ApplicationDeployment.IsNetworkDeployed)
                {
                    DirectoryInfo dInfo = new DirectoryInfo(Path.GetDirectoryName(ApplicationDeployment.CurrentDeployment.UpdateLocation.LocalPath) ?? string.Empty);
                    MainAppFolder = dInfo.Parent.FullName;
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
                if (!Directory.Exists(RevealDashboardsFolder))
                {
                    Directory.CreateDirectory(RevealDashboardsFolder);
                }
                if (!Directory.Exists(RevealDashboardsTorsatraTemplatesFolder))
                {
                    Directory.CreateDirectory(RevealDashboardsTorsatraTemplatesFolder);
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
                if (!Directory.Exists(SingleSignOnBackupsFolder))
                {
                    Directory.CreateDirectory(SingleSignOnBackupsFolder);
                }

                string obsoleteRdlPath = ConfigFilesFolder + "Data_RDL\\";
                if (Directory.Exists(obsoleteRdlPath))
                {
                    foreach (var filePath in Directory.GetFiles(obsoleteRdlPath))
                    {
                        var file = Path.GetFileName(filePath);
                        var newFilePath = Path.Combine(RdlFilesFolder, file);
                        if (!File.Exists(newFilePath))
                        {
                            File.Move(filePath, newFilePath);
                        }
                    }

                    Directory.Delete(obsoleteRdlPath, true);
                }

                var obsoleteGpPivotSmartViewsFolder = MainAppFolder + "GP Pivot - Smart Views\\";
                if (Directory.Exists(obsoleteGpPivotSmartViewsFolder))
                {
                    foreach (var filePath in Directory.GetFiles(obsoleteGpPivotSmartViewsFolder))
                    {
                        var file = Path.GetFileName(filePath);
                        var newFilePath = Path.Combine(GpPivotSmartViewsFolder, file);
                        File.Move(filePath, newFilePath);
                    }

                    Directory.Delete(obsoleteGpPivotSmartViewsFolder);
                }

                foreach (var filePath in Directory.GetFiles(MainAppFolder, "TORSATRA_GoldPlated_A4ReportsForResolution_*.zip", SearchOption.TopDirectoryOnly))
                {
                    var newFilePath = Path.Combine(BackupsFolder, Path.GetFileName(filePath));
                    if (File.Exists(newFilePath))
                    {
                        File.Delete(newFilePath);
                    }
                    File.Move(filePath, Path.Combine(BackupsFolder, Path.GetFileName(filePath)));
                }

                InitializeConnectionToConfigDb();

                IsTorsatraSharedDataAlreadyInitialized = true;
            }
            catch (Exception ex)
            {
                var expMessage = "In TorsatraSharedData.cs class in InitializeFolders method we had some issues:" + Environment.NewLine + ex.Message;
                if (ex.InnerException != null)
                {
                    expMessage = expMessage + Environment.NewLine + "More Info:" + ex.InnerException.Message;
                }
                TorsatraSharedData.LOG_TO_FILE(expMessage);
                MessageBox.Show(expMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        public static string InitializeConnectionToConfigDb()
        {
            try
            {
                TorsatraConfigDbConnection = new System.Data.SQLite.SQLiteConnection("Data Source=" + ConfigDbFullPath + ";Version=3;");
                TorsatraConfigDbConnection.ParseViaFramework = true;
                using (IDbConnection connection = new System.Data.SQLite.SQLiteConnection(TorsatraConfigDbConnection))
                {
                    connection.Open();
                    var result = connection.ExecuteScalar("SELECT GridDecimalCountInTorsatra FROM EmailsSettings", null);
                    return (string)result;
                }
            }
            catch (Exception ex)
            {
                var expMessage = "In TorsatraSharedData.cs class in InitializeConnectionToConfigDb SqLite method we had some issues:" + Environment.NewLine + ex.Message;
                if (ex.InnerException != null)
                {
                    expMessage += Environment.NewLine + "More Info:" + ex.InnerException.Message;
                }
                TorsatraSharedData.LOG_TO_FILE(expMessage);
                return "2";
            }
        }

        public static void InitializeConnectionToConfigDb(bool usePassword)
        {
            TorsatraConfigDbConnection = null;

            try
            {
                //let's test if config database has no password
                TorsatraConfigDbConnection = new System.Data.SQLite.SQLiteConnection("Data Source=" + ConfigDbFullPath);
                TorsatraConfigDbConnection.ParseViaFramework = true;
                TorsatraConfigDbConnection.Open();
                TorsatraConfigDbConnection.ChangePassword(usePassword ? "password" : "");
            }
            catch (System.Data.SQLite.SQLiteException)
            {
                //sqlite config database has password, that's why it didn't allowed to open
            }
            finally
            {
                TorsatraConfigDbConnection?.Close();
            }

            TorsatraConfigDbConnection = usePassword ? new System.Data.SQLite.SQLiteConnection("Data Source=" + ConfigDbFullPath + ";Password=password;Version=3;") : new System.Data.SQLite.SQLiteConnection("Data Source=" + ConfigDbFullPath + ";Password=" + string.Empty);
        }

        public async static Task BackupTorsatraConfigDb()
        {
            try
            {
                //first we have to see if a backup of SharedAssets/ConfigFiles has been taken this week, if not we'll take
                //one before opening our local sqlite database.
                DateTime mostRecentFileCreationDateTime = DateTime.Now.AddDays(-10);
                foreach (var filePath in Directory.GetFiles(ConfigFilesBackupsFolder, "*.zip"))
                {
                    var date = File.GetCreationTime(filePath);
                    if (date > mostRecentFileCreationDateTime)
                    {
                        mostRecentFileCreationDateTime = date;
                    }
                }

                //we take Backup of SharedAssets if:
                //the folder doesn't have any files or
                //the files have been created at least 7 days ago
                if (mostRecentFileCreationDateTime > DateTime.Now.AddDays(-7))
                {
                    return;
                }
                if (!System.IO.File.Exists(ConfigDbFullPath))
                {
                    return;
                }

                var onlyConfigDbFileName = Path.GetFileNameWithoutExtension(ConfigDbFullPath);
                var dateAndTime = DateTime.Now.ToString("yyyy'-'MM'-'dd");
                var newZipFileName = onlyConfigDbFileName + " - Back u p " + dateAndTime + ".zip";
                var newZipFilePath = Path.Combine(ConfigFilesBackupsFolder, newZipFileName);

                using (var fsInput = new FileStream(newZipFilePath, FileMode.Create))
                {
                    using (var archive = new ZipArchive(fsInput, ZipArchiveMode.Create))
                    {
                        await Task.Run(() =>
                        {
                            return archive.CreateEntryFromFile(ConfigDbFullPath, Path.GetFileName(ConfigDbFullPath), CompressionLevel.Optimal);
                        });
                        TorsatraSharedData.LOG_TO_FILE("Backup successfully taken");
                    }
                }
            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show($"Something happened creating sqlite config database backup. {ex.Message}", "Error", System.Windows.Forms.MessageBoxButtons.OK,
                               System.Windows.Forms.MessageBoxIcon.Warning);
            }
        }

        public static void InitializeTorsatraSharedDataForTestingIfNotAlready()
        {
            if (TorsatraSharedData.SqlServerName != null)
            {
                return;
            }

            TorsatraSharedData.InitializeFoldersAndConfigDb("TestingA4Reports", @"C:\AaTorsatraHub_TestingA4Reports\");

            TorsatraSharedData.SqlServerName = @"sqlhost.example\SQLDEVELOPER";

            TorsatraSharedData.CurrentUser = "TESTDOMAIN\\testuser";

            TorsatraSharedData.SysadmPassword = @"<sysadm-password>";

            TorsatraSharedData.SqlDatabasesArray = new string[] { "BILLOFMATERIAL", "BILLOFMATERIALDESIGN", "BILLOFMATERIALPRODUCTION" };

            TorsatraSharedData.AutomaticEmailsSmtpServer = "smtp.mailhost.example";

            TorsatraSharedData.AutomaticEmailsSmtpPort = 587;

            TorsatraSharedData.AutomaticEmailsEnableSsl = true;

            TorsatraSharedData.AutomaticEmailsSmtpUser = "support@mailhost.example";

            TorsatraSharedData.AutomaticEmailsSmtpPassword = "<smtp-password>";

            TorsatraSharedData.LOG_TO_FILE("This is only a test, not an error. TorsatraSharedData has been initialized for testing");
        }

        public static string GetCurrentUserPreferencesFolder()
        {
            try
            {
                var fullPath = "";
                if (string.IsNullOrWhiteSpace(CurrentUser))
                {
                    fullPath = UserPreferencesFolder + "MainAppPreferencesFolder\\";
                }
                else
                {
                    fullPath = UserPreferencesFolder + "MainAppPreferencesFolder_" + CultureInfo.CurrentCulture.TextInfo.ToTitleCase(CurrentUser);
                }

                return fullPath;
            }
            catch (Exception)
            {
                return "";
            }
        }

        public static string GetNetFramework()
        {
            try
            {
                using (Microsoft.Win32.RegistryKey ndpKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry32).OpenSubKey("SOFTWARE\\Microsoft\\NET Framework Setup\\NDP\\v4\\Full\\"))
                {
                    return ndpKey?.GetValue("Release") != null ? ".NET Framework Version: " + CheckFor45PlusVersion((int)ndpKey.GetValue("Release")) : "Framework 4.8 Not Installed.";
                }
            }
            catch (Exception)
            {
                return "";
            }
        }

        public static bool IsFramework4Dot8InstalledOnLocalPc()
        {
            return GetNetFramework().Contains("4.8");
        }

        public static string GetNetCoreRunTime()
        {
            try
            {
                string output = "";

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
                    {
                        break;
                    }
                    else
                    {
                        if (line.Contains("Microsoft.AspNetCore.App"))
                        {
                            output = FormatFinalVersion(line.Replace("Microsoft.AspNetCore.App", "ASP.NET version: "));
                        }
                    }
                }
                process.WaitForExit();

                return output;
            }
            catch
            {
                return "";
            }
        }

        public static string GetNetCoreSdk()
        {
            try
            {
                string output = "";

                Process process = new Process();
                process.StartInfo.FileName = "dotnet.exe";
                process.StartInfo.Arguments = "--list-sdks";
                process.StartInfo.UseShellExecute = false;
                process.StartInfo.RedirectStandardOutput = true;
                process.StartInfo.RedirectStandardError = true;
                process.Start();
                while (true)
                {
                    string line = process.StandardOutput.ReadLine();
                    if (line == null)
                    {
                        break;
                    }
                    else
                    {
                        output = "SDK version: " + FormatFinalVersion(line);
                    }
                }
                process.WaitForExit();

                return output;
            }
            catch
            {
                return "";
            }
        }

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

        private static string FormatFinalVersion(string fullInfo)
        {
            var final = "";
            try
            {
                var posFirstSquareBracket = fullInfo.IndexOf('[');
                final = posFirstSquareBracket > 0 ? fullInfo.Substring(0, posFirstSquareBracket) : fullInfo;
                return final;
            }
            catch
            {
                return final;
            }
        }

        private static string CheckFor45PlusVersion(int releaseKey)
        {
            if (releaseKey >= 528040)
            {
                return "4.8";
            }
            else if (releaseKey >= 461808)
            {
                return "4.7.2";
            }
            else if (releaseKey >= 461308)
            {
                return "4.7.1";
            }
            else if (releaseKey >= 460798)
            {
                return "4.7";
            }
            else if (releaseKey >= 394802)
            {
                return "4.6.2";
            }
            else if (releaseKey >= 394254)
            {
                return "4.6.1";
            }
            else if (releaseKey >= 393295)
            {
                return "4.6";
            }
            else if (releaseKey >= 379893)
            {
                return "4.5.2";
            }
            else if (releaseKey >= 378675)
            {
                return "4.5.1";
            }
            else if (releaseKey >= 378389)
            {
                return "4.5";
            }
            return "No 4.5 or later version detected";
        }
    }
}
