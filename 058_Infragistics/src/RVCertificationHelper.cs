/*
 * Holds the string ids of the gold, silver, bronze and none certification levels, and reports the
 * none id as the default certification.
 */
namespace Infragistics
{
    public class RVCertificationHelper
    {
        public static readonly string CERTIFICATION_ID_GOLD = "ba_gold";
        public static readonly string CERTIFICATION_ID_SILVER = "ca_silver";
        public static readonly string CERTIFICATION_ID_BRONZE = "da_bronze";
        public static readonly string CERTIFICATION_ID_NONE = "ea_none";

        public static string GetDefaultCertification()
        {
            return CERTIFICATION_ID_NONE;
        }
    }
}
