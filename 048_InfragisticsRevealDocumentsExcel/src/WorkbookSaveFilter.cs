/*
 * Defines the hooks a workbook save uses to pick the sheets, rows and merged regions it writes. A
 * single shared default passes the workbook's own collections through unchanged.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel
{
    internal abstract class WorkbookSaveFilter
    {
        protected WorkbookSaveFilter()
        {
        }

        public abstract int GetAllocatedRowCount(Worksheet worksheet);
        public abstract int GetMaxRowCount(Worksheet worksheet);
        public abstract IEnumerable<WorksheetRow> GetRows(Worksheet worksheet, bool forceRowAllocation);
        public abstract IList<Sheet> GetSheets(Workbook workbook);
        /// <summary>
        /// Virtual rather than abstract, so a derived filter that keeps every merged region need
        /// not override it.
        /// </summary>
        public virtual IEnumerable<WorksheetMergedCellsRegion> GetMergedCells(Worksheet worksheet)
        {
            return worksheet.MergedCellsRegions;
        }
    }

    internal class DefaultWorkbookSaveFilter : WorkbookSaveFilter
    {
        /// <summary>
        /// The private constructor allows no other instances, and WorkbookSaveOptions.GetFilter
        /// falls back to this one when no filter is set.
        /// </summary>
        internal static readonly WorkbookSaveFilter Instance = new DefaultWorkbookSaveFilter();

        private DefaultWorkbookSaveFilter()
        {
        }

        public override int GetAllocatedRowCount(Worksheet worksheet)
        {
            return worksheet.Rows.Count;
        }
        public override int GetMaxRowCount(Worksheet worksheet)
        {
            return worksheet.Rows.MaxCount;
        }

        public override IEnumerable<WorksheetRow> GetRows(Worksheet worksheet, bool forceRowAllocation)
        {
            // Only the forced path uses GetAllItemsEnumerator; otherwise the rows collection is
            // enumerated as is.
            if (forceRowAllocation)
            {
                return worksheet.Rows.GetAllItemsEnumerator();
            }
            else
            {
                return worksheet.Rows;
            }
        }

        public override IList<Sheet> GetSheets(Workbook workbook)
        {
            return workbook.Sheets;
        }
    }
}
