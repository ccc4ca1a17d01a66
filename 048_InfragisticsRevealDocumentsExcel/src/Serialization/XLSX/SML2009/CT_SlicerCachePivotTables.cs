/*
 * Wraps a list of CT_SlicerCachePivotTable items in a get/set property that starts out null, since
 * the constructor does no work. The static Read and Write methods throw NotSupportedException
 * unconditionally, so calling either always ends in that exception.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_SlicerCachePivotTables
	{
		#region Member Variables

		private List<CT_SlicerCachePivotTable> pivotTableField;

		#endregion //Member Variables

		#region Constructor

		public CT_SlicerCachePivotTables()
		{
		}

		#endregion //Constructor

		#region Members

		#region PivotTable

		/// <summary>
		/// Assignment keeps the caller's list reference, so edits made through either side are
		/// shared.
		/// </summary>
		public List<CT_SlicerCachePivotTable> PivotTable
		{
			get { return this.pivotTableField; }
			set { this.pivotTableField = value; }
		}

		#endregion //PivotTable

		#endregion //Members	
	
		#region Methods

		#region Read

		/// <summary>
		/// Throws before any use of partManager, so this method reads nothing from it.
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
