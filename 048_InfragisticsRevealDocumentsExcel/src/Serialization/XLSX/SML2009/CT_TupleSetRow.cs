/*
 * Keeps a list of CT_TupleSetRowItem objects, exposed as RowItem, which the empty constructor
 * leaves null. The static Read and Write methods throw NotSupportedException on every call, so the
 * row items are never serialized through this class.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_TupleSetRow
	{
		#region Member Variables			
		
		/// <summary>
		/// Null until a caller assigns a list; RowItem does not create one on demand.
		/// </summary>
		private List<CT_TupleSetRowItem> rowItemField;

		#endregion //Member Variables	

		#region Constructor

		public CT_TupleSetRow()
		{
			
		}

		#endregion //Constructor

		#region Members

		#region RowItem

		public List<CT_TupleSetRowItem> RowItem
		{
			get { return this.rowItemField; }
			set { this.rowItemField = value; }
		}

		#endregion //RowItem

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
		/// Ignores both arguments and throws at once.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion //Write

		#endregion //Methods
	}
}
