/*
 * Bundles a request context, a data source and an item for a statistics request. Each instance is
 * built with skip-cache settings and a widget id freshly generated by NewUuid, so it is not tied
 * to any widget in a model.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer
{
    public class DataStatsRequest
    {
        public RequestContext Context { get; private set; }
        public BaseDataSource DataSource { get; private set; }
        public BaseDataSourceItem DataSourceItem { get; private set; }
        public RequestCacheSettings CacheSettings { get; private set; }
        public string WidgetId { get; private set; }

        public DataStatsRequest(RequestContext ctx, BaseDataSource ds, BaseDataSourceItem dsItem)
        {
            Context = ctx;
            DataSource = ds;
            DataSourceItem = dsItem;
            CacheSettings = RequestCacheSettings.CreateSkipCacheSettings();
            WidgetId = NativeDataLayerUtility.NewUuid();
        }
    }
}
