/*
 * Document manager used for theme documents. Its Initialize first runs the workbook manager's base
 * setup and then registers the theme manager and theme part manager prototypes, both with
 * forceRegister set, so these two part managers are available when the package is processed.
 */
using System.IO;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX
{
	internal class ExcelThemeDocumentManager : ExcelWorkbookDocumentManager
	{
		#region Constructor

		public ExcelThemeDocumentManager(Workbook workbook, WorkbookLoadManagerExcel2007.FontCollection majorFonts, WorkbookLoadManagerExcel2007.FontCollection minorFonts,
			IPackageFactory packageFactory, Stream stream, bool isLoading, ST_ConformanceClass? conformance)
			: base(workbook, majorFonts, minorFonts, packageFactory, stream, isLoading, conformance) { }

		#endregion // Constructor

		#region Overrides

		public override void Initialize()
		{
			base.Initialize();

			// These registrations come after base.Initialize, so they are made once the base setup
			// has finished.
			this.RegisterPartManagerPrototype(ObjectModelThemeManagerPartManager.Instance, forceRegister: true);
			this.RegisterPartManagerPrototype(ObjectModelThemePartManager.ThemeManagerInstance, forceRegister: true);
		}

		#endregion // Overrides

	}
}
