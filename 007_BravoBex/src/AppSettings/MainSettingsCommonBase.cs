using System.ComponentModel;
using BMScommon.Annotations;

namespace BravoBex.AppSettings
{
    /// <summary>
    /// Property-grid settings that every app shares; each app's MainSettings adds its own.
    /// </summary>
    public class MainSettingsCommonBase
    {
        [Category("SQL Server")]
        [Description("The complete name (including the instance name, if applicable) of the SQL Server.")]
        [DisplayName("SQL Server Name: ")]
        [PropertySortOrder(1)]
        public string SqlServerName { get; set; }

        [Category("SQL Server")]
        [Description("Names of the SQL databases, separated by commas.")]
        [DisplayName("SQL Database Names: ")]
        [PropertySortOrder(2)]
        public string SqlDatabaseNamesArray { get; set; }

        [Category("Misc")]
        [Description("Location of the encrypted settings file.")]
        [DisplayName("Config file complete path: ")]
        [ReadOnly(true)]
        [PropertySortOrder(900)]
        public string ConfigEncryptedFilePath { get; set; }

        [Category("Misc")]
        [Description("Address from which updates of the custom add-ons are downloaded.")]
        [DisplayName("Custom add-ons update URL: ")]
        [PropertySortOrder(910)]
        public string CustomAddOnsUpdateUrl { get; set; }

        /// <summary>
        /// Text, stamped by the apps when they save the settings.
        /// </summary>
        [Category("Misc")]
        [DisplayName("Last updated: ")]
        [ReadOnly(true)]
        [PropertySortOrder(920)]
        public string LastUpdated { get; set; }
    }
}
