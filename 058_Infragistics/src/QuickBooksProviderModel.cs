/*
 * Gives static helpers for QuickBooks data. They build the metadata tree, which has a root
 * container for a data source and one leaf per entity, and they store the entity name and realm ID
 * under fixed property keys. MetadataItem also creates the underlying DataSourceItem and tags both
 * it and the metadata item with the entity. Entity later reads the name back from the data source
 * item.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics {

  public class QuickBooksProviderModel {

    private static readonly string ENTITY = "entity";
    private static readonly string REALM_ID = "realm-id";

    public static readonly string REPORT_DATE_FIELD = "_date";

    public static readonly string QuickBooksReportingEntityGeneralLedger = "GeneralLedger";
    public static readonly string QuickBooksReportingEntityProfitAndLoss = "ProfitAndLoss";
    public static readonly string QuickBooksReportingEntityBalanceSheet = "BalanceSheet";
    public static readonly string QuickBooksReportingEntityCashFlow = "CashFlow";
    public static readonly string QuickBooksReportingEntityTrialBalance = "TrialBalance";
    public static readonly string QuickBooksReportingEntityAccountListDetail = "AccountListDetail";
    public static readonly string QuickBooksReportingEntityInventoryValuationSummary = "InventoryValuationSummary";
    public static readonly string QuickBooksReportingEntityTransactionList = "TransactionList";

    /// <summary>
    /// Reads from a data source item, while SetEntity writes to a metadata item, so MetadataItem
    /// sets both.
    /// </summary>
    public static string Entity(BaseDataSourceItem item)
    {
      return (string)item.Properties.GetObjectValue(ENTITY);
    }

    public static void SetEntity(MetadataItem mi, string entityName)
    {
      mi.Properties.SetObjectValue(ENTITY, entityName);
    }

    public static MetadataItem MetadataItemRoot(BaseDataSource ds)
    {
      // This is a container with no data and no item of its own. It reuses the data source's Id
      // and Description as its own Id and name.
      return new MetadataItem() {
        DataSource = ds,
        DataSourceItem = null,
        HasData = false,
        HasResource = false,
        IsContainer = true,
        Id = ds.Id,
        DisplayName = ds.Description,
        GroupId = "GROUP-CUSTOMER-RELATIONSHIP-MANAGERS",
        IconId = "METADATA-ITEM-TYPE-DATASOURCE",
        ItemType = "METADATA-ITEM-TYPE-DATASOURCE",
      };
    }

    public static MetadataItem MetadataItem(
      BaseDataSource ds,
      string entityName
    ) {
      var dsItem = new DataSourceItem();
      // The entity name is used as Id, Title and DisplayName, so "ProfitAndLoss" gives all three
      // that value. DataSourceId links the item back to its data source.
      dsItem.Id = entityName;
      dsItem.HasAsset = false;
      dsItem.HasTabularData = true;
      dsItem.Title = entityName;
      dsItem.DataSourceId = ds.Id;

      SetEntityWithItem(dsItem, entityName);

      MetadataItem mi = new MetadataItem() {
        Id = dsItem.Id,
        DataSource = ds,
        DisplayName = dsItem.Title,
        HasData = true,
        DataSourceItem = dsItem,
      };
      // The metadata item is tagged too, so its own Properties carry the entity as well as those
      // of its item.
      SetEntity(mi, entityName);
      return mi;
    }

    public static void SetEntityWithItem(BaseDataSourceItem dsItem, string entityName)
    {
      dsItem.Properties.SetObjectValue(ENTITY, entityName);
    }

    public static string AccountId(BaseDataSource datasource) {
      return (string)datasource.Properties.GetObjectValue(EngineConstants.AccountIdPropertyName);
    }

    public static string RealmId(BaseDataSource dataSource) {
      // The realm ID is stored on the data source, not on the entity items.
      return (string)dataSource.Properties.GetObjectValue(REALM_ID);
    }

    public static void SetRealmId(BaseDataSource dataSource, string realmId) {
      dataSource.Properties.SetObjectValue(REALM_ID, realmId);
    }
  }
}
