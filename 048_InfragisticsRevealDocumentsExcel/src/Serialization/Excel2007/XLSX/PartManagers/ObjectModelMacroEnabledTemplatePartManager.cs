using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	/// <summary>
	/// The object model macro-enabled template part manager class.
	/// </summary>
	internal sealed class ObjectModelMacroEnabledTemplatePartManager : ObjectModelWorkbookPartManagerBase
	{
		#region ObjectModelMacroEnabledTemplatePartManager

		/// <summary>
		/// Initializes a new instance of the <see cref="ObjectModelMacroEnabledTemplatePartManager"/> class.
		/// </summary>
		private ObjectModelMacroEnabledTemplatePartManager()
		{
		}
		#endregion //ObjectModelMacroEnabledTemplatePartManager

		#region Properties

		#region ContentType
		public override String ContentType
		{
			// Content type that marks the main workbook part of a macro-enabled template; the rest
			// of the workbook handling comes from the base class.
			get { return "application/vnd.ms-excel.template.macroEnabled.main+xml"; }
		}
		#endregion // ContentType

		#endregion // Properties

		#region Data

		public static readonly ObjectModelMacroEnabledTemplatePartManager Instance = new ObjectModelMacroEnabledTemplatePartManager();

		#endregion // Data
	}
}
