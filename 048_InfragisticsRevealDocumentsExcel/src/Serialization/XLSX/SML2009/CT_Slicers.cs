/*
 * Holds CT_Slicer items in a list exposed by the Slicer property, with no list created by the
 * constructor. The static Read and Write throw NotSupportedException for any input, so this class
 * carries slicer objects but never serializes them itself.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_Slicers
	{
		#region Member Variables

		/// <summary>
		/// Null until assigned; callers adding slicers must create the list first.
		/// </summary>
		private List<CT_Slicer> slicerField;

		#endregion //Member Variables

		#region Constructor

		public CT_Slicers()
		{
		}

		#endregion //Constructor

		#region Members

		#region Slicer

		public List<CT_Slicer> Slicer
		{
			get { return this.slicerField; }
			set { this.slicerField = value; }
		}

		#endregion //Slicer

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
		/// No start element is written before the exception.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion //Write

		#endregion //Methods
	}
}
