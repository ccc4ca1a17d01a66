/*
 * Models a sparkline entry with formula text in F and a CT_Sqref range, while its Read and Write
 * methods reject every call. Both throw NotSupportedException without touching the part manager,
 * so these two methods never fill or emit F or Sqref.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	#region CT_Sparkline class

	internal class CT_Sparkline
	{
		#region Member Variables

		private string fField;
		private CT_Sqref sqrefField;

		#endregion // Member Variables

		#region Properties
		#region Public Properties

		public string F
		{
			get { return this.fField; }
			set { this.fField = value; }
		}

		public CT_Sqref Sqref
		{
			get { return this.sqrefField; }
			set { this.sqrefField = value; }
		}

		#endregion Public Properties

		#endregion Properties

		#region Methods
		#region Internal Methods

		#region Read

		/// <summary>
		/// The throw comes before anything is read, so the reader's position and current element
		/// are left as they were.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager)
		{
			// The corresponding xml element doesn't appear to have any attributes...
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to read.");
		}

		#endregion // Read

		#region Write

		/// <summary>
		/// No start tag for elementName is written before the exception.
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

	#endregion CT_Sparkline class
}
