/*
 * Converts a chart element's val attribute to and from the ST_BuiltInUnit enumeration, working on
 * a bare enum value rather than on an instance. Read scans the attributes of the element the
 * reader is on and parses the one named val. Write opens an element with the given name under the
 * c prefix and writes val as the enum's attribute text.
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
 
    // CT_BuiltInUnit  
	internal class CT_BuiltInUnit
	{
		
		private ST_BuiltInUnit valField;
 
		public CT_BuiltInUnit()
		{
		}

		/// <remarks/>
		internal const ST_BuiltInUnit DefaultVal = ST_BuiltInUnit.thousands;
		/// <remarks/>
		public ST_BuiltInUnit Val 
		{
			get { return this.valField; }
			set { this.valField = value; }
		}
 
		#region ReadElementBaseMethod
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out ST_BuiltInUnit val)
{
			// With no val attribute the result stays hundreds, and the same value is passed to the
			// parser as its second argument.
			val = ST_BuiltInUnit.hundreds;
			foreach (var b in partManager.XmlReadManager.CurrentElementAttributes)
						{
							var c = b.AttributeName;
							// Attribute names are resolved to their strict qualified form through
							// the document manager and compared as exact strings, so any attribute
							// other than val is skipped.
							string localName = c.GetStrictQualifiedName(partManager.DocumentManager);
							switch ( localName )
							{
								case "val":
									val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_BuiltInUnit>(b.Value, ST_BuiltInUnit.hundreds);
									break;
							}
							
						}
		}
		#endregion
		#region WriteElementBaseMethod
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, ST_BuiltInUnit val)
{
		
			partManager.XmlWriteManager.WriteStartElement( elementName, "c" );
 
			string strVal = null;
			string localName = null;
			localName = "val";
			strVal = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_BuiltInUnit>(val);
			partManager.XmlWriteManager.WriteAttribute(localName, strVal );
		}
		#endregion

		public override string ToString()
		{
			return GetType() == null ? base.ToString() : GetType().Name;
		}
	}
}
