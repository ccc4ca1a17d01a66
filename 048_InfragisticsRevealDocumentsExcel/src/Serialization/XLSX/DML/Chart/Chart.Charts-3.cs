/*
 * Holds a data label position enum and maps it to and from the val attribute of a chart element.
 * Read starts from bestFit and replaces it only when it finds a val attribute among the current
 * element's attributes. Write opens the named element with the "c" namespace argument and writes
 * the string that GetEnumAttributeString gives for the enum.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_DLblPos
  {
    private ST_DLblPos valField;

    public ST_DLblPos Val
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

    internal static void Read(XmlPartManagerBase partManager, out ST_DLblPos val)
    {
      // bestFit serves twice: it is the result when val is absent, and it is the fallback handed
      // to ParseAttributeEnumValue.
      val = ST_DLblPos.bestFit;
      foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
      {
        QualifiedNameInfo attributeName = attributeValue.AttributeName;
        // Names are compared after GetStrictQualifiedName resolves them against the document
        // manager. Attributes other than val are ignored, and if val appears twice the last one
        // wins.
        switch (attributeName.GetStrictQualifiedName(((PartManagerBase) partManager).DocumentManager))
        {
          case "val":
            val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DLblPos>(attributeValue.Value, ST_DLblPos.bestFit);
            break;
        }
      }
    }

    internal static void Write(XmlPartManagerBase partManager, string elementName, ST_DLblPos val)
    {
      partManager.XmlWriteManager.WriteStartElement(elementName, "c");
      string enumString = (string) null;
      string attributeName = (string) null;
      attributeName = "val";
      enumString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_DLblPos>(val);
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
