/*
 * Holds the parts of a trendline label: layout, text, number format, shape and text properties,
 * and extensions. SetProperty fills each part by its id, and a part that no call has set stays
 * null.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_TrendlineLbl : ISupportSetProperty
  {
    private CT_Layout layoutField;
    private CT_Tx txField;
    private CT_NumFmt_Chart numFmtField;
    private CT_ShapeProperties_DML spPrField;
    private CT_TextBody_DML txPrField;
    private List<CT_Extension> extLstField;

    public CT_Layout Layout
    {
      get
      {
        return this.layoutField;
      }
      set
      {
        this.layoutField = value;
      }
    }

    public CT_Tx Tx
    {
      get
      {
        return this.txField;
      }
      set
      {
        this.txField = value;
      }
    }

    public CT_NumFmt_Chart NumFmt
    {
      get
      {
        return this.numFmtField;
      }
      set
      {
        this.numFmtField = value;
      }
    }

    public CT_ShapeProperties_DML SpPr
    {
      get
      {
        return this.spPrField;
      }
      set
      {
        this.spPrField = value;
      }
    }

    public CT_TextBody_DML TxPr
    {
      get
      {
        return this.txPrField;
      }
      set
      {
        this.txPrField = value;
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
      // Id 876 sets Layout, 1776 sets Tx, 1088 sets NumFmt, 1570 sets SpPr, 1783 sets TxPr and 601
      // sets ExtLst. A repeated id replaces the earlier value, and an unknown id is ignored.
      // Because each value goes through an as cast, a value of the wrong type leaves the property
      // null.
      switch ((int) propId)
      {
        case 601:
          // The value is taken as CT_ExtensionList and then cast to List<CT_Extension> before it
          // is stored.
          this.ExtLst = (List<CT_Extension>) (value as CT_ExtensionList);
          break;
        case 876:
          this.Layout = value as CT_Layout;
          break;
        case 1088:
          this.NumFmt = value as CT_NumFmt_Chart;
          break;
        case 1570:
          this.SpPr = value as CT_ShapeProperties_DML;
          break;
        case 1776:
          this.Tx = value as CT_Tx;
          break;
        case 1783:
          this.TxPr = value as CT_TextBody_DML;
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
