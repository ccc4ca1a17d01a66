/*
 * Holds a list of CT_SlicerRef items, exposed as Slicer, through a get/set property with no
 * checks; the constructor leaves it null. The static Read and Write methods throw
 * NotSupportedException on every call, so they never read or write XML.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_SlicerRefs
	{
		#region Member Variables

		private List<CT_SlicerRef> slicerField;

		#endregion //Member Variables

		#region Constructor

		public CT_SlicerRefs()
		{
		}

		#endregion //Constructor

		#region Members

		#region Slicer

		/// <summary>
		/// Setting Slicer shares the given list rather than copying it, and null may be assigned.
		/// </summary>
		public List<CT_SlicerRef> Slicer
		{
			get { return this.slicerField; }
			set { this.slicerField = value;}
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
		/// Fails for every input, including a null partManager, since neither argument is read.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName
			)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion //Write

		#endregion //Methods
	}
}
