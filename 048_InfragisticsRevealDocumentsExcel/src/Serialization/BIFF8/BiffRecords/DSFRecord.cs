/*
 * Handles a two-byte flag record. Save always writes zero, and Load reads the value to move the
 * stream past it without storing it anywhere.
 */
using System;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class DSFRecord : Biff8RecordBase
    {
        #region Base Overrides
        
        public override BIFF8RecordType Type { get { return BIFF8RecordType.DSF; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            bool fDsf = loadManager.CurrentRecordStream.ReadUInt16() == 1;
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            saveManager.CurrentRecordStream.Write((UInt16)0);
        }

        #endregion
    }
}
