/*
 * Adapts a global filter whose values form a tree to the hierarchical snapshot API. Each tree node
 * is a GlobalFilterHierarchyDataModel wrapping a HierarchicalGlobalFilterValue. Values are
 * identified by the key field from FiltersUtility.GetKeyFieldName rather than by label.
 * FindFilterValueInHierarchy walks from the root along a value's Path, inserting missing nodes,
 * and the checked-state, update and selection code goes through it or through
 * FindUniqueNameInNode. CreateSelectedItems marks the children of the current hierarchyNode as
 * selected or partly selected, and UpdateSelectedItem carries a new selection up to its ancestors
 * so the base tri-state check shows them as indeterminate.
 */
namespace Infragistics
{
  using System;
  using System.Collections.Generic;
  using Infragistics.ReportPlus.DashboardModel;
  using Infragistics.ReportPlus.DataLayer;
  using Infragistics.ReportPlus.DataLayer.Api;

  public class GlobalHierarchicalFilterSnapshot : HierarchicalFilterSnapshot
  {
    public GlobalFilter filter;

    public GlobalHierarchicalFilterSnapshot()
    {
    }

    public GlobalHierarchicalFilterSnapshot(GlobalHierarchicalFilterSnapshot from) : base(from)
    {
      this.filter = FiltersUtility.CloneGlobalFilter(from.filter);
    }

    public override FilterInfoSnapshot Clone()
    {
      return new GlobalHierarchicalFilterSnapshot(this);
    }

    public override Object GetFilter()
    {
      return this.filter;
    }

    public override void SetFilter(Object filterObject)
    {
      this.filter = (GlobalFilter)filterObject;
    }

    /// <summary>
    /// The index counts children of the current hierarchyNode, not entries of values.
    /// </summary>
    public override String GetFilterValueStringAt(int valueIndex)
    {
      var info = this.GetHierarchyDataValue(valueIndex);
      return ((GlobalFilterHierarchyDataModel)info).filterValue.Label;
    }

    public override String GetFilterValueString(Object filterValue)
    {
      if (filterValue is GlobalFilterHierarchyDataModel)
      {
        return ((GlobalFilterHierarchyDataModel)filterValue).filterValue.Label;
      }

      if (filterValue is HierarchicalGlobalFilterValue)
      {
        return ((HierarchicalGlobalFilterValue)filterValue).Label;
      }

      // Any other type yields an empty string rather than a cast failure.
      return "";
    }

    public override CPCheckedState GetCheckedState(object filterValue)
    {
      HierarchyDataModel hData = null;
      // A bare GlobalFilterValue is first resolved to its tree node, which can add nodes to the
      // tree as a side effect. Anything else must already be a HierarchyDataModel.
      if (filterValue is GlobalFilterValue)
      {
        hData = this.FindFilterValueInHierarchy(filterValue);
      }
      else
      {
        hData = (HierarchyDataModel)filterValue;
      }
      return base.GetCheckedState(hData);
    }

    public override String GetSelectedItemName(int valueIndex)
    {
      var gfHDataModel = (GlobalFilterHierarchyDataModel)((List<object>)selectedFilterValues)[valueIndex];
      var name = gfHDataModel.filterValue.Label;
      return name;
    }

    /// <summary>
    /// useSelectedItemsOnly is ignored; the index always refers to selectedFilterValues.
    /// </summary>
    public override Object GetSelectedItem(int valueIndex, bool useSelectedItemsOnly)
    {
      return ((List<object>)this.selectedFilterValues)[valueIndex];
    }

    /// <summary>
    /// Only the direct children of hierarchyNode are updated, and nothing happens without a current
    /// node. Unlike the flat snapshot, the base CreateSelectedItems is not called.
    /// </summary>
    public override void CreateSelectedItems()
    {
      if (this.hierarchyNode == null)
      {
        return;
      }

      var filter = (DataSourceBasedGlobalFilter)this.filter;
      for (var i = 0; i < ((List<object>)this.hierarchyNode.children).Count; i++)
      {
        var hVal = (GlobalFilterHierarchyDataModel)((List<object>)this.hierarchyNode.children)[i];
        // A selected parent selects all its children. previouslySelectedItem ends up holding the
        // last child marked selected in this loop.
        if (this.hierarchyNode.isSelected)
        {
          hVal.isSelected = true;
          hVal.hasSelectedItems = true;
          this.previouslySelectedItem = hVal;
        }
        else
        {
          if (FiltersUtility.IsHierarchicalGlobalFilterModelObjectSelected(filter, hVal, this.selectedFilterValues))
          {
            hVal.isSelected = true;
            hVal.hasSelectedItems = true;
            this.previouslySelectedItem = hVal;
          }
          else if (this.DoesNodeHaveSelectedChildrenInList(hVal, this.selectedFilterValues))
          {
            hVal.hasSelectedItems = true;
          }
        }
      }
    }

    public override Object CreateSelectedItem(FilterEditorCellInfo info)
    {
      var filter = (XmlaGlobalFilter)this.filter;
      var filterValue = (HierarchicalGlobalFilterValue)this.FindFilterValue(info.text);

      info.displayedItem = FiltersUtility.CreateGlobalFilterSelectedItem(filterValue);
      return filterValue;
    }

    /// <summary>
    /// Returns the first child of node whose key-field value Equals that of filterValue, or null.
    /// filterValue may be a tree node or a GlobalFilterValue.
    /// </summary>
    public override HierarchyDataModel FindUniqueNameInNode(HierarchyDataModel node, object filterValue)
    {
      GlobalFilterValue fValue = null;
      if (filterValue is GlobalFilterHierarchyDataModel)
      {
        fValue = ((GlobalFilterHierarchyDataModel)filterValue).filterValue;
      }
      else
      {
        fValue = (GlobalFilterValue)filterValue;
      }

      var keyFieldName = FiltersUtility.GetKeyFieldName((DataSourceBasedGlobalFilter)this.filter);

      var len = ((List<object>)node.children).Count;
      for (var i = 0; i < len; i++)
      {
        var vInfo = (GlobalFilterHierarchyDataModel)((List<object>)node.children)[i];

        var vInfoKeyValue = vInfo.filterValue.Values.GetObjectValue(keyFieldName);
        var fValueKeyValue = fValue.Values.GetObjectValue(keyFieldName);

        if (vInfoKeyValue.Equals(fValueKeyValue))
        {
          return vInfo;
        }
      }

      return null;
    }

    public override HierarchyDataModel FindFilterValueInHierarchy(object filterValue)
    {
      HierarchicalGlobalFilterValue hValue = null;
      if (filterValue is GlobalFilterHierarchyDataModel)
      {
        hValue = ((GlobalFilterHierarchyDataModel)filterValue).filterValue;
      }
      else
      {
        hValue = (HierarchicalGlobalFilterValue)filterValue;
      }

      var level = this.GetRootNode();
      var pathCount = hValue.Path.Count;
      // The loop runs pathCount + 1 times: first through each ancestor in Path, then the value
      // itself. For example, Path [2020, Q1] with value Jan walks root, then 2020, then Q1, then
      // Jan.
      for (var i = 0; i <= pathCount; i++)
      {
        var currentFVal = (GlobalFilterValue)(i < pathCount ? hValue.Path[i] : (object)hValue);
        var nextLevel = this.FindUniqueNameInNode(level, currentFVal);
        if (nextLevel == null)
        {
          // Missing nodes are created only for hierarchical values. A plain GlobalFilterValue
          // stops the walk, and the deepest node found so far is returned.
          if (!(currentFVal is HierarchicalGlobalFilterValue))
          {
            break;
          }

          nextLevel = new GlobalFilterHierarchyDataModel((HierarchicalGlobalFilterValue)currentFVal, (GlobalFilterHierarchyDataModel)level);
          ((List<object>)level.children).Add(nextLevel);
        }
        level = nextLevel;
      }

      return level;
    }

    public override void UpdateSelectedItem(object selectedItem, FilterEditorCellInfo info, CPCheckedState isChecked)
    {
      var _value = this.FindFilterValueInHierarchy(selectedItem);
      if (_value != null)
      {
        // Both flags follow the checkbox. Checking also marks every ancestor hasSelectedItems so
        // they show as indeterminate. Unchecking clears only this node's flags and leaves
        // ancestors as they were.
        _value.isSelected = _value.hasSelectedItems = (isChecked == CPCheckedState.CheckedState_Checked);
        if (_value.isSelected)
        {
          var parent = _value.parent;
          while (parent != null)
          {
            parent.hasSelectedItems = true;
            parent = parent.parent;
          }
        }
      }
    }

    /// <summary>
    /// Reports whether node is an ancestor of the selected value by comparing node's key value with
    /// each entry in the value's Path. With Path [2020, Q1] for value Jan, nodes 2020 and Q1 give
    /// true. Jan itself gives false, because a value is not part of its own Path.
    /// </summary>
    public override Boolean DoesNodeHaveSelectedChildren(HierarchyDataModel node, Object selectedFilterValue)
    {
      HierarchicalGlobalFilterValue hValue = null;
      if (selectedFilterValue is GlobalFilterHierarchyDataModel)
      {
        hValue = ((GlobalFilterHierarchyDataModel)selectedFilterValue).filterValue;
      }
      else
      {
        hValue = (HierarchicalGlobalFilterValue)selectedFilterValue;
      }

      var vInfo = (GlobalFilterHierarchyDataModel)node;

      var pathCount = hValue.Path.Count;
      var keyFieldName = FiltersUtility.GetKeyFieldName((DataSourceBasedGlobalFilter)this.filter);
      var levelValue = vInfo.filterValue.Values.GetObjectValue(keyFieldName);
      for (var i = 0; i < pathCount; i++)
      {
        var fieldValue = hValue.Path[i].Values.GetObjectValue(keyFieldName);
        if (fieldValue.Equals(levelValue))
        {
          return true;
        }
      }

      return false;
    }

    /// <summary>
    /// Removes every selected entry whose key-field value equals that of the given node's value, so
    /// repeated entries are all dropped.
    /// </summary>
    public override void RemoveSelectedFilterValue(object filterValue)
    {
      var varValue = ((GlobalFilterHierarchyDataModel)filterValue).filterValue;
      HierarchicalGlobalFilterValue selFvalue = null;

      var len = ((List<object>)this.selectedFilterValues).Count;
      // The loop reads from a copy, so removing from selectedFilterValues does not shift the
      // entries still to be visited.
      CPList selItemsCopy = ArrayUtility.CopyCPList(selectedFilterValues);
      for (var i = 0; i < len; i++)
      {
        var obj = ((List<object>)selItemsCopy)[i];
        if (obj is GlobalFilterHierarchyDataModel)
        {
          selFvalue = ((GlobalFilterHierarchyDataModel)obj).filterValue;
        }
        else
        {
          selFvalue = (HierarchicalGlobalFilterValue)obj;
        }

        var keyFieldName = FiltersUtility.GetKeyFieldName((DataSourceBasedGlobalFilter)this.filter);
        var selFvalueKeyValue = varValue.Values.GetObjectValue(keyFieldName);
        var fValueKeyValue = selFvalue.Values.GetObjectValue(keyFieldName);

        // A null key on the given value removes nothing.
        if (selFvalueKeyValue != null && selFvalueKeyValue.Equals(fValueKeyValue))
        {
          ((List<object>)this.selectedFilterValues).Remove((Object)((List<object>)selItemsCopy)[i]);
        }
      }

    }

  }
}
