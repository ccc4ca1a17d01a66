/*
 * Stores tuple item strings in a List<string> exposed by TupleItem, which is null until assigned.
 * The static Read and Write throw NotSupportedException unconditionally, so no strings are read
 * from or written to XML here.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_TupleItems
	{
		#region Member Variables

		private List<string> tupleItemField;

		#endregion //Member Variables

		#region Constructor

		public CT_TupleItems()
		{
		}

		#endregion //Constructor

		#region Members

		#region TupleItem

		/// <summary>
		/// The setter accepts any list, including null or one holding null strings, and keeps the
		/// reference without copying.
		/// </summary>
		public List<string> TupleItem
		{
			get { return this.tupleItemField; }
			set { this.tupleItemField = value; }
		}

		#endregion //TupleItem

		#endregion //Members	

		#region Methods

		#region Read

		/// <summary>
		/// Throws on entry for any partManager, null included.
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
