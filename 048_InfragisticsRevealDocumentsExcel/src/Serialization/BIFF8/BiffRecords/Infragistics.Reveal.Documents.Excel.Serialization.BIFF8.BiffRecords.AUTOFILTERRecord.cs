/*
 * Reads and writes the older autofilter record for one column of the sheet-level filter. Load
 * needs a worksheet whose filter region is already set; it reads a filter into a new
 * WorksheetColumnFilter and registers it only when one is returned. Save passes the
 * TableColumnFilterData on the context stack to WriteAutoFilter and writes nothing without it.
 */
using Infragistics.Reveal.Documents.Excel.Filtering;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.SharedTypes;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
	internal class AUTOFILTERRecord : AUTOFILTERRecordBase
	{
		#region Methods

		#region Public

		#region Load < Biff8RecordBase >

		public override void Load(WorkbookLoadManagerExcel2003 loadManager)
		{
            Worksheet sheet = loadManager.ContextStack.Get<Worksheet>();
            // Without a filter region, the record is skipped without reading its body.
            if (sheet == null || sheet.FilterSettings.Region == null)
                return;

            WorksheetColumnFilter cf = new WorksheetColumnFilter(sheet);
			Filter f = loadManager.CurrentRecordStream.ReadAutoFilter(sheet, cf);
			// A null result leaves the sheet's filters unchanged.
			if (f != null)
			{
				cf.InitializeFilter(f);
				sheet.FilterSettings.AddFilter(cf);
			}
		}

		

		#endregion //Load < Biff8RecordBase >

		#region Save < Biff8RecordBase >
		public override void Save(WorkbookSaveManagerExcel2003 saveManager)
		{
			TableColumnFilterData d = saveManager.ContextStack.Get<TableColumnFilterData>();
			if (d == null)
				return;
			saveManager.CurrentRecordStream.WriteAutoFilter(d);
		}
		#endregion //Save < Biff8RecordBase >
		#endregion //Public

		#endregion //Methods

		#region Biff8RecordBase Members

		public override BIFF8RecordType Type { get { return BIFF8RecordType.AUTOFILTER; } }
		#endregion //Biff8RecordBase Members
	}
}
