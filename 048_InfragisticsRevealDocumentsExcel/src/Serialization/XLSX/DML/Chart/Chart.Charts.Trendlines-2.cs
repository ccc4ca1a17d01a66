/*
 * Holds a trendline type enum and maps it to and from the val attribute of a chart element. Read
 * scans the current element's attributes, resolves each name through the document manager, and
 * parses only val. Write starts the named element with the "c" namespace argument and writes the
 * enum's attribute string; it writes no other attributes or children.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_TrendlineType
  {
    /// <summary>
    /// DefaultVal is linear, and Read falls back to it. Code that relies on one may assume
    /// it matches the other.
    /// </summary>
    internal const ST_TrendlineType DefaultVal = ST_TrendlineType.linear;
    private ST_TrendlineType valField;

    public ST_TrendlineType Val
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

    /// <summary>
    /// A missing or unparsable val gives DefaultVal.
    /// </summary>
    internal static void Read(XmlPartManagerBase partManager, out ST_TrendlineType val)
    {
      val = CT_TrendlineType.DefaultVal;
      foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
      {
        QualifiedNameInfo attributeName = attributeValue.AttributeName;
        // Names are resolved with GetStrictQualifiedName before the comparison. Any name other
        // than "val" leaves the result untouched, and a second val replaces the first.
        switch (attributeName.GetStrictQualifiedName(((PartManagerBase) partManager).DocumentManager))
        {
          case "val":
            val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TrendlineType>(attributeValue.Value, CT_TrendlineType.DefaultVal);
            break;
        }
      }
    }

    internal static void Write(XmlPartManagerBase partManager, string elementName, ST_TrendlineType val)
    {
      partManager.XmlWriteManager.WriteStartElement(elementName, "c");
      string enumString = (string) null;
      string attributeName = (string) null;
      attributeName = "val";
      // The enum is turned into its attribute text by GetEnumAttributeString, which is the
      // counterpart of ParseAttributeEnumValue in Read.
      enumString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TrendlineType>(val);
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
