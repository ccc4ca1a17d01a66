#region using

using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk.Data.Excel;

#endregion

namespace Reveal.Sdk.Data.Excel
{
    /// <summary>
    ///     This class is a RevealSdk Model that represents a Google Sheet data source item.
    /// </summary>
    public class RVGoogleSheetDataSourceItem : RVExcelDataSourceItem
    {
        public RVGoogleSheetDataSourceItem(IRVResourceItem resourceItem)
            : base(resourceItem)
        {
            // Runs after the base constructor, so this Google Sheets source replaces any
            // DataSource the base assigned.
            DataSource = new RVGoogleSheetDataSource();
        }

        /// <summary>
        /// Attaches no Google Sheets source; DataSource stays as the base constructor leaves it.
        /// </summary>
        public RVGoogleSheetDataSourceItem(IRVResourceItem resourceItem,
            BaseDataSourceItem modelDataSourceItem)
            : base(resourceItem, modelDataSourceItem)
        {
        }
    }
}
