/*
 * Stores a list of CT_ProtectedRange entries under one get/set property and nothing else; the list
 * is null after construction. Read and Write are static stubs that throw NotSupportedException
 * whenever called, independent of their arguments.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_ProtectedRanges_SML2009
	{
		#region Member Variables

		/// <summary>
		/// Null until a caller assigns it; reading ProtectedRange before then yields null, not an
		/// empty list.
		/// </summary>
		private List<CT_ProtectedRange> protectedRangeField;

		#endregion //Member Variables

		#region Constructor

		public CT_ProtectedRanges_SML2009()
		{
		}

		#endregion //Constructor

		#region Members

		#region ProtectedRange

		public List<CT_ProtectedRange> ProtectedRange
		{
			get { return this.protectedRangeField; }
			set { this.protectedRangeField = value; }
		}

		#endregion //ProtectedRange

		#endregion //Members	
	
		#region Methods

		#region Read

		internal static void Read(XmlPartManagerBase partManager)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to read.");
		}

		#endregion //Read

		#region Write

		/// <summary>
		/// Nothing is written to partManager before the exception, so no element is started for
		/// elementName.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion //Write

		#endregion //Methods

	}
}
