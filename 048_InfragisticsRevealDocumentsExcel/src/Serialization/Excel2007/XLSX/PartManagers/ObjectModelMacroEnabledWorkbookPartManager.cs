using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	/// <summary>
	/// The object model macro-enabled workbook part manager class.
	/// </summary>
	internal sealed class ObjectModelMacroEnabledWorkbookPartManager : ObjectModelWorkbookPartManagerBase
	{
		#region ObjectModelMacroEnabledWorkbookPartManager

		/// <summary>
		/// Initializes a new instance of the <see cref="ObjectModelMacroEnabledWorkbookPartManager"/> class.
		/// </summary>
		private ObjectModelMacroEnabledWorkbookPartManager()
		{
		}
		#endregion //ObjectModelMacroEnabledWorkbookPartManager

		#region Properties

		#region ContentType
		public override String ContentType
		{
			// Content type that marks the main workbook part of a macro-enabled workbook; only
			// this value differs from the other workbook part managers.
			get { return "application/vnd.ms-excel.sheet.macroEnabled.main+xml"; }
		}
		#endregion // ContentType

		#endregion // Properties

		#region Data

		public static readonly ObjectModelMacroEnabledWorkbookPartManager Instance = new ObjectModelMacroEnabledWorkbookPartManager();

		#endregion // Data
	}
}
