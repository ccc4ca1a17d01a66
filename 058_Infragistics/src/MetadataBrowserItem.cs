namespace Infragistics
{
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;

    /// <summary>
    /// Used to notify the receiver of a new data source and item selected
    /// </summary>
    public class MetadataBrowserItem
    {
        /// <summary>
        /// The new data source selected
        /// </summary>
        public BaseDataSource DataSource { get; set; }

        /// <summary>
        /// The new data source item selected if any
        /// </summary>
        public DataSourceItemMetadata DataSourceItemMetadata { get; set; }

        /// <summary>
        /// Catalog cell data for the selection. It is not set by the account screen in this
        /// program.
        /// </summary>
        public ICatalogDatasourceCellData CatalogCellData { get; set; }
    }
}
