/*
 * Holds an error bar type enum and maps it to and from the val attribute of a chart element. Read
 * keeps both unless it finds a val attribute, and then it parses that value with both as the
 * fallback. Write opens the named element with the "c" namespace argument and writes the enum's
 * attribute string as val.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_ErrBarType
  {
    /// <summary>
    /// Read writes the literal both rather than using this constant, both as its starting result
    /// and as its parse fallback. Changing DefaultVal alone therefore leaves Read's behaviour as it
    /// is.
    /// </summary>
    internal const ST_ErrBarType DefaultVal = ST_ErrBarType.both;
    private ST_ErrBarType valField;

    public ST_ErrBarType Val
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

    internal static void Read(XmlPartManagerBase partManager, out ST_ErrBarType val)
    {
      val = ST_ErrBarType.both;
      foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
      {
        QualifiedNameInfo attributeName = attributeValue.AttributeName;
        // Only a name that resolves to "val" changes the result, and a repeated val leaves the
        // last parsed value.
        switch (attributeName.GetStrictQualifiedName(((PartManagerBase) partManager).DocumentManager))
        {
          case "val":
            val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ErrBarType>(attributeValue.Value, ST_ErrBarType.both);
            break;
        }
      }
    }

    internal static void Write(XmlPartManagerBase partManager, string elementName, ST_ErrBarType val)
    {
      partManager.XmlWriteManager.WriteStartElement(elementName, "c");
      string enumString = (string) null;
      string attributeName = (string) null;
      attributeName = "val";
      enumString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ErrBarType>(val);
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
