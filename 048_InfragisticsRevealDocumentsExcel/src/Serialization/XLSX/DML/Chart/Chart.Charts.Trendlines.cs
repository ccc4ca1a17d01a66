/*
 * Holds one trendline definition and fills its parts by id through SetProperty. The parts are a
 * name, shape properties, the trendline type, order and period, forward and backward extension,
 * intercept, the two display flags, a label and extensions. Numeric and flag settings are wrapper
 * objects (CT_Double, CT_Boolean, CT_Order, CT_Period), so an unset setting is null and not zero
 * or false.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_Trendline : ISupportSetProperty
  {
    private string nameField;
    private CT_ShapeProperties_DML spPrField;
    private CT_TrendlineType trendlineTypeField;
    private CT_Order orderField;
    private CT_Period periodField;
    /// <summary>
    /// Forward, Backward and Intercept share the type CT_Double and are distinguished only by their
    /// ids, 681, 91 and 840.
    /// </summary>
    private CT_Double forwardField;
    private CT_Double backwardField;
    private CT_Double interceptField;
    /// <summary>
    /// DispRSqr and DispEq share the type CT_Boolean and are set through ids 490 and 489.
    /// </summary>
    private CT_Boolean dispRSqrField;
    private CT_Boolean dispEqField;
    private CT_TrendlineLbl trendlineLblField;
    private List<CT_Extension> extLstField;

    public string Name
    {
      get
      {
        return this.nameField;
      }
      set
      {
        this.nameField = value;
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

    public CT_TrendlineType TrendlineType
    {
      get
      {
        return this.trendlineTypeField;
      }
      set
      {
        this.trendlineTypeField = value;
      }
    }

    public CT_Order Order
    {
      get
      {
        return this.orderField;
      }
      set
      {
        this.orderField = value;
      }
    }

    public CT_Period Period
    {
      get
      {
        return this.periodField;
      }
      set
      {
        this.periodField = value;
      }
    }

    public CT_Double Forward
    {
      get
      {
        return this.forwardField;
      }
      set
      {
        this.forwardField = value;
      }
    }

    public CT_Double Backward
    {
      get
      {
        return this.backwardField;
      }
      set
      {
        this.backwardField = value;
      }
    }

    public CT_Double Intercept
    {
      get
      {
        return this.interceptField;
      }
      set
      {
        this.interceptField = value;
      }
    }

    public CT_Boolean DispRSqr
    {
      get
      {
        return this.dispRSqrField;
      }
      set
      {
        this.dispRSqrField = value;
      }
    }

    public CT_Boolean DispEq
    {
      get
      {
        return this.dispEqField;
      }
      set
      {
        this.dispEqField = value;
      }
    }

    public CT_TrendlineLbl TrendlineLbl
    {
      get
      {
        return this.trendlineLblField;
      }
      set
      {
        this.trendlineLblField = value;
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
      // Each id stores into one property, and a later value for the same id replaces the earlier
      // one. An as cast that does not match the type stores null, and ids not listed are ignored.
      // Name, id 1045, is taken as a string.
      switch ((int) propId)
      {
        case 91:
          this.Backward = value as CT_Double;
          break;
        case 489:
          this.DispEq = value as CT_Boolean;
          break;
        case 490:
          this.DispRSqr = value as CT_Boolean;
          break;
        case 601:
          this.ExtLst = (List<CT_Extension>) (value as CT_ExtensionList);
          break;
        case 681:
          this.Forward = value as CT_Double;
          break;
        case 840:
          this.Intercept = value as CT_Double;
          break;
        case 1045:
          this.Name = value as string;
          break;
        case 1135:
          this.Order = value as CT_Order;
          break;
        case 1178:
          this.Period = value as CT_Period;
          break;
        case 1570:
          this.SpPr = value as CT_ShapeProperties_DML;
          break;
        case 1769:
          this.TrendlineLbl = value as CT_TrendlineLbl;
          break;
        case 1770:
          this.TrendlineType = value as CT_TrendlineType;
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
