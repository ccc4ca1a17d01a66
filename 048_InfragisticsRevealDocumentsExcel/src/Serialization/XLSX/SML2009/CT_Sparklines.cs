/*
 * Holds CT_Sparkline items in a single list exposed as Sparkline, null after construction since
 * the constructor is empty. The static Read and Write methods always throw NotSupportedException
 * and use none of their arguments.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_Sparklines
	{
		#region Member Variables

		/// <summary>
		/// Callers must assign a list before adding items, or they will hit a null reference.
		/// </summary>
		private List<CT_Sparkline> sparklineField;

		#endregion //Member Variables

		#region Constructor

		public CT_Sparklines()
		{
		}

		#endregion //Constructor

		#region Members

		#region Sparkline

		public List<CT_Sparkline> Sparkline
		{
			get { return this.sparklineField; }
			set { this.sparklineField = value; }
		}

		#endregion //Sparkline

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
		/// elementName and partManager are ignored; the exception is thrown on entry.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion //Write

		#endregion //Methods
	}
}
