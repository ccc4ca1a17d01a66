/*
 * Reads and writes the val attribute of a bar direction element, converting between its text and
 * the ST_BarDir enum. Read scans the current element's attributes and parses the one whose strict
 * qualified name is val. Write opens the element in the c prefix and emits val from the enum.
 */
using Debug = Infragistics.Reveal.Documents.Core.Debug;

using OX = Infragistics.Reveal.Documents.OfficeOpenXml.Core.
PartManagers;
using NM = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using s = Infragistics.Reveal.Documents.OfficeOpenXml.Core;




namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class CT_BarDir
	{
		#region Constructors

		#endregion

		#region Properties










		public ST_BarDir Val { get; set; }






		#endregion


		#region Defaults
		internal const ST_BarDir DefaultVal = ST_BarDir.col;
		#endregion

		#region Read

		internal static void Read(OX.XmlPartManagerBase partManager, out ST_BarDir val)
		{
			// Read starts from bar, not from DefaultVal, so an element without a val attribute
			// yields bar.
			val = ST_BarDir.bar; // default

			foreach (s.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attrName = attr.AttributeName;
				var qName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qName)
				{










		case "val":
					// An unparsable value also gives bar.
					val = NM.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_BarDir>(attr.Value, ST_BarDir.bar);
			break;
	}
			}

		}

		#endregion

		#region Write

		internal static void Write(OX.XmlPartManagerBase partManager, string elementName, ST_BarDir val)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = default(string);
			string name = default(string);

			name = "val";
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
