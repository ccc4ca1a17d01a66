/*
 * Base snapshot for filters shown as a tree of HierarchyDataModel nodes. values holds the tree
 * with its root at index 0, and hierarchyNode is the node whose children are currently listed;
 * index-based accessors address those children. Checked state is tri-state, taken from each node's
 * isSelected and hasSelectedItems flags. The lookup hooks return null or false here and are
 * overridden by subclasses.
 */
namespace Infragistics
{
    using System;
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer;

    public class HierarchicalFilterSnapshot : FilterInfoSnapshot
    {
        public int hierarchyLevel;

        /// <summary>
        /// The node whose children are listed; index arguments in this class are positions among
        /// its children.
        /// </summary>
        public HierarchyDataModel hierarchyNode;

        public HierarchicalFilterSnapshot()
        {
        }

        public HierarchicalFilterSnapshot(HierarchicalFilterSnapshot from) : base(from)
        {
            this.hierarchyLevel = from.hierarchyLevel;
            // The clone shares this node object with its source, so flag changes on nodes appear
            // in both.
            this.hierarchyNode = from.hierarchyNode;
        }

        public HierarchyDataModel GetHierarchyDataValue(int valueIndex)
        {
            return (HierarchyDataModel)((System.Collections.Generic.List<object>)this.hierarchyNode.children)[valueIndex];
        }

        public override FilterInfoSnapshot Clone()
        {
            return new HierarchicalFilterSnapshot(this);
        }

        public HierarchyDataModel GetRootNode()
        {
            // An unset or empty values list means there is no root.
            if (this.values == null || ((System.Collections.Generic.List<object>)this.values).Count == 0)
            {
                return null;
            }
            return (HierarchyDataModel)((System.Collections.Generic.List<object>)this.values)[0];
        }

        public override String GetFilterName()
        {
            // The name is the levelName of the first child, so it is null when there is no current
            // node or the node has no children.
            if (this.hierarchyNode == null || ((System.Collections.Generic.List<object>)this.hierarchyNode.children).Count == 0)
            {
                return null;
            }
            return ((HierarchyDataModel)((System.Collections.Generic.List<object>)this.hierarchyNode.children)[0]).levelName;
        }

        public virtual HierarchyDataModel FindUniqueNameInNode(HierarchyDataModel node, Object filterValue)
        {
            return null;
        }

        public virtual HierarchyDataModel FindFilterValueInHierarchy(Object filterValue)
        {
            return null;
        }

        public virtual Boolean DoesNodeHaveSelectedChildren(HierarchyDataModel node, Object selectedFilterValue)
        {
            return false;
        }

        /// <summary>
        /// Returns true as soon as any entry of selectedValues passes DoesNodeHaveSelectedChildren;
        /// an empty list gives false. Subclasses decide the per-value test.
        /// </summary>
        public virtual Boolean DoesNodeHaveSelectedChildrenInList(HierarchyDataModel node, CPList selectedValues)
        {
            for (int j = 0; j < ((System.Collections.Generic.List<object>)selectedValues).Count; j++)
            {
                if (DoesNodeHaveSelectedChildren(node, ((System.Collections.Generic.List<Object>)selectedValues)[j]))
                {
                    return true;
                }
            }
            return false;
        }

        public override CPCheckedState GetCheckedStateAt(int valueIndex)
        {
            HierarchyDataModel valueInfo = ((HierarchyDataModel)((System.Collections.Generic.List<object>)this.hierarchyNode.children)[valueIndex]);
            return GetCheckedState((Object)valueInfo);
        }

        /// <summary>
        /// isSelected takes priority over hasSelectedItems. A node with both set reports checked,
        /// one with only hasSelectedItems reports indeterminate, and null reports unchecked.
        /// </summary>
        public override CPCheckedState GetCheckedState(object filterValue)
        {
            if (filterValue == null)
            {
                return CPCheckedState.CheckedState_Unchecked;
            }
            HierarchyDataModel dataModel = (HierarchyDataModel)filterValue;
            
            if (dataModel.isSelected == true)
            {
                return CPCheckedState.CheckedState_Checked;
            }
            if (dataModel.hasSelectedItems == true)
            {
                return CPCheckedState.CheckedState_Indeterminate;
            }
            return CPCheckedState.CheckedState_Unchecked;
        }
    }
}
