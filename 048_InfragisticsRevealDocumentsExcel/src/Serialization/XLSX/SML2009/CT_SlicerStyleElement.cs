/*
 * Pairs a slicer style element type with an optional dxfId number and converts both to and from
 * XML attributes. Read returns the type, starting from unselectedItemWithData so that a missing
 * attribute yields that member. The dxfId stays null when its attribute is absent. Write starts an
 * element, writes dxfId only when present, and writes type on every call because it is not
 * nullable.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    ///<para>XML Path = '{SML-2007-3412BIS}slicerStyles/{SML-2007-3412BIS}slicerStyle/{SML-2007-3412BIS}slicerStyleElements/{SML-2007-3412BIS}slicerStyleElement'</para>
    /// </summary>
    internal class CT_SlicerStyleElement
    {

        /// <summary>
        /// Not nullable, so a new instance holds the enum's zero value until set; Read starts from
        /// unselectedItemWithData instead.
        /// </summary>
        private ST_SlicerStyleType typeField;

        private System.Nullable<uint> dxfIdField;

        public CT_SlicerStyleElement()
        {
        }

        public ST_SlicerStyleType Type
        {
            get
            {
                return this.typeField;
            }
            set
            {
                this.typeField = value;
            }
        }

        public System.Nullable<uint> DxfId
        {
            get
            {
                return this.dxfIdField;
            }
            set
            {
                this.dxfIdField = value;
            }
        }

		#region Serializtion-specific Code

		internal static void Read(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out ST_SlicerStyleType type, out System.Nullable<uint> dxfId)
		{
			// Starting here means an element with no type attribute reads as
			// unselectedItemWithData rather than as the enum's zero value.
			type = ST_SlicerStyleType.unselectedItemWithData;
			dxfId = default(System.Nullable<uint>);
			foreach (Documents.OfficeOpenXml.Core.AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Documents.OfficeOpenXml.Core.QualifiedNameInfo name_ = attributeValue.AttributeName;
				switch (name_.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case "type":  
						// unselectedItemWithData is passed as the fallback argument to the enum
						// parser.
						type = Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attributeValue.Value, ST_SlicerStyleType.unselectedItemWithData);
						break;
					case "dxfId":  
						// Parsed with the invariant culture. Text that is not a whole number
						// throws FormatException, and a value outside the uint range throws
						// OverflowException.
						dxfId = System.UInt32.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
				}
			}
		}

		/// <summary>
		/// The parameters run dxfId then type, the reverse of Read's out order.
		/// </summary>
		internal static void Write(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<uint> dxfId, ST_SlicerStyleType type)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string stringValue = null;
			string xmlName = null;
			if (dxfId.HasValue == true)
			{
				xmlName = "dxfId";
				stringValue = dxfId.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			// type has no null check, so every element written here carries a type attribute,
			// placed after dxfId when both are present.
			xmlName = "type";
			stringValue = Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(type);
			partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
		}

		#endregion  //Serializtion-specific Code
	}

}
