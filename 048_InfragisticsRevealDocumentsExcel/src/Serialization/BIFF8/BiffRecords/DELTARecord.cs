/*
 * Carries the workbook's maximum change for iterative calculation as an eight-byte double. Load
 * and Save read and write the same value and need no worksheet context.
 */
using System;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class DELTARecord : Biff8RecordBase
    {
        #region Base Overrides

        public override BIFF8RecordType Type { get { return BIFF8RecordType.DELTA; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            loadManager.Workbook.MaxChangeInIteration = loadManager.CurrentRecordStream.ReadDouble();
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            saveManager.CurrentRecordStream.Write(saveManager.Workbook.MaxChangeInIteration);
        }

        #endregion
    }
}
