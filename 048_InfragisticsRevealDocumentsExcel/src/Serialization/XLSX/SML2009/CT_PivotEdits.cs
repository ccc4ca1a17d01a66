/*
 * Carries a single list of CT_PivotEdit objects through a plain get/set property; the empty
 * constructor leaves it null. The static Read and Write methods exist only to throw
 * NotSupportedException, so no attribute data ever passes through them.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_PivotEdits
	{
		#region Member Variables

		private List<CT_PivotEdit> pivotEditField;

		#endregion //Member Variables

		#region Constructor

		public CT_PivotEdits()
		{
		}

		#endregion //Constructor

		#region Members

		#region PivotEdit

		/// <summary>
		/// Callers must assign a list before adding edits, since none is created here.
		/// </summary>
		public List<CT_PivotEdit> PivotEdit
		{
			get { return this.pivotEditField; }
			set { this.pivotEditField = value; }
		}

		#endregion //PivotEdit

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
		/// Neither elementName nor partManager is used; the call fails the same way for any
		/// arguments.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion //Write
		#endregion //Methods
	}
}
