/*
 * Extends the filter editor to handle the add-account case: it finds the data source behind the
 * snapshot's global filter, closes the editor, and passes that source and the error to a callback
 * the caller sets.
 */
namespace Infragistics
{
    public class GlobalFilterEditorViewController : FilterEditorViewController
    {
        /// <summary>
        /// Called with the data source and the error. When it is null, AddAccount only closes the
        /// editor.
        /// </summary>
        public DoubleObjectBlock addAccountBlock;

        public GlobalFilterEditorViewController(string contextId, FilterInfoSnapshot info, WidgetViewDelegate dbDelegate, DoubleObjectBlock loadDataBlock, DoubleObjectBlock applyBlock) : base(contextId, info, dbDelegate, loadDataBlock, applyBlock)
        {
        }

        Infragistics.ReportPlus.DashboardModel.BaseDataSource GetDataSource()
        {
            var initGlobalFilter = (Infragistics.ReportPlus.DashboardModel.GlobalFilter)Snapshot.GetFilter();

            Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dataSourceItem;
            // Tabular filters reach their source item through the DataSpec, and XMLA filters hold
            // it directly. Any other filter kind, or a null filter, yields no data source.
            if (initGlobalFilter is Infragistics.ReportPlus.DashboardModel.TabularGlobalFilter)
                dataSourceItem = ((Infragistics.ReportPlus.DashboardModel.DataSpec)((Infragistics.ReportPlus.DashboardModel.TabularGlobalFilter)initGlobalFilter).DataSpec).DataSourceItem;
            else if (initGlobalFilter is Infragistics.ReportPlus.DashboardModel.XmlaGlobalFilter)
                dataSourceItem = ((Infragistics.ReportPlus.DashboardModel.XmlaGlobalFilter)initGlobalFilter).DataSourceItem;
            else
                return null;
            // A linked resource item's id takes precedence over the item's own data source id.
            string dataSourceId = dataSourceItem.ResourceItem != null ? dataSourceItem.ResourceItem.DataSourceId : dataSourceItem.DataSourceId;
            return DashboardDocumentUtils.GetDataSource(Snapshot.dashboard.DataSources, dataSourceId);
        }

        protected override void AddAccount(Infragistics.ReportPlus.DataLayer.ReportPlusError error)
        {
            // Resolved before Close. Close runs even when no source is found.
            Infragistics.ReportPlus.DashboardModel.BaseDataSource db = GetDataSource();
            Close();
            if (db != null && addAccountBlock != null)
                addAccountBlock(db, error);
        }
    }
}
