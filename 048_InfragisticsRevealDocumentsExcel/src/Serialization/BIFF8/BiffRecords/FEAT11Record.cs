/*
 * Loads and saves a table feature record. Load reads a header range, the feature type, reserved
 * fields and a count of 8-byte range references. It then passes the chosen scope region to
 * ReadTableFeatureType and adds any resulting table to the worksheet. Save writes the matching
 * layout for one table with a single range reference, followed by the table's feature data
 * including its filter column data.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class FEAT11Record : Biff8RecordBase
    {
        #region Base Overrides
        
        public override BIFF8RecordType Type { get { return BIFF8RecordType.FEAT11; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            Worksheet worksheet = loadManager.ContextStack.Get<Worksheet>();

            if (worksheet == null)
                return;

            WorksheetRegion absoluteRef = loadManager.CurrentRecordStream.ReadFrtHeaderU(worksheet);
            SharedFeatureType shrFeature = (SharedFeatureType)loadManager.CurrentRecordStream.ReadUInt16();

            byte reserved1 = (byte)loadManager.CurrentRecordStream.ReadByte();
            UInt32 reserved2 = loadManager.CurrentRecordStream.ReadUInt32();

            UInt16 cref = loadManager.CurrentRecordStream.ReadUInt16();
            UInt32 cbFeatData = loadManager.CurrentRecordStream.ReadUInt32();
            UInt32 remainingSize = cbFeatData;
            if (remainingSize == 0)
                remainingSize = (uint)(loadManager.CurrentRecordStream.Length - 8 * cref - 27);

            var reserved3 = loadManager.CurrentRecordStream.ReadUInt16(); // reserved



            WorksheetRegion[] refs = new WorksheetRegion[cref];


            for (int i = 0; i < cref; i++)
            {
                refs[i] = loadManager.CurrentRecordStream.ReadRef8U(worksheet);
            }

            // The header range serves as the scope unless exactly one range reference follows, in
            // which case that range is used instead.
            WorksheetRegion scopeRegion = absoluteRef;
           
            if (refs.Length == 1)
            {
                WorksheetRegion range = refs[0];
                scopeRegion = range;
            }


            WorksheetTable tableFeature = loadManager.CurrentRecordStream.ReadTableFeatureType(worksheet, scopeRegion);
            // When no table can be built from the feature data, nothing is added to the worksheet.
            if (tableFeature != null)
            {
                worksheet.Tables.InternalAdd(tableFeature);
            }

           
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            var table = saveManager.ContextStack.Get<WorksheetTable>();
            var autoFilterColumnsData = saveManager.ContextStack.Get<SortedList<int, TableColumnFilterData>>();


            // Both the table and its filter column data must be on the context stack; otherwise
            // nothing is written.
            if (table == null || autoFilterColumnsData == null)
                return;

            // The whole table region serves as both the header range and the single range
            // reference, so Load takes it as the scope.
            var region = table.WholeTableRegion;

            saveManager.CurrentRecordStream.WriteFrtHeaderU(region);

            // The fields after the type mirror Load: a zero byte, a zero 32-bit value, a count of
            // 1, a zero data size and a zero 16-bit reserved field.
            saveManager.CurrentRecordStream.Write((ushort)SharedFeatureType.List); // ISFEATYPE

            saveManager.CurrentRecordStream.WriteByte(0);

            saveManager.CurrentRecordStream.Write((uint)0);

            // FRTRef.ref8 - single range reference (8 bytes)
            saveManager.CurrentRecordStream.Write((ushort)1); //  -  cref - Number of ref8 structures (2 bytes)
            saveManager.CurrentRecordStream.Write((uint)0); // - cbFeatData - not used for single range reference, always 0

            saveManager.CurrentRecordStream.Write((ushort)0); // reserved2


            // FRTRef.ref8 - single range reference
            saveManager.CurrentRecordStream.WriteRef8U(region); // rgref


            // ListFeatureType
            saveManager.CurrentRecordStream.WriteTableFeatureType(table, autoFilterColumnsData);
        }

        #endregion
    }
}
