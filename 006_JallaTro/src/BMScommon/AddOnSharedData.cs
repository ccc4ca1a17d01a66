using System.IO;

namespace BMScommon
{
    /// <summary>
    /// What a main program hands on to the add-ons it opens (AddOnsManager sets it on any add-on
    /// form that declares an oAddOnSharedData property).
    /// </summary>
    public class AddOnSharedData
    {
        public string SqlServerName { get; set; }
        public string[] SqlDatabasesArray { get; set; }
        public string SysadmPassword { get; set; }
        public string CstringSysadm_DW { get; set; }
        public string CurrentUser { get; set; }
        public string MainAppFolder { get; set; }
        public string LogFileFolderPath { get; set; }
        public string ConfigFilesFolderPath { get; set; }
        public string StringToBeUsedForAddOnValidation { get; set; }
        public Stream ThemeStream { get; set; }
        public object ParentTelemetry { get; set; }
        public string CompanyName { get; set; }
    }
}
