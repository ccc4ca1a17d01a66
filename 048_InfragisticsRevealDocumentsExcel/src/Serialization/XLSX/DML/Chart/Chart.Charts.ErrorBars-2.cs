/*
 * Holds an error bar direction enum and maps it to and from the val attribute. Read loops over the
 * current element's attributes and keeps x unless it finds a val, which is parsed with x as the
 * fallback. Write starts the named element with the "c" namespace argument and writes the enum's
 * attribute string.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_ErrDir
  {
    private ST_ErrDir valField;

    public ST_ErrDir Val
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

    internal static void Read(XmlPartManagerBase partManager, out ST_ErrDir val)
    {
      // x is the result when the element carries no val attribute.
      val = ST_ErrDir.x;
      foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
      {
        QualifiedNameInfo attributeName = attributeValue.AttributeName;
        switch (attributeName.GetStrictQualifiedName(((PartManagerBase) partManager).DocumentManager))
        {
          case "val":
            val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ErrDir>(attributeValue.Value, ST_ErrDir.x);
            break;
        }
      }
    }

    internal static void Write(XmlPartManagerBase partManager, string elementName, ST_ErrDir val)
    {
      // Only the start tag and the val attribute are written here; this method does not end the
      // element.
      partManager.XmlWriteManager.WriteStartElement(elementName, "c");
      string enumString = (string) null;
      string attributeName = (string) null;
      attributeName = "val";
      enumString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ErrDir>(val);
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
