/*
 * Marks a workbook as carrying a 2003-format ActiveX marker. Load reads nothing and changes
 * nothing, and Save only sets a workbook flag.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
	internal class ACTIVEXMARKERRecord : Biff8RecordBase
	{
		#region Methods

		#region Public

		#region Load

		public override void Load(WorkbookLoadManagerExcel2003 loadManager)
		{
		}

		#endregion

		#region Save

		public override void Save(WorkbookSaveManagerExcel2003 saveManager)
		{
			// No bytes go to the record stream, so the record body is empty and the workbook flag
			// is the only effect.
			saveManager.Workbook.Has2003ActiveXMarker = true;
		}
		#endregion //Save < Biff8RecordBase >

		#endregion //Public

		#endregion //Methods

		#region Biff8RecordBase Members

		public override BIFF8RecordType Type { get { return BIFF8RecordType.ACTIVEXMARKER; } }
		#endregion //Biff8RecordBase Members
	}
}
