/*
 * Writes a worksheet's used-range bounds, taken from the save manager's serialization cache, as
 * four values followed by a zero reserved field. Load reads the same five fields, two 32-bit
 * values and then three 16-bit values, only to move the stream past them, so no bounds are taken
 * from the file.
 */
using System;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class DIMENSIONSRecord : Biff8RecordBase
    {
        #region Base Overrides

        public override BIFF8RecordType Type { get { return BIFF8RecordType.DIMENSIONS; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            loadManager.CurrentRecordStream.ReadUInt32();
            loadManager.CurrentRecordStream.ReadUInt32();
            loadManager.CurrentRecordStream.ReadUInt16();
            loadManager.CurrentRecordStream.ReadUInt16();
            UInt16 reserved = loadManager.CurrentRecordStream.ReadUInt16();
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            Worksheet currentWorksheet = saveManager.ContextStack.Get<Worksheet>();
            if (currentWorksheet == null)
                return;

            WorksheetSerializationCache sc = saveManager.GetSerializationCache(currentWorksheet);
            // The write order must match the field order that Load consumes: two row values, two
            // column values, then the reserved field.
            saveManager.CurrentRecordStream.Write(sc.FirstRow);
            saveManager.CurrentRecordStream.Write(sc.FirstRowInUndefinedTail);
            saveManager.CurrentRecordStream.Write(sc.FirstColumn);
            saveManager.CurrentRecordStream.Write(sc.FirstColumnInUndefinedTail);
            saveManager.CurrentRecordStream.Write((UInt16)0); // reserved
        }

        #endregion
    }
}
