/*
 * Keeps a list of CT_PivotChange entries in one get/set property, with no items created at
 * construction, so PivotChange is null until set. Both static methods reject every call by
 * throwing NotSupportedException before touching partManager.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_PivotChanges
	{
		#region Member Variables

		private List<CT_PivotChange> pivotChangeField;

		#endregion //Member Variables

		#region Constructor

		public CT_PivotChanges()
		{
		}

		#endregion //Constructor

		#region Members

		#region PivotChange

		/// <summary>
		/// No copy is made on set; assigning shares the list.
		/// </summary>
		public List<CT_PivotChange> PivotChange
		{
			get { return this.pivotChangeField; }
			set { this.pivotChangeField = value; }
		}

		#endregion //PivotChange

		#endregion //Members	
	
		#region Methods

		#region Read

		/// <summary>
		/// Because the throw comes first, even a null partManager produces NotSupportedException
		/// rather than a null reference error.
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
