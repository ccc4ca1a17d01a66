/*
 * Holds the fixed identifiers of the data provider groups, their preferred display order and the
 * localization key for each group's title. The keys sit in a static dictionary built once from the
 * identifiers, and lookups by identifier go through GetLocalizationKey.
 */
namespace Infragistics
{
    public class RVProviderGroupHelper
    {
        public static readonly string PROVIDER_GROUP_ID_EXISTING          = "am_existing";
        public static readonly string PROVIDER_GROUP_ID_DOCUMENTS         = "ba_documents";
        public static readonly string PROVIDER_GROUP_ID_DATABASES         = "ca_databases";
        public static readonly string PROVIDER_GROUP_ID_MARKETING_SALES_CRMS = "da_crms";
        public static readonly string PROVIDER_GROUP_ID_BIGDATA           = "ea_bigdata";
        public static readonly string PROVIDER_GROUP_ID_FROMWEB           = "fa_web";
        public static readonly string PROVIDER_GROUP_ID_SOCIALMEDIA       = "ga_social";
        public static readonly string PROVIDER_GROUP_ID_SAMPLES           = "za_samples";

        /// <summary>
        /// This initializer runs after the identifier fields above because static fields initialize
        /// in textual order. If it were moved above them, LoadGroupLocalizationKeys would read the
        /// identifiers before they are set.
        /// </summary>
        private static CPDictionary _groupLocalizationKeys = LoadGroupLocalizationKeys();

        public static string GetLocalizationKey(string groupId)
        {
            // An identifier with no entry yields null rather than an exception; each of the eight
            // identifiers declared above has an entry.
            if (!_groupLocalizationKeys.ContainsKey(groupId))
                return null;
            return (string) _groupLocalizationKeys[groupId];
        }

        public static CPList GetPreferredDisplayOrderForGroups()
        {
            // A fresh list is built on every call, so a caller that reorders or trims it does not
            // change what the next caller gets. The insertion order is the display order, with
            // existing data first and samples last.
            CPList menuGroupStrings = new CPList();
            menuGroupStrings.Add(PROVIDER_GROUP_ID_EXISTING);
            menuGroupStrings.Add(PROVIDER_GROUP_ID_DOCUMENTS);
            menuGroupStrings.Add(PROVIDER_GROUP_ID_DATABASES);
            menuGroupStrings.Add(PROVIDER_GROUP_ID_MARKETING_SALES_CRMS);
            menuGroupStrings.Add(PROVIDER_GROUP_ID_BIGDATA);
            menuGroupStrings.Add(PROVIDER_GROUP_ID_FROMWEB);
            menuGroupStrings.Add(PROVIDER_GROUP_ID_SOCIALMEDIA);
            menuGroupStrings.Add(PROVIDER_GROUP_ID_SAMPLES);
            return menuGroupStrings;
        }

        private static CPDictionary LoadGroupLocalizationKeys()
        {
            CPDictionary groupLocalizationDict = new CPDictionary();
            groupLocalizationDict[PROVIDER_GROUP_ID_DOCUMENTS]          = EMLocalizationKeys.Files;
            groupLocalizationDict[PROVIDER_GROUP_ID_DATABASES]          = EMLocalizationKeys.Databases;
            groupLocalizationDict[PROVIDER_GROUP_ID_MARKETING_SALES_CRMS]  = EMLocalizationKeys.MarketingSalesCrm;
            groupLocalizationDict[PROVIDER_GROUP_ID_BIGDATA]            = EMLocalizationKeys.BigDataStorages;
            groupLocalizationDict[PROVIDER_GROUP_ID_FROMWEB]            = EMLocalizationKeys.FromWeb;
            groupLocalizationDict[PROVIDER_GROUP_ID_SOCIALMEDIA]        = EMLocalizationKeys.SocialMedia;
            groupLocalizationDict[PROVIDER_GROUP_ID_SAMPLES]            = EMLocalizationKeys.Samples;
            groupLocalizationDict[PROVIDER_GROUP_ID_EXISTING]           = EMLocalizationKeys.DataInDashboard;
            return groupLocalizationDict;
        }
    }
}
