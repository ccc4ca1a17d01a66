/*
 * Holds the parts of one error bar definition and fills them by id through SetProperty: direction,
 * bar type, value type, the end cap flag, plus and minus data sources, a fixed value, shape
 * properties and extensions. Each part is a wrapper object such as CT_ErrDir or CT_NumDataSource,
 * so a part that no call has set stays null.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
  internal class CT_ErrBars : ISupportSetProperty
  {
    private CT_ErrDir errDirField;
    private CT_ErrBarType errBarTypeField;
    private CT_ErrValType errValTypeField;
    private CT_Boolean noEndCapField;
    /// <summary>
    /// Plus and Minus share the type CT_NumDataSource and are told apart only by their ids, 1239
    /// and 1016.
    /// </summary>
    private CT_NumDataSource plusField;
    private CT_NumDataSource minusField;
    private CT_Double valField;
    private CT_ShapeProperties_DML spPrField;
    private List<CT_Extension> extLstField;

    public CT_ErrDir ErrDir
    {
      get
      {
        return this.errDirField;
      }
      set
      {
        this.errDirField = value;
      }
    }

    public CT_ErrBarType ErrBarType
    {
      get
      {
        return this.errBarTypeField;
      }
      set
      {
        this.errBarTypeField = value;
      }
    }

    public CT_ErrValType ErrValType
    {
      get
      {
        return this.errValTypeField;
      }
      set
      {
        this.errValTypeField = value;
      }
    }

    public CT_Boolean NoEndCap
    {
      get
      {
        return this.noEndCapField;
      }
      set
      {
        this.noEndCapField = value;
      }
    }

    public CT_NumDataSource Plus
    {
      get
      {
        return this.plusField;
      }
      set
      {
        this.plusField = value;
      }
    }

    public CT_NumDataSource Minus
    {
      get
      {
        return this.minusField;
      }
      set
      {
        this.minusField = value;
      }
    }

    public CT_Double Val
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
      // Each id maps to exactly one property, and a later call with the same id replaces the
      // earlier object. The as cast turns a value of another type into null, which clears that
      // property, and ids not listed here are ignored. For id 601 the value is taken as
      // CT_ExtensionList and then cast to List<CT_Extension>.
      switch ((int) propId)
      {
        case 589:
          this.ErrBarType = value as CT_ErrBarType;
          break;
        case 591:
          this.ErrDir = value as CT_ErrDir;
          break;
        case 592:
          this.ErrValType = value as CT_ErrValType;
          break;
        case 601:
          this.ExtLst = (List<CT_Extension>) (value as CT_ExtensionList);
          break;
        case 1016:
          this.Minus = value as CT_NumDataSource;
          break;
        case 1061:
          this.NoEndCap = value as CT_Boolean;
          break;
        case 1239:
          this.Plus = value as CT_NumDataSource;
          break;
        case 1570:
          this.SpPr = value as CT_ShapeProperties_DML;
          break;
        case 1821:
          this.Val = value as CT_Double;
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
