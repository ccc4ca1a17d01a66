/*
 * Holds a list of CT_OlapSlicerCacheRange entries behind one get/set property and offers static
 * Read and Write entry points that throw NotSupportedException on every call. No instance state
 * feeds those methods, and the constructor sets nothing, so Range stays null until assigned.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_OlapSlicerCacheRanges
	{
		#region Member Variables

		private List<CT_OlapSlicerCacheRange> rangeField;

		#endregion //Member Variables

		#region Constructor

		public CT_OlapSlicerCacheRanges()
		{
		}

		#endregion //Constructor

		#region Members

		#region Range

		/// <summary>
		/// The setter stores the given reference itself, so the caller and this object share one
		/// list.
		/// </summary>
		public List<CT_OlapSlicerCacheRange> Range
		{
			get { return this.rangeField; }
			set { this.rangeField = value; }
		}

		#endregion //Range

		#endregion //Members

		#region Methods

		#region Read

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
