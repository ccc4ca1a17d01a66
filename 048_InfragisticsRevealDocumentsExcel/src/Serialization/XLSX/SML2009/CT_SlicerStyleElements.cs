/*
 * Keeps CT_SlicerStyleElement items in one list behind a get/set property, which is null until a
 * caller assigns it. Static Read and Write both throw NotSupportedException at once, so no style
 * data is parsed or emitted by this class.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_SlicerStyleElements
	{
		#region Member Variables

		private List<CT_SlicerStyleElement> slicerStyleElementField;

		#endregion //Member Variables

		#region Constructor

		public CT_SlicerStyleElements()
		{
		}

		#endregion //Constructor

		#region Members

		#region SlicerStyleElement

		/// <summary>
		/// The stored reference is the caller's own list; later additions through it appear here
		/// too.
		/// </summary>
		public List<CT_SlicerStyleElement> SlicerStyleElement
		{
			get { return this.slicerStyleElementField; }
			set { this.slicerStyleElementField = value; }
		}

		#endregion //SlicerStyleElement

		#endregion //Members	
	
		#region Methods

		#region Read

		/// <summary>
		/// Throws without inspecting partManager, so a null argument fails the same way.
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
