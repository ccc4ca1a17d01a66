/*
 * Shared string constants that tag Analysis Services catalog and cube items, name the catalog
 * group and name the EffectiveUserName key.
 */
namespace Infragistics
{
    public class SsasProviderModel
    {
        public static readonly string CatalogItemType = "TYPE-CATALOG";
        public static readonly string CubeItemType = "TYPE-CUBE";
        public static readonly string CatalogGroupId = "GROUP-CATALOG";
        public static readonly string EffectiveUserName = "EffectiveUserName";
    }
}
