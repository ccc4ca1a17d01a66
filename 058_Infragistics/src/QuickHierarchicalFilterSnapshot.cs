/*
 * Holds the editing state of a hierarchical quick filter: the Filter being edited and its
 * dimension element reference. Copies clone both. Values arrive either as
 * QuickFilterHierarchyDataModel nodes wrapping a FilterValue or as bare FilterValue objects, and
 * each method accepts or unwraps the form it handles. Selection state is rebuilt on the current
 * node's children from the inherited selectedFilterValues list.
 */
using System.Collections.Generic;

namespace Infragistics
{
    public class QuickHierarchicalFilterSnapshot : HierarchicalFilterSnapshot
    {
        #region ivars
        public Infragistics.ReportPlus.DashboardModel.Filter filter;
        public Infragistics.ReportPlus.DashboardModel.XmlaDimensionElement filterRef;
        #endregion

        #region init

        /// <summary>
        /// Quick hierarchical filters allow several values to be selected at once.
        /// </summary>
        public QuickHierarchicalFilterSnapshot()
        {
            allowMultipleSelection = true;
        }
        /// <summary>
        /// Cloning both the reference and the filter lets a copy be edited without changing the
        /// source snapshot's objects.
        /// </summary>
        public QuickHierarchicalFilterSnapshot(QuickHierarchicalFilterSnapshot from) : base(from)
        {
            filterRef = (Infragistics.ReportPlus.DashboardModel.XmlaDimensionElement)FiltersUtility.CloneFilterRef(from.filterRef);
            filter = FiltersUtility.CloneFilter(from.filter);
        }
        public override FilterInfoSnapshot Clone()
        {
            return new QuickHierarchicalFilterSnapshot(this);
        }
        #endregion

        #region methods
        public override object GetFilter()
        {
            return this.filter;
        }
        public override void SetFilter(object filterObject)
        {
            this.filter = (Infragistics.ReportPlus.DashboardModel.Filter)filterObject;
        }
        
        /// <summary>
        /// Wrapped nodes and bare FilterValues both yield the value's Name; any other input yields
        /// an empty string.
        /// </summary>
        public override string GetFilterValueString(object filterValue)
        {
            if (filterValue is QuickFilterHierarchyDataModel)
            {
                return ((Infragistics.ReportPlus.DashboardModel.FilterValue)((QuickFilterHierarchyDataModel)filterValue).filterValue).Name;
            }

            if (filterValue is  Infragistics.ReportPlus.DashboardModel.FilterValue)
            {
                return ((Infragistics.ReportPlus.DashboardModel.FilterValue)filterValue).Name;
            }

            return "";
        }
        public override string GetFilterValueStringAt(int valueIndex)
        {
            return ((Infragistics.ReportPlus.DashboardModel.FilterValue)((QuickFilterHierarchyDataModel)GetHierarchyDataValue(valueIndex)).filterValue).Name;
        }
        #endregion

        /// <summary>
        /// Marks each child of the current node. If the node itself is selected, every child is
        /// selected. Otherwise a child is selected when it matches selectedFilterValues, or only
        /// flagged when a descendant does. previouslySelectedItem ends as the last child marked
        /// selected.
        /// </summary>
        public override void CreateSelectedItems()
        {
            if (hierarchyNode == null || hierarchyNode.children==null)
            {
                return;
            }
            var len = hierarchyNode.children.Count;
            for (var i = 0; i < len; i++)
            {
                QuickFilterHierarchyDataModel child = (QuickFilterHierarchyDataModel)hierarchyNode.children[i];
                if (hierarchyNode.isSelected)
                {
                    child.isSelected = true;
                    child.hasSelectedItems = true;
                    previouslySelectedItem = child;
                }
                else if (FiltersUtility.IsHierarchicalQuickFilterModelObjectSelected(child, selectedFilterValues))
                {
                    child.isSelected = true;
                    child.hasSelectedItems = true;
                    previouslySelectedItem = child;
                }
                else if (DoesNodeHaveSelectedChildrenInList(child, selectedFilterValues)) 
                {
                    child.hasSelectedItems = true;
                }
            }
        }
        /// <summary>
        /// A bare FilterValue is first mapped to its node in the hierarchy, so the base class
        /// always compares nodes.
        /// </summary>
        public override CPCheckedState GetCheckedState(object filterValue)
        {
            HierarchyDataModel checkForNode = null;
            if (filterValue is Infragistics.ReportPlus.DashboardModel.FilterValue)
            {
                checkForNode = FindFilterValueInHierarchy(filterValue);
            }
            else
            {
                checkForNode = (HierarchyDataModel)filterValue;
            }
            return base.GetCheckedState(checkForNode);
        }
        /// <summary>
        /// True when the node's value appears anywhere on the selected value's Path, so the node
        /// lies on the path to the selection. A null Path counts as empty and gives false.
        /// </summary>
        public override bool DoesNodeHaveSelectedChildren(HierarchyDataModel node, object selectedFilterValue)
        {
            var fv = ((Infragistics.ReportPlus.DataLayer.Api.HierarchicalFilterValue)selectedFilterValue);
            QuickFilterHierarchyDataModel dataModel = ((QuickFilterHierarchyDataModel)node);
            int selectedCount = fv.Path == null ? 0 : fv.Path.Count;
            object testValue = ((Infragistics.ReportPlus.DashboardModel.FilterValue)dataModel.filterValue).Value;
            for (int i = 0; i < selectedCount; i++)
            {
                if (fv.Path[i].Value.Equals(testValue))
                {
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Removes the node if it is in the list as is; otherwise removes its wrapped FilterValue.
        /// Only one of the two forms is removed per call.
        /// </summary>
        public override void RemoveSelectedFilterValue(object filterValue)
        {
            var dataModel = (QuickFilterHierarchyDataModel)filterValue;
            
            if (selectedFilterValues.Contains(dataModel))
            {
                selectedFilterValues.Remove(dataModel);
            }
            else if (selectedFilterValues.Contains(dataModel.filterValue)) 
            {
                selectedFilterValues.Remove(dataModel.filterValue);
            }
        }
    }
}
