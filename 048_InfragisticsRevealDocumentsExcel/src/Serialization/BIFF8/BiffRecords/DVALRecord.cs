/*
 * Handles the header record for a worksheet's data validation rules. Save writes it only when the
 * worksheet has rules, with zeroed options and input box position, an object id of -1 and the rule
 * count. Load reads the same eighteen bytes of fields but applies none of them, because the rules
 * themselves come from the records that follow.
 */
using System;
using System.Linq;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    // Items which follow this record are DVRecords

    internal class DVALRecord : Biff8RecordBase
    {
        #region Base Overrides
        
        public override BIFF8RecordType Type { get { return BIFF8RecordType.DVAL; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            Worksheet currentWorksheet = loadManager.ContextStack.Get<Worksheet>();

            if (currentWorksheet == null)
                return;

            UInt16 options = loadManager.CurrentRecordStream.ReadUInt16();
            Int32 horizontalPosition = loadManager.CurrentRecordStream.ReadInt32();
            Int32 verticalPosition = loadManager.CurrentRecordStream.ReadInt32();
            Int32 objectId = loadManager.CurrentRecordStream.ReadInt32();
            Int32 dvCount = loadManager.CurrentRecordStream.ReadInt32();
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            Worksheet currentWorksheet = saveManager.ContextStack.Get<Worksheet>();
            if (currentWorksheet == null)
                return;

            // A worksheet with no rules gets no header at all, so nothing is written in that case.
            if (!currentWorksheet.HasDataValidationRules)
                return;

            saveManager.CurrentRecordStream.Write((UInt16)0); // options
            saveManager.CurrentRecordStream.Write((int)0); // input box position - not specified
            saveManager.CurrentRecordStream.Write((int)0); // input box position - not specified
            saveManager.CurrentRecordStream.Write((int)-1); // object id
            // The count is taken from the worksheet's rule collection at save time.
            saveManager.CurrentRecordStream.Write((int)currentWorksheet.DataValidationRules.Count);
        }

        #endregion
    }
}
