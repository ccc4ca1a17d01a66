/*
 * Moves a worksheet's default column width between the worksheet model and a 16-bit record field,
 * measured in characters with padding excluded. Load and Save both take the worksheet from the
 * context stack and do nothing when none is there.
 */
using System;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class DEFCOLWIDTHRecord : Biff8RecordBase
    {
        #region Base Overrides

        public override BIFF8RecordType Type { get { return BIFF8RecordType.DEFCOLWIDTH; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            Worksheet currentWorksheet = loadManager.ContextStack.Get<Worksheet>();

            if (currentWorksheet == null)
                return;

            int width = loadManager.CurrentRecordStream.ReadUInt16();
            // The loaded width is applied to columns that were explicitly made visible, but
            // columns that were explicitly hidden are left alone.
            bool changeExplicitlyVisibleColumns = true;
            bool changeExplicitlyHiddenColumns = false;
            currentWorksheet.SetDefaultColumnWidth(width, WorksheetColumnWidthUnit.CharacterPaddingExcluded,
                changeExplicitlyVisibleColumns, changeExplicitlyHiddenColumns);
            currentWorksheet.hasExplicitlyLoadedDefaultColumnWidth = true;
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            Worksheet currentWorksheet = saveManager.ContextStack.Get<Worksheet>();

            if (currentWorksheet == null)
                return;

            // The stored field is a whole number, so the fraction is dropped: a width of 8.43 is
            // written as 8.
            int truncatedColumnWidth = (int)MathUtilities.Truncate(currentWorksheet.GetDefaultColumnWidth(WorksheetColumnWidthUnit.CharacterPaddingExcluded));
            saveManager.CurrentRecordStream.Write((UInt16)truncatedColumnWidth);
        }

        #endregion
    }
}
