/*
 * Carries the editable state of one filter: its candidate values, the selected values, and flags
 * for selection mode, loading and display. The copy constructor copies each field below except
 * isProcessingCascade, passing the three lists through ArrayUtility.CopyCPList and keeping the
 * same identifier, which is how Clone gives editors a working copy. Most accessors are virtual and
 * return empty defaults here. UpdateSelectedItem, CreateSelectedItems, ResetFilter and ResetValues
 * hold the base selection rules that keep selectedFilterValues, previouslySelectedItem and
 * allItemsSelected in step.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class FilterInfoSnapshot
    {
        public FilterInfoSnapshot()
        {
            // A fresh snapshot gets a new UID and empty lists, so the list fields are not null
            // until a caller replaces them.
            this.identifier = NativeStringUtility.GenerateUID();

            selectedFilterValues = new CPList();
            values = new CPList();
            dirtyWidgetIds = new CPList();
        }

        public FilterInfoSnapshot(FilterInfoSnapshot from)
        {
            // The copy keeps the source's identifier, so original and clone share one identity.
            this.identifier = from.identifier;
            this.dashboard = from.dashboard;
            this.widget = from.widget;
            this.colSpec = from.colSpec;
            this.fieldWrapper = from.fieldWrapper;
            this.filterName = from.filterName;
            this.filterRangeText = from.filterRangeText;
            this.filterIndex = from.filterIndex;
            this.originalIndex = from.originalIndex;
            this.isInEditMode = from.isInEditMode;
            this.isGlobalFilter = from.isGlobalFilter;
            this.isDateFilter = from.isDateFilter;
            this.isTimeFilter = from.isTimeFilter;
            this.allowMultipleSelection = from.allowMultipleSelection;
            this.allowEmptySelection = from.allowEmptySelection;
            this.allItemsSelected = from.allItemsSelected;
            this.showSelectedItemsOnly = from.showSelectedItemsOnly;

            this.dateRange = from.dateRange;
            this.hasHierarchy = from.hasHierarchy;
            this.isDynamic = from.isDynamic;

            // Object fields such as dashboard, widget and previouslySelectedItem are assigned by
            // reference.
            this.previouslySelectedItem = from.previouslySelectedItem;

            this.themeId = from.themeId;
            this.useApplicationTheme = from.useApplicationTheme;
            this.useDashboardBackground = from.useDashboardBackground;

            this.selectedFilterValues = ArrayUtility.CopyCPList(from.selectedFilterValues);
            this.values = ArrayUtility.CopyCPList(from.values);
            this.dirtyWidgetIds = ArrayUtility.CopyCPList(from.dirtyWidgetIds);
            this.isLoaded = from.isLoaded;
            this.isTruncated = from.isTruncated;
        }

        public virtual FilterInfoSnapshot Clone()
        {
            return new FilterInfoSnapshot(this);
        }

        public virtual Object GetFilter()
        {
            return null;
        }

        public virtual void SetFilter(Object filterObject)
        {
        }

        public virtual Field GetFilterField()
        {
            return null;
        }

        public virtual string GetFilterName()
        {
            return this.filterName;
        }

        public virtual string GetFilterFriendlyName()
        {
            return this.filterName;
        }

        public virtual string GetFilterValueStringAt(int valueIndex)
        {
            return "";
        }

        public virtual string GetFilterValueString(object filterValue)
        {
            return "";
        }

        public virtual CPCheckedState GetCheckedStateAt(int valueIndex)
        {
            return CPCheckedState.Unchecked;
        }

        public virtual CPCheckedState GetCheckedState(object filterValue)
        {
            return CPCheckedState.Unchecked;
        }

        public virtual string GetSelectedItemName(int valueIndex)
        {
            return "";
        }

        public virtual object GetSelectedItem(int index, bool useSelectedItemsOnly)
        {
            return null;
        }

        public virtual object FindFilterValue(string name)
        {
            return null;
        }

        public virtual object CreateSelectedItem(FilterEditorCellInfo info)
        {
            return null;
        }

        /// <summary>
        /// Single selection only: the first selected value becomes previouslySelectedItem so
        /// UpdateSelectedItem can swap it out; multi-selection leaves it unchanged.
        /// </summary>
        public virtual void CreateSelectedItems()
        {
            if (!allowMultipleSelection && selectedFilterValues.Count > 0)
            {
                previouslySelectedItem = selectedFilterValues[0];
            }
        }

        /// <summary>
        /// isChecked is the cell's current state: Checked means the value is being deselected, any
        /// other state means it is being selected.
        /// </summary>
        public virtual void UpdateSelectedItem(object selectedItem, FilterEditorCellInfo info, CPCheckedState isChecked)
        {
            if (isChecked == CPCheckedState.Checked)
            {
                if (allItemsSelected)
                {
                    allItemsSelected = false;
                }

                // The last remaining value is kept unless empty selection is allowed; with one
                // value selected and allowEmptySelection false, nothing is removed.
                if (allowEmptySelection || selectedFilterValues.Count > 1)
                {
                    selectedFilterValues.Remove(selectedItem);
                }
            }
            else
            {
                CreateSelectedItem(info);

                // Single selection replaces the previous pick: with [A] selected and A as
                // previous, choosing B removes A, adds B and makes B the previous item.
                if (!allowMultipleSelection && previouslySelectedItem != null && previouslySelectedItem != selectedItem)
                {
                    selectedFilterValues.Remove(previouslySelectedItem);
                }

                selectedFilterValues.Add(selectedItem);

                previouslySelectedItem = selectedItem;

                // Selecting the last missing value, such as the third of three, marks all items
                // selected.
                if (selectedFilterValues.Count == values.Count)
                {
                    allItemsSelected = true;
                }
            }
        }

        /// <summary>
        /// Resets to all selected with an empty selection list.
        /// </summary>
        public virtual void ResetFilter()
        {
            allItemsSelected = true;
            selectedFilterValues = new CPList();
        }

        /// <summary>
        /// Marks the values as not fetched; allItemsSelected follows allowMultipleSelection, so a
        /// single-selection filter ends with nothing selected and the flag false.
        /// </summary>
        public virtual void ResetValues()
        {
            if (values != null)
            {
                values.Clear();
            }

            if (selectedFilterValues != null)
            {
                selectedFilterValues.Clear();
            }

            this.isLoaded = false;
            this.allItemsSelected = this.allowMultipleSelection;
        }

        public virtual void RemoveSelectedFilterValue(object filterValue)
        {
        }

        [Weak] public IDashboardDocument dashboard;

        [Weak] public Widget widget;

        public string identifier;

        public string filterName;

        public string filterRangeText;

        public int filterIndex;

        public int originalIndex;

        public bool isInEditMode;

        public bool isGlobalFilter;

        public bool isDateFilter;

        public bool isTimeFilter;

        public bool allowMultipleSelection;

        public bool allowEmptySelection;

        public bool allItemsSelected;

        public bool showSelectedItemsOnly;

        public bool hasHierarchy;

        public bool isDynamic;

        public string themeId;

        public bool useApplicationTheme;
        public bool useDashboardBackground;

        // True if values (member list) is fetched
        public bool isLoaded;

        // True if values (member list) is truncated
        public bool isTruncated;

        /// <summary>
        /// Not copied by the copy constructor, so a clone starts with false.
        /// </summary>
        public bool isProcessingCascade;

        public CPList selectedFilterValues;

        /// <summary>
        /// Used for single selection, where it is the value removed when another one is picked.
        /// </summary>
        public object previouslySelectedItem;

        public CPList values;

        public CPList dirtyWidgetIds;

        public DateRange dateRange;

        public BaseColumnSpec colSpec;

        public RPEditorFieldWrapper fieldWrapper;
    }
}
