/*
 * Recognizes a record type that carries nothing this code uses: Load reads no fields and Save
 * writes nothing.
 */
using System;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class EXCEL9FILERecord : Biff8RecordBase
    {
        #region Base Overrides

        public override BIFF8RecordType Type { get { return BIFF8RecordType.EXCEL9FILE; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
        }

        #endregion
    }
}
