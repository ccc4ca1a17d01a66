/*
 * Abstract base for items of an RVSqlPDSDataSource that passes construction to
 * RVSqlBasedDataSourceItem and adds a settable flag for processing data on the server.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Reveal.Sdk.Data
{
    public abstract class RVSqlPDSDataSourceItem : RVSqlBasedDataSourceItem, IProcessDataOnServerDataSourceItem
    {
        public RVSqlPDSDataSourceItem(RVSqlPDSDataSource dataSource)
            : base(dataSource)
        {
        }

        public RVSqlPDSDataSourceItem(RVSqlPDSDataSource dataSource, BaseDataSourceItem modelDataSourceItem)
            : base(dataSource, modelDataSourceItem)
        {
        }

        /// <summary>
        /// Neither constructor sets this, so it starts false until a caller assigns it.
        /// </summary>
        public bool ProcessDataOnServer { get; set; }
    }
}
