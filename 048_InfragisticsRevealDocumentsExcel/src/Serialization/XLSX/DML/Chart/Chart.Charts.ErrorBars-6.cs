/*
 * Holds cached numeric points together with a format code, a point count and extensions, filled by
 * id through SetProperty, and serves them as x values through IProvideXValuesData. GetValues
 * passes PtCount and Pt to CT_StrData.GetValuesHelper and then parses each item that helper
 * returns into a double. Callers therefore get one boxed double for each returned item.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_NumData : ISupportSetProperty, IProvideXValuesData
  {
    private string formatCodeField;
    private CT_UnsignedInt ptCountField;
    private List<CT_NumVal> ptField;
    private List<CT_Extension> extLstField;

    public string FormatCode
    {
      get
      {
        return this.formatCodeField;
      }
      set
      {
        this.formatCodeField = value;
      }
    }

    public CT_UnsignedInt PtCount
    {
      get
      {
        return this.ptCountField;
      }
      set
      {
        this.ptCountField = value;
      }
    }

    public List<CT_NumVal> Pt
    {
      get
      {
        return this.ptField;
      }
      set
      {
        this.ptField = value;
      }
    }

    public List<CT_Extension> ExtLst
    {
      get
      {
        return this.extLstField;
      }
      set
      {
        this.extLstField = value;
      }
    }

    public void SetProperty(ElementPropertyIds propId, object value)
    {
      switch ((int) propId)
      {
        // Id 1277 appends one point to Pt instead of replacing the list, so repeated calls build
        // the points in arrival order. Pt must already hold a list before that id arrives.
        case 601:
          this.ExtLst = (List<CT_Extension>) (value as CT_ExtensionList);
          break;
        case 673:
          this.FormatCode = value as string;
          break;
        case 1277:
          this.Pt.Add(value as CT_NumVal);
          break;
        case 1278:
          this.PtCount = value as CT_UnsignedInt;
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

    void IProvideXValuesData.GetIndexAndValue(object item, out int index, out object value)
    {
      // The item is taken as a CT_NumVal. Its Idx becomes the index and its V the value.
      CT_NumVal ctNumVal = item as CT_NumVal;
      index = (int) ctNumVal.Idx;
      value = ctNumVal.V;
    }

    object[] IProvideXValuesData.GetValues()
    {
      object[] valuesHelper = CT_StrData.GetValuesHelper(this, this.PtCount, this.Pt);
      List<object> objectList = new List<object>(valuesHelper.Length);
      foreach (object item in valuesHelper)
      {
        string str = item as string;
        double result = 0.0;
        // Float with AllowThousands accepts text such as " -1,234.5e0 ", which gives -1234.5. When
        // TryParse fails, as it does for a null or non-numeric item, it sets result to 0, so that
        // entry becomes 0.0.
        double.TryParse(str, NumberStyles.Float | NumberStyles.AllowThousands, (IFormatProvider) CultureInfo.InvariantCulture, out result);
        objectList.Add((object) result);
      }
      return objectList.ToArray();
    }
  }
}
