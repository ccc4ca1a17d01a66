/*
 * Holds a small whole number and maps it to and from the val attribute of a chart element. Read
 * parses val as a byte with the invariant culture. Write opens the named element with the "c"
 * namespace argument and writes the number in decimal.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_Order
  {
    internal const byte DefaultVal = (byte) 2;
    private byte valField;

    public byte Val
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

    internal static void Read(XmlPartManagerBase partManager, out byte val)
    {
      // When no val attribute is present the result is 0.
      val = (byte) 0;
      foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
      {
        QualifiedNameInfo attributeName = attributeValue.AttributeName;
        switch (attributeName.GetStrictQualifiedName(((PartManagerBase) partManager).DocumentManager))
        {
          case "val":
            // byte.Parse accepts only whole numbers from 0 to 255. For example "2" gives 2, while
            // "256" or "1.5" throws.
            val = byte.Parse(attributeValue.Value, (IFormatProvider) CultureInfo.InvariantCulture);
            break;
        }
      }
    }

    internal static void Write(XmlPartManagerBase partManager, string elementName, byte val)
    {
      partManager.XmlWriteManager.WriteStartElement(elementName, "c");
      string str = (string) null;
      string attributeName = (string) null;
      attributeName = "val";
      // The byte is widened to int before it is formatted, so the value 2 is written as "2".
      str = ((int) val).ToString((IFormatProvider) CultureInfo.InvariantCulture);
      partManager.XmlWriteManager.WriteAttribute(attributeName, str);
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
