/*
 * Converts a chart label-alignment val attribute to and from the ST_LblAlgn enumeration. Read
 * scans the attributes of the element the reader is on and parses the one named val. Write opens
 * an element with the given name under the c prefix and writes val as the enum's attribute text.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	using System.ComponentModel.Design.Serialization;
	using System.Xml.Serialization;
	using Infragistics.Reveal.Documents.Excel.Serialization.Save;
	using Infragistics.Reveal.Documents.Excel.Serialization.Utilities;
	using Infragistics.Reveal.Documents.Excel.Serialization.Read;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
 
    // CT_LblAlgn  
	internal class CT_LblAlgn
	{
		
		private ST_LblAlgn valField;
		
		/// <remarks/>
		public ST_LblAlgn Val 
		{
			get { return this.valField; }
			set { this.valField = value; }
		}
 
		#region ReadElementBaseMethod
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out ST_LblAlgn val)

		{
			// ctr is the result when no val attribute is present, and it is also passed to the
			// parser as its second argument.
			val = ST_LblAlgn.ctr;
			foreach (var b in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var c = b.AttributeName;
				// Names are matched in their strict qualified form, so any attribute other than an
				// exact val is skipped.
				string localName = c.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case "val":
						val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_LblAlgn>(b.Value, ST_LblAlgn.ctr);
						break;
				}

			}
		}
		#endregion
		#region WriteElementBaseMethod
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, ST_LblAlgn val)

		{

			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string strVal = null;
			string localName = null;
			localName = "val";
			// val is always written, including when it equals ctr, the value Read assumes for a
			// missing attribute.
			strVal = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_LblAlgn>(val);
			partManager.XmlWriteManager.WriteAttribute(localName, strVal);
		}
		#endregion

		public override string ToString()
		{
			return GetType() == null ? base.ToString() : GetType().Name;
		}
	}
}
