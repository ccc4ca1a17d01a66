/*
 * Describes the main part of a spreadsheet template. It reuses the workbook part handling of its
 * base class and changes only the content type it reports, all through one shared instance.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;


namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	#region ObjectModelTemplatePartManager Class

	internal sealed class ObjectModelTemplatePartManager : ObjectModelWorkbookPartManagerBase
	{
		#region Constructors

		private ObjectModelTemplatePartManager()
		{
		} 

		#endregion //Constructors

		#region Base Class Overrides

		#region ContentType

		/// <summary>
		/// This is the OOXML template main-part type, so the package is written and recognised as a
		/// template rather than a regular workbook.
		/// </summary>
		public override string ContentType { get { return "application/vnd.openxmlformats-officedocument.spreadsheetml.template.main+xml"; } } 

		#endregion //ContentType

		#endregion //Base Class Overrides

		#region Properties


		#region Instance

		public static readonly ObjectModelTemplatePartManager Instance = new ObjectModelTemplatePartManager(); 

		#endregion //Instance	

		#endregion //Properties
	} 

	#endregion //ObjectModelTemplatePartManager Class
}
