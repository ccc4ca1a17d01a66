/*
 * Gives static helpers for credential accounts. They hide accounts whose name carries a fixed
 * prefix and pick the localized storage message depending on whether the data source uses the
 * server engine. They read the anonymous-authentication setting and turn a taken account name into
 * a free one. ValidateName calls IsNameTaken and then itself, each time with a new candidate,
 * until a name is free.
 */
using System;
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Helper class for models concerning credentials for data sources/social accounts/cloud-providers
    /// </summary>
    public class RVCredentialsHelper
    {

        /// <summary>
        /// A prefix on account names; ShouldSkipAccount tests for it.
        /// </summary>
        private static readonly string DeprecatedMarketoAccountPrefix = "_mkt_acct_";

        /// <summary>
        /// Does the account or deprecated managed data source conflict with a newer managed data source
        /// </summary>
        public static bool ShouldSkipAccount(AccountMetadata account)
        {
            // Only the start of the name is compared, so the prefix may be followed by anything.
            return NativeStringUtility.StartsWith(account.Name, DeprecatedMarketoAccountPrefix);
        }

        /// <summary>
        /// Chooses the server message only when the model, its context's data source and the
        /// server-engine check all hold; a null model or data source gives the on-device message.
        /// </summary>
        public static string GetCredentialsStorageMessage(SelectCredentialsForDatasource _credentialsModel)
        {
            //Check if the _credentialsModel has a Datasource that uses the RV Server
            return NativeEMLocalizeUtil.Localize(_credentialsModel != null && _credentialsModel.Context.DataSource != null && RPDatasourceHelper.DataSourceShouldUseServerEngine(_credentialsModel.Context.DataSource) ?
                EMLocalizationKeys.CredentialsOnServerMessage :
                EMLocalizationKeys.CredentialsOnDeviceMessage);
        }

        /// <summary>
        /// Both checks are needed: a missing key gives false, and a key set to false also gives
        /// false.
        /// </summary>
        public static bool HasAnonymousAuthentication(BaseDataSource ds)
        {
            //Only use anonymous authentication if we have an explicit config setting
            return ds.Properties.ContainsKey(Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.UseAnonymousAuthentication)
                   && ds.Properties.GetBoolValue(Infragistics.ReportPlus.DataLayer.Engine.Util.EngineConstants.UseAnonymousAuthentication);
        }


        /// <summary>
        /// Example: "Sales" taken gives "Sales_1". If "Sales_1" is also taken, the text after the
        /// last underscore, "1", is parsed and incremented, giving "Sales_2". A name ending in "_"
        /// has an empty suffix and gets "_1" appended. The same happens when the parsed number is
        /// negative.
        /// </summary>
        public static string ValidateName(string name, CPList accounts)
        {
            if (IsNameTaken(name, accounts))
            {
                int pos = NativeStringUtility.LastIndexOf(name, "_");
                if (pos >= 0) {
                    pos++;
                    string crNumber = NativeStringUtility.Substring(name, pos, name.Length - pos);
                    // The prefix up to and including the underscore is kept and the incremented
                    // number is appended to it.
                    if (crNumber.Length > 0) {
                        int number = (int)NativeStringUtility.ParseNumber(crNumber);
                        if (number >= 0) {
                            number++;
                            return ValidateName(NativeStringUtility.Substring(name, 0, pos) + number, accounts);
                        }
                    }
                }
                return ValidateName(name + "_1", accounts);
            }
            return name;
        }

        private static bool IsNameTaken(string name, CPList accounts)
        {
            // The comparison is exact and case-sensitive. Placeholder EmptyAccountMetadata entries
            // are ignored, and every other entry must cast to AccountMetadata.
            for(int i=0; i<accounts.Count; i++)
            {
                if (!(accounts[i] is EmptyAccountMetadata) && ((AccountMetadata)accounts[i]).Name.Equals(name))
                {
                    return true;
                }
            }
            return false;
        }
    }
}
