/*
 * Writes a chart element whose "val" attribute carries an ST_Orientation value. It opens a
 * "c"-prefixed element and adds the enum's attribute string, while the Val property stores a value
 * for callers.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_Orientation
	/// </summary>
	internal class CT_Orientation
	{
		#region Properties

		private ST_Orientation valField;
		public ST_Orientation Val
		{
			get
			{
				return this.valField;
			}
			set
			{
				this.valField = value;
			}
		}

		#endregion


		#region Methods

		// write
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_Orientation val)
		{
			// start element
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = null;
			string name = null; // without qualification

			// val
			name = "val";
			// The XML text comes from the enum's attribute string rather than from the enum's
			// ToString.
			value = XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
			partManager.XmlWriteManager.WriteAttribute(name, value);
		}


		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}


		#endregion

	}

}
