/*
 * Converts a chart element's single enumerated "val" attribute to and from ST_AxPos. Read scans
 * the attributes of the element the read manager is positioned on and hands back the parsed value
 * through an out parameter. Write opens an element with the "c" prefix and emits that value as
 * "val". The Val property can hold the value between the two, but neither static method reads or
 * sets it.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_AxPos
	/// </summary>
	internal class CT_AxPos
	{
		#region Properties

		private ST_AxPos valField;
		public ST_AxPos Val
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

		internal static void Read(XmlPartManagerBase partManager, out ST_AxPos val)
		{
			// Starting from ST_AxPos.b means an element with no "val" attribute still yields that
			// value.
			val = ST_AxPos.b;

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				// Matching on the strict qualified name means only an attribute that resolves to
				// exactly "val" is taken; every other attribute falls through the switch.
				string name = qni.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name)
				{
					case "val":
						// If "val" occurs more than once, the loop overwrites val each time, so
						// the last one wins.
						val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_AxPos>(av.Value, ST_AxPos.b); // by default
						break;

				}
			}


		}

		// write
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_AxPos val)
		{
			// start element
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = null;
			string name = null; // without qualification

			// val
			name = "val";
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
