/*
 * Carries the connection, folder and display settings read by the data-source provider and
 * dashboard utilities; only Theme has a default, an empty string.
 */
namespace QuaveTra.Utilities {
    public class TorsatraRevealConfigParameters {
        // SQL Server name and database to connect to
        public string SqlServerNameVisual { get; set; }
        public string DatabaseNameVisual { get; set; }
        public string SysadmPwdVisual { get; set; }
        public string DashboardsFolderCompletePath { get; set; }
        public string DashboardsBackupFolderCompletePath { get; set; }
        /// <summary>
        /// Used as a file path: it is checked with File.Exists and loaded as an encrypted XML
        /// permission table.
        /// </summary>
        public string DashboardsPermissionsFolderCompletePath { get; set; }
        public bool EnableEditingDashboard { get; set; }
        public string Theme { get; set; } = "";
    }
}
