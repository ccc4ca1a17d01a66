/*
 * Converts a chart element's enumerated "val" attribute to and from ST_TickLblPos. Read scans the
 * current element's attributes and returns the value through an out parameter. Write opens a
 * "c"-prefixed element and writes the enum's attribute string. DefaultVal gives other code a named
 * default of nextTo, and the Val property stores a value that these methods do not touch.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_TickLblPos
	/// </summary>
	internal class CT_TickLblPos
	{

        #region Constants

        internal const ST_TickLblPos DefaultVal = ST_TickLblPos.nextTo;

        #endregion Constants

		#region Properties

		private ST_TickLblPos valField;
		public ST_TickLblPos Val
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

		internal static void Read(XmlPartManagerBase partManager, out ST_TickLblPos val)
		{
			// Unlike DefaultVal, the value assumed here when "val" is absent is
			// ST_TickLblPos.high, and the same value is passed to the enum parser as its default.
			val = ST_TickLblPos.high; // by default

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				string name = qni.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name)
				{
					case "val":
						val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TickLblPos>(av.Value, ST_TickLblPos.high); // by default
						break;

				}
			}


		}

		// write
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_TickLblPos val)
		{
			// start element
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = null;
			string name = null; // without qualification

			// Val
			name = "val";
			value = XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
			partManager.XmlWriteManager.WriteAttribute(name, value);
		}
		#endregion


		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}

	}
}
