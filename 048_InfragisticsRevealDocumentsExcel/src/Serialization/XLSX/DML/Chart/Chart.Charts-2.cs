/*
 * Holds one double and carries it to and from the val attribute of a chart element. Read walks the
 * current element's attributes and parses val with the invariant culture. Write opens the named
 * element with the "c" namespace argument and writes val back in round-trip form, so a value that
 * is written and then read again keeps all its digits.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_PictureStackUnit
  {
    private double valField;

    public double Val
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

    internal static void Read(XmlPartManagerBase partManager, out double val)
    {
      // With no val attribute the result stays 0.0, and text that is not a number makes
      // double.Parse throw.
      val = 0.0;
      foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
      {
        QualifiedNameInfo attributeName = attributeValue.AttributeName;
        switch (attributeName.GetStrictQualifiedName(((PartManagerBase) partManager).DocumentManager))
        {
          case "val":
            val = double.Parse(attributeValue.Value, (IFormatProvider) CultureInfo.InvariantCulture);
            break;
        }
      }
    }

    internal static void Write(XmlPartManagerBase partManager, string elementName, double val)
    {
      partManager.XmlWriteManager.WriteStartElement(elementName, "c");
      string stringData = (string) null;
      string attributeName = (string) null;
      attributeName = "val";
      // The "R" format with the invariant culture writes '.' as the decimal point and enough
      // digits to parse back to the same double; for example 0.1 is written as "0.1".
      stringData = val.ToString("R", (IFormatProvider) CultureInfo.InvariantCulture);
      partManager.XmlWriteManager.WriteAttribute(attributeName, stringData);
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
