/*
 * Holds a picture format enum and maps it to and from the val attribute of a chart element. Read
 * starts from stretch and parses val, with stretch as the fallback, whenever the current element
 * carries that attribute. Write opens the named element with the "c" namespace argument and writes
 * the enum's attribute string as val.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_PictureFormat
  {
    private ST_PictureFormat valField;

    public ST_PictureFormat Val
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

    internal static void Read(XmlPartManagerBase partManager, out ST_PictureFormat val)
    {
      // stretch is the result when val is absent, and it is also the fallback passed to
      // ParseAttributeEnumValue.
      val = ST_PictureFormat.stretch;
      foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
      {
        QualifiedNameInfo attributeName = attributeValue.AttributeName;
        switch (attributeName.GetStrictQualifiedName(((PartManagerBase) partManager).DocumentManager))
        {
          case "val":
            val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PictureFormat>(attributeValue.Value, ST_PictureFormat.stretch);
            break;
        }
      }
    }

    internal static void Write(XmlPartManagerBase partManager, string elementName, ST_PictureFormat val)
    {
      partManager.XmlWriteManager.WriteStartElement(elementName, "c");
      string enumString = (string) null;
      string attributeName = (string) null;
      attributeName = "val";
      // The attribute text comes from GetEnumAttributeString, which pairs with
      // ParseAttributeEnumValue in Read.
      enumString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_PictureFormat>(val);
      partManager.XmlWriteManager.WriteAttribute(attributeName, enumString);
    }

    public override string ToString()
    {
      Type type = this.GetType();
      if (!(type != (Type) null))
        return base.ToString();
      return type.Name;
    }
  }
}
