/*
 * Holds an error bar value type enum and maps it to and from the val attribute of a chart element.
 * Read scans the current element's attributes and uses DefaultVal both as its starting value and
 * as its parse fallback, so the two cannot drift apart. Write starts the named element with the
 * "c" namespace argument and writes the enum's attribute string.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_ErrValType
  {
    /// <summary>
    /// DefaultVal is fixedVal, and Read falls back to it.
    /// </summary>
    internal const ST_ErrValType DefaultVal = ST_ErrValType.fixedVal;
    private ST_ErrValType valField;

    public ST_ErrValType Val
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

    internal static void Read(XmlPartManagerBase partManager, out ST_ErrValType val)
    {
      // A missing or unparsable val gives DefaultVal.
      val = CT_ErrValType.DefaultVal;
      foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
      {
        QualifiedNameInfo attributeName = attributeValue.AttributeName;
        // Each attribute name is resolved through the document manager before it is compared.
        // Names other than "val" are skipped, and a later val overwrites an earlier one.
        switch (attributeName.GetStrictQualifiedName(((PartManagerBase) partManager).DocumentManager))
        {
          case "val":
            val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ErrValType>(attributeValue.Value, CT_ErrValType.DefaultVal);
            break;
        }
      }
    }

    internal static void Write(XmlPartManagerBase partManager, string elementName, ST_ErrValType val)
    {
      partManager.XmlWriteManager.WriteStartElement(elementName, "c");
      string enumString = (string) null;
      string attributeName = (string) null;
      attributeName = "val";
      // GetEnumAttributeString turns the enum member into the text that goes into the val
      // attribute; for fixedVal that text is whatever that helper returns.
      enumString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ErrValType>(val);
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
