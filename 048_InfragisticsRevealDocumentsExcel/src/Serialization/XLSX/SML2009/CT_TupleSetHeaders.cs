/*
 * Holds CT_TupleSetHeader items in a list exposed by Header, left null by the empty constructor.
 * The static Read and Write methods exist only to throw NotSupportedException, whatever arguments
 * they get.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_TupleSetHeaders
	{
		#region Member Variables

		private List<CT_TupleSetHeader> headerField;

		#endregion //Member Variables

		#region Constructor

		public CT_TupleSetHeaders()
		{
		}

		#endregion //Constructor

		#region Members

		#region Header

		/// <summary>
		/// Setting Header shares the caller's list; nothing is copied or validated.
		/// </summary>
		public List<CT_TupleSetHeader> Header
		{
			get { return this.headerField; }
			set { this.headerField = value; }
		}

		#endregion //Header

		#endregion //Members

		#region Methods

		#region Read

		/// <summary>
		/// Because the throw happens first, calling Read never inspects partManager.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to read.");
		}

		#endregion //Read

		#region Write

		/// <summary>
		/// No element is opened for elementName before the throw.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion //Write

		#endregion //Methods
	}
}
