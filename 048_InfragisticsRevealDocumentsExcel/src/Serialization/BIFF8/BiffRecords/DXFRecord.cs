/*
 * Reads and writes a differential cell format record made of a future-record header, a 16-bit flag
 * word and a list of format properties. Load only captures the fill flag and the properties into a
 * DXFRecordInfo queued on the load manager. LoadHelper later turns each queued entry into a
 * differential cell format and appends it to the manager's format list, so the list order follows
 * the record order. Save writes the flags with bits 0 and 1 set, giving 0x0003, followed by the
 * properties of the cell format on the context stack.
 */
using System;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class DXFRecord : Biff8RecordBase
    {
        #region Base Overrides
        
        public override BIFF8RecordType Type { get { return BIFF8RecordType.DXF; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            loadManager.CurrentRecordStream.ReadFrtHeader();

            DXFRecordInfo info = new DXFRecordInfo();

            UInt16 flags = loadManager.CurrentRecordStream.ReadUInt16();
            info.fUIFill = Utilities.TestBit(flags, 0);
            var unused = Utilities.TestBit(flags, 1); // Always true
            int ifmt = Utilities.GetBits(flags, 3, 15);

            info.props = loadManager.CurrentRecordStream.ReadXFProps();


            loadManager.DeferredDXFRecords.Add(info);
        }

        public static void LoadHelper(WorkbookLoadManagerExcel2003 loadManager, DXFRecordInfo info)
        { 
            var attrs = loadManager.Workbook.CreateNewWorksheetCellFormatInternal(WorksheetCellFormatType.DifferentialFormat);

            Biff8RecordStream.ApplyXFProps(loadManager.Workbook, attrs, info.fUIFill, info.props);

            loadManager.Dxfs.Add(attrs);
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            WorksheetCellFormatData cellStyle = saveManager.ContextStack.Get<WorksheetCellFormatData>();

            if (cellStyle == null)
                return;

            saveManager.CurrentRecordStream.WriteFrtHeader();
            
            bool fUIFill = true;
            UInt16 flags = 0;
            Utilities.SetBit(ref flags, fUIFill, 0);
            Utilities.SetBit(ref flags, true, 1); // Always true
            // no ifmt

            saveManager.CurrentRecordStream.Write(flags);
            saveManager.CurrentRecordStream.WriteXFProps(cellStyle);
        }

        #endregion
    }
}
