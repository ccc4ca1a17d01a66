/*
 * Declares the QuickBooks Desktop provider, whose data sources point at a company file path.
 * SetFile records the path, a short description and anonymous authentication, then sets the data
 * source ID. File and the selector subtitle read the path back.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {

  public class QuickBooksDesktopProviderModel : BaseProviderModel {

    public static readonly string QuickBooksAllReportsGroupId = "GROUP-ALL-REPORTS";

    private static readonly string ENTITY_PROPERTY = "entity";

    public QuickBooksDesktopProviderModel() : base(ProviderKeys.QuickBooksDesktopProviderKey) {}

    public static string Entity(Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dataSourceItem)
    {
      return (string)dataSourceItem.Properties.GetObjectValue(ENTITY_PROPERTY);
    }

    public override string DataSourceSelectorSubtitle(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource)
    {
      return (string)datasource.Properties.GetObjectValue("file");
    }

    public static void SetFile(Infragistics.ReportPlus.DashboardModel.BaseDataSource datasource, string o)
    {
      // The text after the last backslash becomes the Description, so "C:\Books\shop.qbw" gives
      // "shop.qbw". A path without backslashes is used whole, and a null path throws.
      string[] parts = o.Split(new[] { "\\" }, System.StringSplitOptions.None);
      datasource.Description = parts[parts.Length - 1];
      datasource.Properties.SetObjectValue("file", o);
      datasource.Properties.SetBoolValue(EngineConstants.UseAnonymousAuthentication, true);
      // The ID is assigned last, so the helper gets the data source with its description and
      // properties already set.
      datasource.Id = DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(datasource);
    }

    public static string File(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource)
    {
        return (string)dataSource.Properties.GetObjectValue("file");
    }

    public static bool IsReport(string entity) {
      // True for any entity name ending in "Report"; the match is case-sensitive.
      return entity.EndsWith("Report");
    }
  }
}
