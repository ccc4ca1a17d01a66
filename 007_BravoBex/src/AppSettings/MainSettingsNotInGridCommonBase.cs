using System;

namespace BravoBex.AppSettings
{
    /// <summary>
    /// Settings that every app keeps out of its property grid: folders, passwords and licence data.
    /// </summary>
    [Serializable]
    public class MainSettingsNotInGridCommonBase
    {
        public string MainApplicationFolder { get; set; }

        public string SysadmPassword { get; set; }

        public string SubscriptionId { get; set; }

        public string TrialKey { get; set; }

        public DateTime LastLicenseValidatedDate { get; set; }

        public string LastLicenseValidatedKey { get; set; }

        public bool StartAppWithSSO { get; set; }

        public string NetworkLoginForSSO { get; set; }

        public string ConfigNotEncryptedFilePath { get; set; }

        public string PIR { get; set; }

        public string CompanyName { get; set; }
    }
}
