/*
 * Reads and writes the val attribute of a gap amount element as an unsigned 16-bit number. Read
 * parses val with the invariant culture and Write formats it the same way, so the text does not
 * depend on the machine's regional settings.
 */
using System.Globalization;
using Debug = Infragistics.Reveal.Documents.Core.Debug;

using OX = Infragistics.Reveal.Documents.OfficeOpenXml.Core.
PartManagers;
using NM = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using s = Infragistics.Reveal.Documents.OfficeOpenXml.Core;




namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class CT_GapAmount
	{
		#region Constructors

		#endregion

		#region Properties






		public ushort Val { get; set; }

		#endregion


		#region Defaults
		internal const ushort DefaultVal = 150;
		#endregion

		#region Read

		internal static void Read(OX.XmlPartManagerBase partManager, out ushort val)
		{
			// Without a val attribute Read returns 0, not DefaultVal.
			val = 0; // default

			foreach (s.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attrName = attr.AttributeName;
				var qName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qName)
				{
					case "val":
						// ushort.Parse throws for text that is not a whole number or that lies
						// outside 0 to 65535, such as 70000.
						val = ushort.Parse(attr.Value, CultureInfo.InvariantCulture);
						break;
				}

			}

		}

		#endregion

		#region Write

		internal static void Write(OX.XmlPartManagerBase partManager, string elementName, ushort val)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = default(string);
			string name = default(string);

			name = "val";
			value = val.ToString(CultureInfo.InvariantCulture);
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
