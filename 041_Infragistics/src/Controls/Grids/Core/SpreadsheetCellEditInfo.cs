/*
 * Keeps a cell's value info, its format data and its visited-hyperlink flag together as read-only
 * fields, all set once in the constructor.
 */
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
    internal class SpreadsheetCellEditInfo
    {
        internal readonly SpreadsheetCellValueInfo ValueInfo;
        internal readonly WorksheetCellFormatData Format;
        internal readonly bool IsVisitedHyperlink;

        internal SpreadsheetCellEditInfo( SpreadsheetCellValueInfo valueInfo, WorksheetCellFormatData format, bool isVisitedHyperlink )
        {
            this.ValueInfo = valueInfo;
            this.Format = format;
            this.IsVisitedHyperlink = isVisitedHyperlink;
        }
    }
}
