/*
 * Holds the CT_SlicerCache entries of one element in a list exposed by a get/set property, left
 * null at construction. Its static Read and Write carry no logic beyond throwing
 * NotSupportedException, whatever part manager or element name they receive.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_SlicerCaches
	{
		#region Member Variables

		/// <summary>
		/// No list is allocated here; SlicerCache returns null until set.
		/// </summary>
		private List<CT_SlicerCache> slicerCacheField;

		#endregion //Member Variables

		#region Constructor

		public CT_SlicerCaches()
		{
		}

		#endregion //Constructor

		#region Members

		#region SlicerCache

		public List<CT_SlicerCache> SlicerCache
		{
			get { return this.slicerCacheField; }
			set { this.slicerCacheField = value; }
		}

		#endregion //SlicerCache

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
		/// elementName is ignored and no element is started before the throw.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion //Write

		#endregion //Methods
	}
}
