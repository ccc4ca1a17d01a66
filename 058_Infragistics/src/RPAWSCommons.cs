/*
 * Holds a fixed table of region codes and their display labels, built once in the static
 * constructor, along with an alphabetically sorted list of the codes. Region pickers call
 * GetRegionNames to get the order of their entries and GetRegionDisplayName to label each one, so
 * both lookups read the same table and stay consistent. Nothing changes the table after
 * construction.
 */
namespace Infragistics
{
    public class RPAWSCommons
    {
        /// <summary>
        /// Maps each region code to its label, and every label ends with its own code. For example,
        /// "eu-west-1" maps to "Europe (Ireland) eu-west-1", so the code stays visible in the
        /// picker.
        /// </summary>
        private static readonly CPDictionary regions;
        private static readonly CPList regionNames;

        static RPAWSCommons()
        {
            regions = new CPDictionary();
            regions["us-east-2"] = "US East (Ohio) us-east-2";
            regions["us-east-1"] = "US East (N. Virginia) us-east-1";
            regions["us-west-1"] = "US West (N. California) us-west-1";
            regions["us-west-2"] = "US West (Oregon) us-west-2";
            regions["af-south-1"] = "Africa (Cape Town) af-south-1";
            regions["ap-east-1"] = "Asia Pacific (Hong Kong) ap-east-1";
            regions["ap-south-1"] = "Asia Pacific (Mumbai) ap-south-1";
            regions["ap-northeast-3"] = "Asia Pacific (Osaka-Local) ap-northeast-3";
            regions["ap-northeast-2"] = "Asia Pacific (Seoul) ap-northeast-2";
            regions["ap-southeast-1"] = "Asia Pacific (Singapore) ap-southeast-1";
            regions["ap-southeast-2"] = "Asia Pacific (Sydney) ap-southeast-2";
            regions["ap-northeast-1"] = "Asia Pacific (Tokyo) ap-northeast-1";
            regions["ca-central-1"] = "Canada (Central) ca-central-1";
            regions["cn-north-1"] = "China (Beijing) cn-north-1";
            regions["cn-northwest-1"] = "China (Ningxia) cn-northwest-1";
            regions["eu-central-1"] = "Europe (Frankfurt) eu-central-1";
            regions["eu-west-1"] = "Europe (Ireland) eu-west-1";
            regions["eu-west-2"] = "Europe (London) eu-west-2";
            regions["eu-south-1"] = "Europe (Milan) eu-south-1";
            regions["eu-west-3"] = "Europe (Paris) eu-west-3";
            regions["eu-north-1"] = "Europe (Stockholm) eu-north-1";
            regions["me-south-1"] = "Middle East (Bahrain) me-south-1";
            regions["sa-east-1"] = "South America (São Paulo) sa-east-1";
            // The code list is built from the dictionary keys after all 23 entries are added, so
            // adding a region needs only one new line above.
            regionNames = NativeSortUtility.SortListAlpha(new CPPropertySortConverter(null), NativeDictionaryUtility.GetKeys(regions), false);
        }

        /// <summary>
        /// Callers get the list through ArrayUtility.CopyCPList rather than the static field
        /// itself.
        /// </summary>
        public static CPList GetRegionNames()
        {
            return ArrayUtility.CopyCPList(regionNames);
        }

        public static string GetRegionDisplayName(string systemName)
        {
            return (string)regions.Get(systemName);
        }
    }
}
