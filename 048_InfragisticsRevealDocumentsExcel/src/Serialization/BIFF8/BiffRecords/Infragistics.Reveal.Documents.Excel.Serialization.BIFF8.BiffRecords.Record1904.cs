/*
 * Round-trips the workbook's date system as a 16-bit value cast straight to and from the
 * DateSystem enum, so the file holds the enum's numeric values.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
	internal class Record1904 : Biff8RecordBase
	{
		public override void Load(WorkbookLoadManagerExcel2003 loadManager)
		{
			loadManager.Workbook.DateSystem = (DateSystem)loadManager.CurrentRecordStream.ReadUInt16();
		}

		public override void Save(WorkbookSaveManagerExcel2003 saveManager)
		{
			saveManager.CurrentRecordStream.Write((ushort)saveManager.Workbook.DateSystem);
		}

		public override BIFF8RecordType Type { get { return BIFF8RecordType.Record1904; } }
	}
}
