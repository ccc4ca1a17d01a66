/*
 * Handles the record that carries the number of autofilter columns on a sheet. Load reads the
 * count only to advance the stream. Save writes the width of the sheet's filter region, or nothing
 * when there is no worksheet or no region.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
	internal class AUTOFILTERINFORecord : Biff8RecordBase
	{
		#region Methods

		#region Public

		#region Load < Biff8RecordBase >

		public override void Load(WorkbookLoadManagerExcel2003 loadmanager)
		{
			ushort numFilters = loadmanager.CurrentRecordStream.ReadUInt16();
			// don't need to do anything with this - we will use the FilterSettings.Region to determine if we have filtered columns
		}

		

		#endregion //Load < Biff8RecordBase >

		#region Save < Biff8RecordBase >
		public override void Save(WorkbookSaveManagerExcel2003 saveManager)
		{
			Worksheet sheet = saveManager.ContextStack.Get<Worksheet>();
			if (sheet == null)
				return;

			if (sheet.FilterSettings.Region == null)
				return;
			// Width is cast to 16 bits; a region spanning columns B through E writes 4.
			saveManager.CurrentRecordStream.Write((ushort)sheet.FilterSettings.Region.Width);
		}
		#endregion //Save < Biff8RecordBase >
		#endregion //Public

		#endregion //Methods

		#region Biff8RecordBase Members

		public override BIFF8RecordType Type { get { return BIFF8RecordType.AUTOFILTERINFO; } }
		#endregion //Biff8RecordBase Members
	}
}
