/*
 * Adapts a global filter to the filter-editor snapshot API for a flat list of values. Each entry
 * in values and selectedFilterValues is a GlobalFilterValue, and entries are matched by their
 * Label text. CreateSelectedItems rebuilds selectedFilterValues from the filter's own selection
 * (tabular or XMLA), or from the whole value list when allItemsSelected is set. The checked-state
 * and lookup methods then read that list. Setting allItemsSelected makes every checked-state query
 * return checked.
 */
namespace Infragistics
{
  using System;
  using System.Collections.Generic;
  using Infragistics.ReportPlus.DashboardModel;
  using Infragistics.ReportPlus.DataLayer.Api;
  using Infragistics.ReportPlus.DataLayer;

  public class GlobalFilterSnapshot : FilterInfoSnapshot
  {
    public GlobalFilter filter;

    public GlobalFilterSnapshot () { }

    public GlobalFilterSnapshot (GlobalFilterSnapshot from) : base (from)
    {
      // Clone relies on this constructor; the filter goes through FiltersUtility.CloneGlobalFilter
      // and the rest of the state through the base copy constructor.
      this.filter = FiltersUtility.CloneGlobalFilter (from.filter);
    }

    public override FilterInfoSnapshot Clone ()
    {
      return new GlobalFilterSnapshot (this);
    }

    public override Object GetFilter ()
    {
      return this.filter;
    }

    public override void SetFilter (Object filterObject)
    {
      this.filter = (GlobalFilter)filterObject;
    }

    public override String GetFilterValueStringAt (int valueIndex)
    {
      return ((GlobalFilterValue)((List<object>)this.values)[valueIndex]).Label;
    }

    public override String GetFilterValueString (Object filterValue)
    {
      return ((GlobalFilterValue)filterValue).Label;
    }

    public override CPCheckedState GetCheckedStateAt (int valueIndex)
    {
      GlobalFilterValue filterValue = ((GlobalFilterValue)((List<object>)this.values)[valueIndex]);
      return GetCheckedState ((Object)filterValue);
    }

    /// <summary>
    /// Matching is by label, so two values with the same Label both report checked once either is
    /// selected. For example, with selected labels "East" and "West", a value labelled "West" gives
    /// checked after two comparisons.
    /// </summary>
    public override CPCheckedState GetCheckedState (object filterValue)
    {
      if (this.allItemsSelected) {
        return CPCheckedState.CheckedState_Checked;
      }

      var gfValue = (GlobalFilterValue)filterValue;
      for (var i = 0; i < ((List<object>)this.selectedFilterValues).Count; i++) {
        if (this.GetSelectedItemName (i) == gfValue.Label) {
          return CPCheckedState.CheckedState_Checked;
        }
      }

      return CPCheckedState.CheckedState_Unchecked;
    }

    public override String GetSelectedItemName (int valueIndex)
    {
      return ((GlobalFilterValue)((List<object>)this.selectedFilterValues)[valueIndex]).Label;
    }

    /// <summary>
    /// The index is resolved against selectedFilterValues or values depending on
    /// useSelectedItemsOnly. The method then returns the selected entry with the same label, or
    /// null when that value is not selected.
    /// </summary>
    public override Object GetSelectedItem (int index, bool useSelectedItemsOnly)
    {
      GlobalFilterValue valueToCheck = useSelectedItemsOnly ?
                                       (GlobalFilterValue)((List<object>)this.selectedFilterValues)[index]
                                     : (GlobalFilterValue)((List<object>)this.values)[index];
      for (var i = 0; i < ((List<object>)this.selectedFilterValues).Count; i++) {
        if (this.GetSelectedItemName (i) == valueToCheck.Label) {
          return ((List<object>)this.selectedFilterValues)[i];
        }
      }

      return null;
    }

    public override void CreateSelectedItems ()
    {
      ((List<object>)this.selectedFilterValues).Clear ();
      // With allItemsSelected, the cleared list is replaced by a copy of values, so every value
      // counts as selected.
      if (this.allItemsSelected)
      {
        this.selectedFilterValues = ArrayUtility.CopyCPList (this.values);
      }
      else
      {
        if (this.filter is TabularGlobalFilter)
        {
          var filter = (TabularGlobalFilter)this.filter;
          // When isTruncated is set, selected entries are built straight from the filter's
          // SelectedItems instead of being matched against values. Each is labelled with the
          // string form of its SelectedFieldName value and carries all its field values.
          if (this.isTruncated)
          {
            for (var i = 0; i < filter.SelectedItems.Count; i++)
            {
              var gfValue = new GlobalFilterValue();
              var keyValues = filter.SelectedItems[i].FieldValues;
              gfValue.Label = keyValues.GetObjectValue (filter.SelectedFieldName).ToString();
              gfValue.Values = keyValues;
              ((List<object>)this.selectedFilterValues).Add (gfValue);
            }
          }
          else
          {
            // Otherwise only values that FiltersUtility reports as selected are kept, in the order
            // of values.
            for (var i = 0; i < ((List<object>)this.values).Count; i++)
            {
              GlobalFilterValue gfValue = (GlobalFilterValue)((List<object>)this.values)[i];
              if (FiltersUtility.IsGlobalFilterValueSelected (gfValue, filter.SelectedItems, filter.SelectedFieldName))
              {
                ((List<object>)this.selectedFilterValues).Add (gfValue);
              }
            }
          }
        }

        // The tabular and XMLA checks are independent; a filter of neither type leaves the
        // selection empty.
        if (this.filter is XmlaGlobalFilter)
        {
          var filter = (XmlaGlobalFilter)this.filter;
          // The XMLA selection is gathered into a CPList because that is the list type the
          // hierarchical selection check takes.
          var selItems = new CPList();
          for (var i = 0; i < filter.SelectedItems.Count; i++)
          {
            ((List<object>)selItems).Add (filter.SelectedItems[i]);
          }

          for (var i = 0; i < ((List<object>)this.values).Count; i++)
          {
            GlobalFilterValue gfValue = (GlobalFilterValue)((List<object>)this.values)[i];
            if (FiltersUtility.IsHierarchicalGlobalFilterValueSelected (filter, gfValue, selItems))
            {
              ((List<object>)this.selectedFilterValues).Add (gfValue);
            }
          }
        }
      }

      // The base step runs only after selectedFilterValues is fully rebuilt.
      base.CreateSelectedItems();
    }

    public override Object CreateSelectedItem (FilterEditorCellInfo info)
    {
      var filterValue = (GlobalFilterValue)this.FindFilterValue (info.text);
      info.displayedItem = filterValue;
      return filterValue;
    }

    /// <summary>
    /// Returns the first value whose Label equals name exactly, or null. CreateSelectedItem uses it
    /// to resolve editor cell text.
    /// </summary>
    public override Object FindFilterValue (String name)
    {
      for (var i = 0; i < ((List<object>)this.values).Count; i++)
      {
        GlobalFilterValue gfValue = (GlobalFilterValue)((List<object>)this.values)[i];
        if (gfValue.Label == name)
        {
          return gfValue;
        }
      }

      return null;
    }
  }
}
