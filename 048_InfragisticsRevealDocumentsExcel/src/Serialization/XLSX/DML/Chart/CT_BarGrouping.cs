/*
 * Reads and writes the val attribute of a bar grouping element as an ST_BarGrouping value. Read
 * scans the current element's attributes, ignores any whose strict qualified name is not val, and
 * parses that one. Write opens the element in the c prefix and writes the enum's attribute string
 * as val.
 */
using Debug = Infragistics.Reveal.Documents.Core.Debug;

using OX = Infragistics.Reveal.Documents.OfficeOpenXml.Core.
PartManagers;
using NM = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using s = Infragistics.Reveal.Documents.OfficeOpenXml.Core;




namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class CT_BarGrouping
	{
		#region Constructors

		#endregion

		#region Properties










		public ST_BarGrouping Val { get; set; }






		#endregion


		#region Defaults
		/// <summary>
		/// Read uses this value when the attribute is missing or cannot be parsed.
		/// </summary>
		internal const ST_BarGrouping DefaultVal = ST_BarGrouping.clustered;
		#endregion

		#region Read

		internal static void Read(OX.XmlPartManagerBase partManager, out ST_BarGrouping val)
		{
			val = DefaultVal; // default

			foreach (s.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attrName = attr.AttributeName;
				// The name is resolved through the document manager before the comparison, and
				// other attributes fall through the switch with val unchanged.
				var qName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qName)
				{










		case "val":
					// An unparsable value also falls back to the default.
					val = NM.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_BarGrouping>(attr.Value, DefaultVal);
			break;
	}
			}

		}

		#endregion

		#region Write

		internal static void Write(OX.XmlPartManagerBase partManager, string elementName, ST_BarGrouping val)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = default(string);
			string name = default(string);

			name = "val";
			// The enum is turned into its attribute text by the shared namespace helper, the
			// reverse of the parse in Read.
			value = NM.XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
			partManager.XmlWriteManager.WriteAttribute(name, value);

		}

		#endregion

		// to make debugging easier add a ToString override
		public override string ToString()
		{
			var type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
	}
}
