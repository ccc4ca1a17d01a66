/*
 * Builds a grid of application and deployment facts: company, product and version data, assembly
 * names, common user and application folders with their creation time, last access time and size,
 * and two ClickOnce storage figures. Each fact becomes one row object appended to a shared list,
 * and the list is then bound to the grid through a new BindingSource. Folder rows get their extra
 * columns from AddFolderDetails, while the two ClickOnce size rows take their Size from a
 * recursive folder walk and a registry read. Refresh empties the list before rebuilding it, since
 * building only ever appends.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using SynoNo.Properties;
using TorroRo;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinGrid;
using Microsoft.Win32;
using File = System.IO.File;
using BmsAppDeploymentDetail = SynoNo.TorsatraAppDeploymentDetail;

namespace SynoNo
{
    public partial class FDeploymentDetails : Form
    {
        /// <summary>
        /// Row store behind the grid. The field is readonly, but the list's contents are cleared
        /// and refilled on every refresh.
        /// </summary>
        private readonly List<BmsAppDeploymentDetail> _myBmsAppDeploymentDetails;

        /// <summary>
        /// Creates the list and fills and binds the grid at once, so the form shows data when it
        /// opens.
        /// </summary>
        public FDeploymentDetails()
        {
            InitializeComponent();
            _myBmsAppDeploymentDetails = new List<BmsAppDeploymentDetail>();
            GetDeploymentDetails();
        }

        /// <summary>
        /// Keeps the caller's list by reference and does not call GetDeploymentDetails, so the grid
        /// stays unbound until Refresh is clicked. Refresh then clears the caller's own list,
        /// because both hold the same instance.
        /// </summary>
        public FDeploymentDetails(List<BmsAppDeploymentDetail> myBmsAppDeploymentDetails)
        {
            InitializeComponent();
            _myBmsAppDeploymentDetails = myBmsAppDeploymentDetails;
        }

        /// <summary>
        /// Appends one row per fact in a fixed order, which is the grid's row order, then binds. It
        /// never clears the list, so a second call without Clear duplicates every row.
        /// </summary>
        public void GetDeploymentDetails()
        {
            string oUserProfileFolder = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile);

            var oCompanyName = new BmsAppDeploymentDetail
            {
                SettingId = "CompanyName",
                SettingName = "Company Name",
                SettingValue = Application.CompanyName
            };
            _myBmsAppDeploymentDetails.Add(oCompanyName);

            var oProductName = new BmsAppDeploymentDetail
            {
                SettingId = "ProductName",
                SettingName = "Product Name",
                SettingValue = Application.ProductName
            };
            _myBmsAppDeploymentDetails.Add(oProductName);

            var oProductVersion = new BmsAppDeploymentDetail
            {
                SettingId = "ProductVersion",
                SettingName = "Product Version",
                SettingValue = Application.ProductVersion
            };
            _myBmsAppDeploymentDetails.Add(oProductVersion);

            // When the app is network deployed, the executing assembly's version string is shown;
            // otherwise the row reads "Not Deployed". A null Version gives a null value.
            var appVersion = System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed
                ? Assembly.GetExecutingAssembly().GetName().Version?.ToString()
                : "Not Deployed";
            var oAppVersion = new BmsAppDeploymentDetail
            {
                SettingId = "appVersion",
                SettingName = "Deployment Version",
                SettingValue = appVersion
            };
            _myBmsAppDeploymentDetails.Add(oAppVersion);

            var oAssemblyName = new BmsAppDeploymentDetail
            {
                SettingId = "EntryAssembly",
                SettingName = "Entry Assembly Name",
                SettingValue = Assembly.GetEntryAssembly().FullName + "ver: " + Assembly.GetEntryAssembly().GetName().Version
            };
            _myBmsAppDeploymentDetails.Add(oAssemblyName);

            var oExecAssembly = new BmsAppDeploymentDetail
            {
                SettingId = "ExecutingAssembly",
                SettingName = "Executing Assembly Name",
                SettingValue = Assembly.GetExecutingAssembly().FullName + "ver: " + Assembly.GetExecutingAssembly().GetName().Version
            };
            _myBmsAppDeploymentDetails.Add(oExecAssembly);

            var oLocalUserAppDataPath = new BmsAppDeploymentDetail
            {
                SettingId = "LocalUserAppDataPath",
                SettingName = "LocalUserAppDataPath",
                SettingValue = Application.LocalUserAppDataPath
            };
            // Folder details are filled before the row is added. Any failure inside leaves the row
            // with the path only.
            AddFolderDetails(oLocalUserAppDataPath);
            _myBmsAppDeploymentDetails.Add(oLocalUserAppDataPath);


            var oUserAppDataPath = new BmsAppDeploymentDetail
            {
                SettingId = "UserAppDataPath",
                SettingName = "UserAppDataPath",
                SettingValue = Application.UserAppDataPath
            };
            AddFolderDetails(oUserAppDataPath);
            _myBmsAppDeploymentDetails.Add(oUserAppDataPath);

            var oCommonAppDataPath = new BmsAppDeploymentDetail
            {
                SettingId = "CommonAppDataPath",
                SettingName = "CommonAppDataPath",
                SettingValue = Application.CommonAppDataPath
            };
            AddFolderDetails(oCommonAppDataPath);
            _myBmsAppDeploymentDetails.Add(oCommonAppDataPath);

            // This value is an executable's file path, not a folder, so no folder details are
            // added.
            var oExecutablePath = new BmsAppDeploymentDetail
            {
                SettingId = "ExecutablePath",
                SettingName = "ExecutablePath",
                SettingValue = Application.ExecutablePath
            };
            _myBmsAppDeploymentDetails.Add(oExecutablePath);

            var oStartupPath = new BmsAppDeploymentDetail
            {
                SettingId = "StartupPath",
                SettingName = "StartupPath",
                SettingValue = Application.StartupPath
            };
            AddFolderDetails(oStartupPath);
            _myBmsAppDeploymentDetails.Add(oStartupPath);

            var oUserProfileFolderPath = new BmsAppDeploymentDetail
            {
                SettingId = "UserProfileFolder",
                SettingName = "User Profile Folder",
                SettingValue = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            };
            AddFolderDetails(oUserProfileFolderPath);
            _myBmsAppDeploymentDetails.Add(oUserProfileFolderPath);

            var oApplicationDataFolderPath = new BmsAppDeploymentDetail
            {
                SettingId = "ApplicationDataFolder",
                SettingName = "Application Data Folder",
                SettingValue = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            };
            AddFolderDetails(oApplicationDataFolderPath);
            _myBmsAppDeploymentDetails.Add(oApplicationDataFolderPath);

            var oLocalApplicationDataFolderPath = new BmsAppDeploymentDetail
            {
                SettingId = "LocalApplicationDataFolder",
                SettingName = "Local Application Data Folder",
                SettingValue = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            };
            AddFolderDetails(oLocalApplicationDataFolderPath);
            _myBmsAppDeploymentDetails.Add(oLocalApplicationDataFolderPath);

            // Holds the same path as the earlier User Profile Folder row, read once at the top of
            // the method. Only the SettingId's letter case differs.
            var oUserProfile = new BmsAppDeploymentDetail
            {
                SettingId = "userProfileFolder",
                SettingName = "User Profile Folder",
                SettingValue = oUserProfileFolder
            };
            AddFolderDetails(oUserProfile);
            _myBmsAppDeploymentDetails.Add(oUserProfile);
            // Path under the user profile, built with Path.Combine, that is measured for the
            // ClickOnce size row. The row holding the path gets no folder details.
            var oLocalSettingsApps20 = Path.Combine(oUserProfileFolder, "Local Settings", "Apps", "2.0");

            var oLocalSettingsApps20Entity = new BmsAppDeploymentDetail
            {
                SettingId = "LocalSettingsApps20Folder",
                SettingName = "Local Settings Apps 2.0 Folder",
                SettingValue = oLocalSettingsApps20
            };
            _myBmsAppDeploymentDetails.Add(oLocalSettingsApps20Entity);

            var oGetClickOnceApps20FolderSizeInMb = GetClickOnceApps20FolderSizeInMb(oLocalSettingsApps20);
            // Size rows show "-" as their value and carry the figure in Size instead.
            var oClickOnceApps20FolderSizeInMb = new BmsAppDeploymentDetail
            {
                SettingId = "ClickOnceApps20FolderSizeInMb",
                SettingName = "ClickOnce Apps 2.0 Folder Size (Mb)",
                SettingValue = "-",
                Size = oGetClickOnceApps20FolderSizeInMb
            };
            _myBmsAppDeploymentDetails.Add(oClickOnceApps20FolderSizeInMb);

            var oGetClickOnceOnlineAppQuotaUsageEstimateInMb = GetClickOnceOnlineAppQuotaUsageEstimateInMb();
            var oClickOnceOnlineAppQuotaUsageEstimateInMb = new BmsAppDeploymentDetail
            {
                SettingId = "oGetClickOnceOnlineAppQuotaUsageEstimateInMb",
                SettingName = "ClickOnce App Quota Usage Estimate (Mb)",
                SettingValue = "-",
                Size = oGetClickOnceOnlineAppQuotaUsageEstimateInMb
            };
            _myBmsAppDeploymentDetails.Add(oClickOnceOnlineAppQuotaUsageEstimateInMb);

            // A fresh BindingSource is made on each call and replaces the grid's data source, so
            // after Clear and rebuild the grid shows the new rows.
            var myBindingSource = new BindingSource();
            myBindingSource.DataSource = _myBmsAppDeploymentDetails;
            DGV_DeploymentDetails.DataSource = myBindingSource;

            // Formatting and column sizing run only after the data source is set.
            DGV_DeploymentDetails.BmsApplyFormat(true);
            InfraWinHelper.AutoSize_DGV_Common(DGV_DeploymentDetails, true);
        }

        /// <summary>
        /// Reads the OnlineAppQuotaUsageEstimate value from the current user's hive through a
        /// read-only key. A missing key or value returns 0.
        /// </summary>
        private static long GetClickOnceOnlineAppQuotaUsageEstimateInMb()
        {
            try
            {
                var oRegistryKey = Registry.CurrentUser.OpenSubKey("Software\\\\Classes\\\\Software\\\\Microsoft\\\\Windows\\\\CurrentVersion\\\\Deployment");
                var oRegValue = oRegistryKey?.GetValue("OnlineAppQuotaUsageEstimate");
                if (oRegValue == null)
                {
                    return 0;
                }

                // The unboxing cast works only if the stored value is a 64-bit integer. Any other
                // type throws, is caught, shows a warning and yields 0. Integer division
                // truncates, so 20,479 gives 19.
                var oMb = (long) oRegValue / 1024;
                return oMb;
            }
            catch (Exception e)
            {
                MessageBox.Show("Uh-oh, something went wrong while GetClickOnceOnlineAppQuotaUsageEstimateInMb\n\r" + e.Message, "BMS365", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }

            return 0;

        }

        /// <summary>
        /// Returns 0 for a missing folder; otherwise returns total bytes divided twice by 1024 with
        /// truncation, so 3,670,016 bytes gives 3.
        /// </summary>
        private long GetClickOnceApps20FolderSizeInMb(string appFolderPath)
        {
            if (!Directory.Exists(appFolderPath))
            {
                return 0;
            }

            var oLongMb = GetFolderSize(appFolderPath) / 1024 / 1024;


            return oLongMb;
        }

        /// <summary>
        /// Sums file lengths in this folder and then recurses into each subfolder, so the total
        /// covers the whole tree. There is no catch here, so an access or I/O error propagates to
        /// the caller.
        /// </summary>
        private long GetFolderSize(string folder)
        {

            var filePaths = Directory.GetFiles(folder);
            var size = filePaths.Select(file => new FileInfo(file)).Select(info => info.Length).Sum();

            var folders = Directory.GetDirectories(folder);

            size += folders.Sum(GetFolderSize);

            return size;
        }

        /// <summary>
        /// Sets CreationTime, then LastAccessTime, then Size from every file under the path, in
        /// whole MB with truncation. If a step throws, fields set before it keep their values and
        /// later ones are left unset.
        /// </summary>
        private void AddFolderDetails(BmsAppDeploymentDetail o)
        {
            try
            {
                var oPath = o.SettingValue;
                o.CreationTime = new DirectoryInfo(oPath).CreationTime;
                o.LastAccessTime = new DirectoryInfo(oPath).LastAccessTime;
                o.Size = new DirectoryInfo(oPath).EnumerateFiles("*", SearchOption.AllDirectories).Sum(file => file.Length) / 1024 /
                         1024;
            }
            catch (Exception)
            {
                //When path is invalid or permissions are not set.
                return;
            }
        }

        /// <summary>
        /// Clearing first keeps GetDeploymentDetails from appending a second copy of every row.
        /// </summary>
        private void BtnRefresh_Click(object sender, EventArgs e)
        {
            _myBmsAppDeploymentDetails.Clear();
            GetDeploymentDetails();
        }

        /// <summary>
        /// Close is called before FControls is created and shown as a modal dialog. ShowDialog does
        /// not return until that dialog closes.
        /// </summary>
        private void btnFormsAndControls_Click(object sender, EventArgs e)
        {
            Close();
            var f = new FControls();
            f.ShowDialog();
        }
    }
}
