using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    /// <summary>
    /// A record used for serializing and deserializing <see cref="WorksheetReference"/> information.
    /// </summary>
    internal class EXTERNSHEETRecord : Biff8RecordBase
    {
        #region Base Overrides

        /// <summary>
        /// Gets the <see cref="BIFF8RecordType"/>.
        /// </summary>
        public override BIFF8RecordType Type { get { return BIFF8RecordType.EXTERNSHEET; } }

        /// <summary>
        /// Reads the record from a BIFF8 workbook.
        /// </summary>
        /// <param name="loadManager">The <see cref="WorkbookLoadManagerExcel2003"/> to use for loading the workbook from the file.</param>
        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            // Number of sheet references that follow, 6 bytes each.
            ushort wCrnLim = loadManager.CurrentRecordStream.ReadUInt16();

            List<WorkbookReferenceBase> refs = loadManager.WorkbookReferences;

            List<WorksheetReference> worksheetReferences = loadManager.WorksheetReferences;
            for (int i = 0; i < wCrnLim; i++)
            {
                ushort iTabFirst = loadManager.CurrentRecordStream.ReadUInt16();
                short chFirstSheet = loadManager.CurrentRecordStream.ReadInt16();
                short chLastSheet = loadManager.CurrentRecordStream.ReadInt16();

                // The workbook index must point to an entry already loaded; an index past the end
                // throws.
                WorkbookReferenceBase wbr = refs[iTabFirst];

                WorksheetReferenceSingle firstSheetReference = wbr.GetWorksheetReference(chFirstSheet);

                WorksheetReference worksheetReference;
                // Equal first and last sheets form a single sheet reference; otherwise a
                // multi-sheet span.
                if (chFirstSheet == chLastSheet)
                {
                    worksheetReference = firstSheetReference;
                }
                else
                {
                    // Create a WorksheetReferenceMulti
                    WorksheetReferenceSingle lastSheetReference = wbr.GetWorksheetReference(chLastSheet);

                    worksheetReference = wbr.GetMultiSheetReference(firstSheetReference, lastSheetReference);
                }

                // References are appended in file order, so formulas can refer to them by
                // position.
                worksheetReferences.Add(worksheetReference);
            }
        }

        /// <summary>
        /// Saves the record to a BIFF8 workbook.
        /// </summary>
        /// <param name="saveManager">The <see cref="WorkbookSaveManagerExcel2003"/> to use for saving the workbook to the file.</param>
        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            var worksheetReferences = saveManager.WorksheetReferences;
            var workbookReferences = saveManager.WorkbookReferences;

            // Office 2003 cannot handle more than 300 references, severely affecting performance if it tries to. 
            System.Diagnostics.Debug.Assert(worksheetReferences.Count <= 300);

            saveManager.CurrentRecordStream.Write((UInt16)worksheetReferences.Count); // cxti

            foreach (var worksheetReference in worksheetReferences)
            {
                // The index must match the order in which the workbook references were written.
                var iSupBook = workbookReferences.IndexOf(worksheetReference.WorkbookReference);
                saveManager.CurrentRecordStream.Write((ushort)iSupBook);
                saveManager.CurrentRecordStream.Write((Int16)worksheetReference.FirstWorksheetIndex); // itabFirst
                saveManager.CurrentRecordStream.Write((Int16)worksheetReference.LastWorksheetIndex); // itabLast
            }
        }

        #endregion
    }
}
