/*
 * Holds CT_TupleSetRowItem objects in a list exposed as Row, with no list created by the
 * constructor. The static Read and Write throw NotSupportedException for any arguments, so the
 * class only carries data.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_TupleSetRows
	{		
		#region Member Variables

		private List<CT_TupleSetRowItem> rowField;

		#endregion //Member Variables

		#region Constructor

		public CT_TupleSetRows()
		{
		}

		#endregion //Constructor

		#region Members

		#region Row

		/// <summary>
		/// The setter stores the given reference as is, so the list is shared with whoever assigned
		/// it.
		/// </summary>
		public List<CT_TupleSetRowItem> Row
		{
			get { return this.rowField; }
			set { this.rowField = value; }
		}

		#endregion //Row

		#endregion //Members	
	
		#region Methods

		#region Read

		/// <summary>
		/// Throws before reading anything from partManager.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to read.");
		}

		#endregion //Read

		#region Write

		internal static void Write(XmlPartManagerBase partManager, string elementName)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion //Write

		#endregion //Methods
	}
}
