/*
 * Converts a chart element's enumerated "val" attribute to and from ST_Crosses. Read walks the
 * current element's attributes and returns the value through an out parameter. Write opens a
 * "c"-prefixed element and writes "val" from the enum's attribute string. The Val property is
 * separate storage that neither method touches.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_Crosses
	/// </summary>
	internal class CT_Crosses
	{
		#region Properties

		private ST_Crosses valField;
		public ST_Crosses Val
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

		internal static void Read(XmlPartManagerBase partManager, out ST_Crosses val)
		{
			// An element without a "val" attribute reads as ST_Crosses.autoZero.
			val = ST_Crosses.autoZero;

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				string name = qni.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name)
				{
					case "val":
						// ST_Crosses.autoZero is also passed as the default argument to the enum
						// parser, matching the starting value above.
						val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_Crosses>(av.Value, ST_Crosses.autoZero);
						break;

				}
			}


		}

		// write
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_Crosses val)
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
