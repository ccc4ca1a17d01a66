/*
 * Wraps a list of CT_SparklineGroup entries behind a get/set property that stays null until set.
 * Its static Read and Write are stubs that always throw NotSupportedException, so serialization of
 * the groups cannot go through them.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_SparklineGroups
	{
		#region Member Variables

		private List<CT_SparklineGroup> sparklineGroupField;

		#endregion //Member Variables

		#region Constructor

		public CT_SparklineGroups()
		{
		}

		#endregion //Constructor

		#region Members

		#region SparklineGroup

		/// <summary>
		/// Assigning keeps the given reference; no copy or null check is made.
		/// </summary>
		public List<CT_SparklineGroup> SparklineGroup
		{
			get { return this.sparklineGroupField; }
			set { this.sparklineGroupField = value; }
		}

		#endregion //SparklineGroup

		#endregion //Members

		#region Methods

		#region Read

		/// <summary>
		/// partManager is never dereferenced before the throw, so a null one gives the same
		/// exception.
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
