using System;
using System.ComponentModel;
using BMScommon.Annotations;

namespace VelviDex.Settings
{
    /// <summary>
    /// Main settings of the app, shown in the property grid. Names holding "SQL" or "Oracle" are
    /// shown only for that platform.
    /// </summary>
    [Serializable]
    public class MainSettings : BravoBex.AppSettings.MainSettingsCommonBase
    {
        [Category("Database")]
        [DisplayName("Database platform: ")]
        [PropertySortOrder(0)]
        public DatabasePlatform DatabasePlatfrormType { get; set; }

        [Category("SQL Server")]
        [DisplayName("SQL Database Name: ")]
        [PropertySortOrder(3)]
        public string SqlDatabaseName { get; set; }

        [Category("Oracle")]
        [DisplayName("Oracle Server Name or IP: ")]
        [PropertySortOrder(10)]
        public string OracleServerNameOrIp { get; set; }

        [Category("Oracle")]
        [DisplayName("Oracle Port: ")]
        [PropertySortOrder(11)]
        public string OraclePort { get; set; }

        [Category("Oracle")]
        [DisplayName("Oracle Database (Service) Name: ")]
        [PropertySortOrder(12)]
        public string OracleDatabaseName { get; set; }

        [Category("General Settings")]
        [Description("If enabled, e-mails are sent through SMTP instead of Outlook.")]
        [DisplayName("Use SMTP instead of Outlook: ")]
        [PropertySortOrder(100)]
        public bool UseSmtpInsteadOfOutlook { get; set; }

        [Category("General Settings")]
        [Description("Seconds to wait between two printed documents.")]
        [DisplayName("Print delay between documents (s): ")]
        [PropertySortOrder(110)]
        public int PrintDelayBetweenDocs { get; set; }

        [Category("General Settings")]
        [Description("Milliseconds to wait between two e-mails (at most 5000).")]
        [DisplayName("E-mail delay between documents (ms): ")]
        [PropertySortOrder(120)]
        public int EmailDelayBetweenDocs { get; set; }

        [Category("General Settings")]
        [DisplayName("Enable logging: ")]
        [PropertySortOrder(130)]
        public bool EnableLogging { get; set; }

        [Category("General Settings")]
        [DisplayName("Enable permissions control: ")]
        [PropertySortOrder(140)]
        public bool EnablePermissionsCtrol { get; set; }

        [Category("General Settings")]
        [DisplayName("Enable viewable sites: ")]
        [PropertySortOrder(150)]
        public bool EnableViewableSites { get; set; }

        [Category("General Settings")]
        [DisplayName("Use currency symbol in monetary fields: ")]
        [PropertySortOrder(160)]
        public bool UseCurrencySymbolInMonetaryFields { get; set; }

        [Category("Visual Integration")]
        [DisplayName("Enable Visual integration: ")]
        [PropertySortOrder(200)]
        public bool EnableVisualIntegration { get; set; }

        [Category("Visual Integration")]
        [DisplayName("Visual integration folder: ")]
        [PropertySortOrder(210)]
        public string VisualIntegrationFolder { get; set; }

        [Category("Visual Integration")]
        [DisplayName("File watcher processing delay (ms): ")]
        [PropertySortOrder(220)]
        public int FileSystemWatcherProcessingDelayInMs { get; set; }

        [Category("Misc")]
        [DisplayName("Special function code: ")]
        [PropertySortOrder(1000)]
        public string SpecialFunction { get; set; }
    }
}
