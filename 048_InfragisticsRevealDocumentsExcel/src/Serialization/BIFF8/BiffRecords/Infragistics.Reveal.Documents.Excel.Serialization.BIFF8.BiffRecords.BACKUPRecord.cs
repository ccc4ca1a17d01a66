/*
 * Handles the workbook backup flag only in form: Load reads the 16-bit value and keeps nothing,
 * and Save always writes 0.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
	internal class BACKUPRecord : Biff8RecordBase
	{
		#region Methods

		#region Public

		#region Load

		public override void Load(WorkbookLoadManagerExcel2003 loadManager)
		{
			bool fBackup = loadManager.CurrentRecordStream.ReadUInt16() == 1;
			// BEWARE: Breaking conventions by not doing anything useful here
		}

		#endregion

		#region Save
		public override void Save(WorkbookSaveManagerExcel2003 saveManager)
		{
			// Because 0 is written regardless of what the source file held, a loaded backup flag
			// is never saved back.
			saveManager.CurrentRecordStream.Write((ushort)0);
		}
		#endregion //Save
		#endregion //Public

		#endregion //Methods

		#region Biff8RecordBase Members

		public override BIFF8RecordType Type { get { return BIFF8RecordType.BACKUP; } }
		#endregion //Biff8RecordBase Members
	}
}
