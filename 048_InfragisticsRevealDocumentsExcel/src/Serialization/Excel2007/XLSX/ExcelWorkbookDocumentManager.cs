/*
 * Abstract base for workbook document managers: it keeps the workbook and a ThemePartInfo seeded
 * with the major and minor theme font collections. The font properties read through ThemePartInfo,
 * so replacing or nulling that object changes what they return.
 */
using System.IO;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX
{
	abstract class ExcelWorkbookDocumentManager : ExcelDocumentManager
	{
		#region Member Variables

		/// <summary>
		/// Fixed at construction; exposed through the Workbook property.
		/// </summary>
		private readonly Workbook _workbook;

		#endregion // Member Variables

		#region Constructor

		protected ExcelWorkbookDocumentManager(Workbook workbook, WorkbookLoadManagerExcel2007.FontCollection majorFonts, WorkbookLoadManagerExcel2007.FontCollection minorFonts,
			IPackageFactory packageFactory, Stream stream, bool isLoading, ST_ConformanceClass? conformance)
			: base(packageFactory, stream, isLoading, conformance)
		{
			this._workbook = workbook;

			// Starts each manager with its own theme info holding the supplied fonts; the format
			// scheme stays unset here.
			this.ThemePartInfo = new ThemePartInfo();
			this.ThemePartInfo.MajorFonts = majorFonts;
			this.ThemePartInfo.MinorFonts = minorFonts;
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Returns null instead of throwing when ThemePartInfo has been set to null.
		/// </summary>
		public WorkbookLoadManagerExcel2007.FontCollection MajorFonts
		{
			get
			{
				if (this.ThemePartInfo == null)
					return null;

				return this.ThemePartInfo.MajorFonts;
			}
		}

		public WorkbookLoadManagerExcel2007.FontCollection MinorFonts
		{
			get
			{
				if (this.ThemePartInfo == null)
					return null;

				return this.ThemePartInfo.MinorFonts;
			}
		}

		public Workbook Workbook { get { return this._workbook; } }

		public ThemePartInfo ThemePartInfo { get; set; }

		#endregion // Properties
	}
}
