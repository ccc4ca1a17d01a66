/*
 * Holds the formula text of a data-validation formula element in F, but its Read and Write entry
 * points refuse to run. Both static methods throw NotSupportedException on every call, so nothing
 * is parsed or written through them and they never touch F.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	#region CT_DataValidationFormula class

	internal class CT_DataValidationFormula
	{
    
		#region Member Variables

		private string fField;

		#endregion // Member Variables

		#region Properties
		#region Public Properties

		public string F
		{
			get { return this.fField; }
			set { this.fField = value; }
		}

		#endregion Public Properties

		#endregion Properties

		#region Methods
		#region Internal Methods

		#region Read

		/// <summary>
		/// The part manager is not consulted at all, so the throw happens before any reader state
		/// is read or advanced.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager)
		{
			// The corresponding xml element doesn't appear to have any attributes...
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to read.");
		}

		#endregion // Read

		#region Write

		/// <summary>
		/// Not even the start tag for elementName is written before the exception.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName)
		{
			// The corresponding xml element doesn't appear to have any attributes...
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion // Write

		#endregion Internal Methods

		#endregion Methods
	}

	#endregion CT_DataValidationFormula class
}
