/*
 * Holds a small whole number and carries it to and from the val attribute of a chart element. Read
 * walks the current element's attributes and parses val as a byte. Write starts the named element
 * with the "c" namespace argument and writes the value in invariant decimal text.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_Period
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
      // An element without a val attribute yields 0.
      val = (byte) 0;
      foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
      {
        QualifiedNameInfo attributeName = attributeValue.AttributeName;
        switch (attributeName.GetStrictQualifiedName(((PartManagerBase) partManager).DocumentManager))
        {
          case "val":
            // byte.Parse throws on text outside 0 to 255 or on text that is not a whole number.
            // For example "3" gives 3, and "300" throws an OverflowException.
            val = byte.Parse(attributeValue.Value, (IFormatProvider) System.Globalization.CultureInfo.InvariantCulture);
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
      // Formatting through int with the invariant culture gives plain digits, so 12 becomes "12".
      str = ((int) val).ToString((IFormatProvider) System.Globalization.CultureInfo.InvariantCulture);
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
