/*
 * Holds the numeric source of a chart value, either as a reference (NumRef) or as literal data
 * (NumLit), each filled by its id through SetProperty. Item is a separate slot that SetProperty
 * does not touch.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_NumDataSource : ISupportSetProperty
  {
    private object itemField;

    public object Item
    {
      get
      {
        return this.itemField;
      }
      set
      {
        this.itemField = value;
      }
    }

    public CT_NumRef NumRef { get; set; }

    public CT_NumData NumLit { get; set; }

    void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
    {
      // Id 1092 sets NumLit and id 1095 sets NumRef. Other ids are ignored, and a value of the
      // wrong type becomes null through the as cast.
      switch ((int) propId)
      {
        case 1092:
          this.NumLit = value as CT_NumData;
          break;
        case 1095:
          this.NumRef = value as CT_NumRef;
          break;
      }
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
