/*
 * Builds and serves filter-editor snapshots for a quick filter on a single field, whose values are
 * FilterValue entries matched by Name. Two factory methods turn a column spec or an editor field
 * wrapper into a snapshot, creating a default filter when the source has none. Both finish in
 * SetSnapshotDefaults, which sets the editor flags and links the dashboard and widget. When
 * filterField is set, its Filter is the one GetFilter, SetFilter and CreateSelectedItems use; the
 * filter field is used only without a filterField. CreateSelectedItems fills selectedFilterValues,
 * which the checked-state and lookup methods read by name.
 */
namespace Infragistics
{
  using System;
  using System.Collections.Generic;
  using Infragistics.ReportPlus.DashboardModel;
  using Infragistics.ReportPlus.DataLayer;

  public class QuickFilterSnapshot : FilterInfoSnapshot
  {
    public Filter filter;
    public Field filterField;
    /// <summary>
    /// Holds either a QuickFilter or an XmlaDimensionElement, depending on how the snapshot was
    /// created.
    /// </summary>
    public Object filterRef;

    public QuickFilterSnapshot ()
    {
      this.allowMultipleSelection = true;
      this.allowEmptySelection = true;
    }

    public QuickFilterSnapshot (QuickFilterSnapshot from) : base (from)
    {
      // filterField is rebuilt through the Field copy constructor only when present; filterRef and
      // filter go through FiltersUtility.
      if (from.filterField != null)
      {
        this.filterField = new Field (from.filterField);
      }

      this.filterRef = FiltersUtility.CloneFilterRef (from.filterRef);

      this.filter = FiltersUtility.CloneFilter (from.filter);
    }

    /// <summary>
    /// dashboard must be non-null, since SetSnapshotDefaults reads its ThemeId.
    /// </summary>
    public static QuickFilterSnapshot CreateFromColumnSpec (BaseColumnSpec spec, IDashboardDocument dashboard, Widget widget)
    {
      XmlaDimensionElement elementRef = null;
      var filterRef = new QuickFilter();
      filterRef.FieldName = spec.Identifier;
      filterRef.IsDynamic = true;

      var filter = spec.Filter;
      // Without a filter on the spec, one is made in one of three ways. A dimension column with an
      // XMLA element gets an XMLA default. A spec with no tabular field gets a default on a new
      // Field built from its label, name, type, formatting and sorting. Otherwise the default is
      // built on the spec's tabular field.
      if (filter == null)
      {
        if (spec is DimensionColumnSpec && ((DimensionColumnSpec)spec).XmlaElement != null)
        {
          elementRef = ((DimensionColumnSpec)spec).XmlaElement;
          filter = DashboardModelUtils.CreateDefaultXmlaFilter (elementRef).Filter;
        }
        else
        {
          if (spec.TabularField == null)
          {
            var columnField = new Field
            {
              FieldLabel = spec.Label,
              FieldName = spec.Identifier,
              ConditionalFormatting = spec.ConditionalFormatting,
              FieldType = spec.Type,
              Sorting = spec.Sorting,
              UserCaption = spec.UserCaption,
            };

            filter = columnField.Filter = DashboardModelUtils.CreateDefaultFilter (columnField);
          }
          else
          {
            filter = DashboardModelUtils.CreateDefaultFilter (spec.TabularField);
          }
        }
      }

      var snapshot = new QuickFilterSnapshot();
      // The XMLA element replaces the QuickFilter reference only when it was used to create the
      // default filter. A spec that carries its own filter always gets the QuickFilter.
      snapshot.filterRef = elementRef == null ? (Object)filterRef : elementRef;
      snapshot.filter = filter;
      snapshot.filterName = spec.Identifier;
      snapshot.colSpec = spec;
      // Time counts as a date filter as well, and also sets isTimeFilter.
      snapshot.isDateFilter = spec.Type == DashboardDataType.Date ||
                              spec.Type == DashboardDataType.DateTime ||
                              spec.Type == DashboardDataType.Time;
      snapshot.isTimeFilter = spec.Type == DashboardDataType.Time;
      if (spec.TabularField != null)
      {
        snapshot.filterField = spec.TabularField;
        // The tabular field becomes filterField in every case, but its Filter is overwritten only
        // when the spec sits in the filters section. Elsewhere GetFilter returns whatever filter
        // the field already carries.
        if (spec.Location.Equals (VisualizationDataSpec.FiltersSection))
        {
          snapshot.filterField.Filter = filter;
        }
      }

      QuickFilterSnapshot.SetSnapshotDefaults (snapshot, dashboard, widget);
      return snapshot;
    }

    /// <summary>
    /// Unlike the column-spec path, filterField is always a new Field built from the wrapper's
    /// label, name and type, and the chosen filter is attached to it. GetFilter therefore returns
    /// that filter.
    /// </summary>
    public static QuickFilterSnapshot CreateFromFieldWrapper (RPEditorFieldWrapper wrapper, IDashboardDocument dashboard, Widget widget)
    {
      var filterRef = new QuickFilter();
      filterRef.FieldName = wrapper.Name;
      filterRef.IsDynamic = true;
      var snapshot = new QuickFilterSnapshot();

      var filter = wrapper.Filter;
      var field = new Field();
      field.FieldLabel = wrapper.Label;
      field.FieldName = wrapper.Name;
      field.FieldType = wrapper.Type;

      if (filter == null)
      {
        if (wrapper is RPEditorXMLADimensionFieldWrapper)
        {
          filter = field.Filter = DashboardModelUtils.CreateDefaultXmlaFilter (((RPEditorXMLADimensionFieldWrapper)wrapper).XmlaElement).Filter;
        }
        else
        {
          filter = field.Filter = DashboardModelUtils.CreateDefaultFilter (field);
        }
        snapshot.filterField = field;
      }

      // When the wrapper already had a filter, the new field is assigned here instead of in the
      // branch above.
      if (snapshot.filterField == null)
      {
        snapshot.filterField = field;
      }

      {
        // XMLA dimension wrappers reference their element; all other wrappers use the QuickFilter
        // built above.
        if (wrapper is RPEditorXMLADimensionFieldWrapper)
        {
          snapshot.filterRef = ((RPEditorXMLADimensionFieldWrapper)wrapper).XmlaElement;
        }
        else
        {
          snapshot.filterRef = filterRef;
        }
      }
      snapshot.filter = filter;
      snapshot.filterField.Filter = filter;
      snapshot.filterName = wrapper.Name;
      snapshot.fieldWrapper = wrapper;
      snapshot.isDateFilter = wrapper.Type == DashboardDataType.Date ||
                              wrapper.Type == DashboardDataType.DateTime ||
                              wrapper.Type == DashboardDataType.Time;
      snapshot.isTimeFilter = wrapper.Type == DashboardDataType.Time;

      QuickFilterSnapshot.SetSnapshotDefaults (snapshot, dashboard, widget);
      return snapshot;
    }

    /// <summary>
    /// snapshot.filter and dashboard must be non-null, since both are dereferenced.
    /// </summary>
    private static void SetSnapshotDefaults (QuickFilterSnapshot snapshot, IDashboardDocument dashboard, Widget widget)
    {
      // allItemsSelected starts as true. The condition below clears it when the filter's type is
      // anything other than None and the selected-values count check holds.
      snapshot.allItemsSelected = true;
      if (snapshot.filter.SelectedValues.Count >= 0 && snapshot.filter.FilterType != DashboardFilterEnumType.None)
      {
        snapshot.allItemsSelected = false;
      }

      // dateRange is derived only for date, date-time and time fields.
      if (snapshot.isDateFilter)
      {
        snapshot.dateRange = FiltersUtility.GetDateRangeFromFilter (snapshot.filter);
      }

      snapshot.allowEmptySelection = true;
      snapshot.allowMultipleSelection = true;
      snapshot.filterRangeText = NativeEMLocalizeUtil.Localize (EMLocalizationKeys.All);
      snapshot.dashboard = dashboard;
      snapshot.widget = widget;
      snapshot.themeId = dashboard.ThemeId;
      snapshot.isDynamic = true;
      snapshot.isGlobalFilter = false;
      snapshot.isInEditMode = true;
      snapshot.showSelectedItemsOnly = false;
    }

    public override FilterInfoSnapshot Clone ()
    {
      return new QuickFilterSnapshot (this);
    }

    /// <summary>
    /// Display name prefers the field, then the column spec's caption, then filterName.
    /// </summary>
    public override String GetFilterFriendlyName ()
    {
      if (this.filterField != null)
      {
        return DashboardModelUtils.GetFieldDisplayName (this.filterField);
      }
      else if (this.colSpec != null)
      {
        return this.colSpec.DisplayCaption;
      }

      return this.filterName;
    }

    public override Object GetFilter ()
    {
      if (this.filterField != null)
      {
        return this.filterField.Filter;
      }
      return this.filter;
    }

    public override void SetFilter (Object filterObject)
    {
      if (this.filterField != null)
      {
        this.filterField.Filter = (Filter)filterObject;
      }
      else
      {
        this.filter = (Filter)filterObject;
      }
    }

    public override Field GetFilterField ()
    {
      return this.filterField;
    }

    public override String GetFilterValueStringAt (int valueIndex)
    {
      return ((FilterValue)((List<object>)this.values)[valueIndex]).Name;
    }

    public override String GetFilterValueString (Object filterValue)
    {
      return ((FilterValue)filterValue).Name;
    }

    public override CPCheckedState GetCheckedStateAt (int valueIndex)
    {
      FilterValue filterValue = ((FilterValue)((List<object>)this.values)[valueIndex]);
      return GetCheckedState ((Object)filterValue);
    }

    /// <summary>
    /// A value is checked when allItemsSelected is set or any selected entry has the same Name;
    /// otherwise it is unchecked.
    /// </summary>
    public override CPCheckedState GetCheckedState (object filterValue)
    {
      if (this.allItemsSelected)
      {
        return CPCheckedState.CheckedState_Checked;
      }

      var fValue = (FilterValue)filterValue;
      for (var i = 0; i < ((List<object>)this.selectedFilterValues).Count; i++)
      {
        if (this.GetSelectedItemName (i) == fValue.Name)
        {
          return CPCheckedState.CheckedState_Checked;
        }
      }

      return CPCheckedState.CheckedState_Unchecked;
    }

    public override String GetSelectedItemName (int valueIndex)
    {
      return ((FilterValue)((List<object>)this.selectedFilterValues)[valueIndex]).Name;
    }

    /// <summary>
    /// With useSelectedItemsOnly, the entry is returned directly. Otherwise the value at index in
    /// values is looked up in the selection by name, giving null when it is not selected.
    /// </summary>
    public override Object GetSelectedItem (int index, bool useSelectedItemsOnly)
    {
      if (useSelectedItemsOnly)
      {
        return (FilterValue)((List<object>)this.selectedFilterValues)[index];
      }

      var valueToCheck = (FilterValue)((List<object>)this.values)[index];
      for (var i = 0; i < ((List<object>)this.selectedFilterValues).Count; i++)
      {
        if (this.GetSelectedItemName (i) == valueToCheck.Name)
        {
          return ((List<object>)this.selectedFilterValues)[i];
        }
      }

      return null;
    }

    public override void CreateSelectedItems ()
    {
      ((List<object>)this.selectedFilterValues).Clear();
      if (this.allItemsSelected)
      {
        this.selectedFilterValues = ArrayUtility.CopyCPList (this.values);
      }
      else
      {
        // Reads the field's filter when there is one, matching GetFilter.
        var filter = this.filterField != null ? this.filterField.Filter : this.filter;
        // With isTruncated, the filter's SelectedValues are copied in as they are rather than
        // matched against values.
        if (this.isTruncated)
        {
          for (var i = 0; i < filter.SelectedValues.Count; i++)
          {
            ((List<object>)this.selectedFilterValues).Add (filter.SelectedValues[i]);
          }
        }
        else
        {
          // Otherwise the result keeps the order of values and holds only those FiltersUtility
          // reports as selected.
          for (var i = 0; i < ((List<object>)this.values).Count; i++)
          {
            var sValue = (FilterValue)((List<object>)this.values)[i];
            if (FiltersUtility.IsQuickFilterValueSelected (sValue, filter.SelectedValues))
            {
              ((List<object>)this.selectedFilterValues).Add (sValue);
            }
          }
        }
      }

      base.CreateSelectedItems();
    }

    public override Object CreateSelectedItem (FilterEditorCellInfo info)
    {
      var filterValue = (FilterValue)this.FindFilterValue (info.text);
      info.displayedItem = filterValue;
      return filterValue;
    }

    /// <summary>
    /// Returns the first exact Name match, or null. CreateSelectedItem uses it to resolve the cell
    /// text and stores the result as the cell's displayedItem.
    /// </summary>
    public override Object FindFilterValue (String name)
    {
      for (var i = 0; i < ((List<object>)this.values).Count; i++)
      {
        var filterValue = (FilterValue)((List<object>)this.values)[i];
        if (filterValue.Name == name)
        {
          return filterValue;
        }
      }

      return null;
    }
  }

}
