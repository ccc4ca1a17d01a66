/*
 * Holds a list of SSOMapping entries and loads and saves it as encrypted XML through
 * SharedXmlSerializerUtility at the path in TorsatraSharedData. It can also check the list for
 * repeated network logins. Save writes the file first and then a time-stamped backup copy of it.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace BMScommon.SingleSignOn
{
    /// <summary>
    /// Holds the user-to-network-login mappings kept in the encrypted file at
    /// TorsatraSharedData.SingleSignOnFilePath.
    /// </summary>
    [Serializable]
    public class SSO
    {
        public SSO()
        {
            SSOMappings = new List<SSOMapping>();
        }

        public List<SSOMapping> SSOMappings { get; set; }

        /// <summary>
        /// Returns a new SSO instead of filling this one. A missing file gives an empty list rather
        /// than an error, while any read or decrypt failure becomes an ApplicationException.
        /// </summary>
        public SSO Load()
        {
            try
            {
                var tempSSO = new SSO();
                if (File.Exists(TorsatraSharedData.SingleSignOnFilePath))
                {
                    tempSSO.SSOMappings = SharedXmlSerializerUtility.LoadFromEncryptedXml<List<SSOMapping>>(TorsatraSharedData.SingleSignOnFilePath);
                }
                return tempSSO;
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Failed loading Single Sign On XML File configured settings. Reason: " + ex.Message);
            }
        }

        public bool Save()
        {
            try
            {
                var returnVal = SharedXmlSerializerUtility.SaveToEncryptedFile(TorsatraSharedData.SingleSignOnFilePath, SSOMappings);
                // Runs after the save so it copies the freshly written file; if the backup fails,
                // the new file stays but the call throws.
                SharedXmlSerializerUtility.CreateBackupFileWTimeStamp(TorsatraSharedData.SingleSignOnFilePath, TorsatraSharedData.SSOFilesBackupFolder);
                return returnVal;
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error Happened in SSO.cs.Save - Saving the SSO config file failed: " + ex.Message);
            }
        }

        public bool HasDuplicatedNetworkLogins()
        {
            // The whole list is scanned with the default string comparer, which is ordinal and
            // case-sensitive, so "ab" and "AB" differ, and two null logins count as a duplicate.
            var tempList = new HashSet<string>();
            var retVal = false;
            foreach (var sso in SSOMappings)
            {
                if (tempList.Contains(sso.NetworkLogin))
                {
                    retVal = true;
                }
                else
                {
                    tempList.Add(sso.NetworkLogin);
                }
            }

            return retVal;
        }
    }
}
