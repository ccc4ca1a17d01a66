namespace Infragistics.Controls.Grids.Dialogs
{
    using Infragistics.Controls.Grids;
    using Infragistics.Controls.Grids.Core;
    using Infragistics.Controls.Grids.Core.Dialogs;
    using Infragistics.Documents.Excel;
    using Infragistics.Documents.Excel.Sorting;
    using Infragistics.Portable.Runtime;
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Linq;
    using System.Text;

    /// <summary>
    /// Handles the options for the SortDialogViewModel.
    /// </summary>
    /// <remarks>
    ///         <para class="body">
    ///         In the <see cref="SortDialogViewModel"/>, there is potentially a collection of these objects (see <see cref="SortDialogViewModel.SortConditionWrappers"/>.  In the end, these will be converted to <see cref="SortCondition"/>s (see <see cref="SortDialogViewModel.GetSortConditions()"/>) to draw the sort user interface.  These are not actual <see cref="SortCondition"/>s, but the ViewModel's representation of them as a way to communicate between the selections available in the Sort Dialog and the ViewModel.
    ///         </para>
    /// </remarks>
    /// <exclude/>
    [WpfWidget]
    internal class SortConditionWrapper : INotifyPropertyChanged
    {
        #region Constructors

        /// <summary>
        /// sortCondition may be null, in which case the wrapper starts with relative column 0 and
        /// default type and direction; indexFixUp is added to the column index read from the
        /// condition.
        /// </summary>
        internal SortConditionWrapper(SortDialogViewModel sortDialogViewModel, object sortCondition, int indexFixUp = 0)
        {
            this.sortDialogViewModel = sortDialogViewModel;
            this.CalculateInitialValuesFromSortCondition(sortCondition, indexFixUp);
        }

        #endregion Constructors

        #region Events

        public event PropertyChangedEventHandler PropertyChanged;

        #endregion // Events

        #region Methods

        /// <summary>
        /// Changing the condition type or column rebuilds the direction and colour lists before
        /// subscribers are told, so bound combo boxes read lists that are already current.
        /// </summary>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // Making sure the sortDirection combobox is verified per what the user has currently selected in the sortConditionType combobox.
            switch (propertyName)
            {
                case "SortConditionType":
                    switch (this.SortConditionTypeResolved)
                    {
                        case SpreadsheetSortDialogConditionType.OrderedSortCondition:
                        case SpreadsheetSortDialogConditionType.FillSortCondition:
                        case SpreadsheetSortDialogConditionType.FontColorSortCondition:
                        case SpreadsheetSortDialogConditionType.IconSortCondition:
                            // If previous setting of the SortDirection for the ComboBox of sort direction was with the CustomList options and the new 
                            // SortConditionType no longer requires it, changing the options to be with the regular Ascending and Descending without the custom list options.
                            switch (this.SortDirection)
                            {
                                case SortDirectionWithCustomListOptions.AscendingCustomList:
                                    // Setting SortDirection raises its own change notification on
                                    // top of the one raised here.
                                    this.SortDirection = SortDirectionWithCustomListOptions.Ascending;
                                    break;
                                case SortDirectionWithCustomListOptions.DescendingCustomList:
                                    this.SortDirection = SortDirectionWithCustomListOptions.Descending;
                                    break;
                            }
                            break;
                    }
                    // Setting flags in the SortDialogViewModel, to let it lay out the combo box for sort direction, based on all the factors involved in deciding 
                    // if the represented sort condition is custom list sort condition.
                    this.sortDialogViewModel.VerifySortDirectionList(this);
                    // Allowing the color sorting criteria combo box to be updated, 
                    // based on either, the current condition being custom list sort, or not
                    this.VerifyColorSortingCriteriaListItems();
                    break;
                case "Column":
                    // Setting flags in the SortDialogViewModel, to let it lay out the combo box for sort direction, based on all the factors involved in deciding 
                    // if the represented sort condition is custom list sort condition.
                    this.sortDialogViewModel.VerifySortDirectionList(this);
                    // Allowing the color sorting criteria combo box to be updated, 
                    // based on either, the current condition being custom list sort, or not
                    this.VerifyColorSortingCriteriaListItems();
                    break;
            }

            PropertyChangedEventHandler handler = this.PropertyChanged;
            if (handler != null)
                handler(this, new PropertyChangedEventArgs(propertyName));
        }
        public override string ToString()
        {
            return string.Format("{0} - {1}", this.Index, this.SortConditionTypeResolved);
        }

        private void CalculateInitialValuesFromSortCondition(object sortCondition, int indexFixUp)
        {
            if (null == sortCondition)
            {
                // Goes through the property setter, so a change notification is raised even during
                // construction.
                this.RelativeColumnIndex = 0;
                return;
            }

            SortCondition actualSortCondition = null;
            int columnIndex = 0;

            Type sortConditionType = sortCondition.GetType();

            // Using explicit reference comparison vs. "as" operator as a performance optimization.
            if (sortConditionType == sortConditionForWorksheetorFilterRegionType)
            {
                KeyValuePair<RelativeIndex, SortCondition> sortConditionForRangeOrFilter = (KeyValuePair<RelativeIndex, SortCondition>)sortCondition;
                actualSortCondition = sortConditionForRangeOrFilter.Value;
                columnIndex = sortConditionForRangeOrFilter.Key.Index;
            }
            else if (sortConditionType == sortConditionForTableType)
            {
                KeyValuePair<WorksheetTableColumn, SortCondition> sortConditionForTable = (KeyValuePair<WorksheetTableColumn, SortCondition>)sortCondition;
                actualSortCondition = sortConditionForTable.Value;
                WorksheetTableColumn tableColumn = sortConditionForTable.Key;
                columnIndex = tableColumn.Index;
            }

            bool isCustomListOrder = false;
            if (null != actualSortCondition)
            {
                // An unknown condition type leaves the rest at its defaults and returns before the
                // column index is set.
                if (!TypeToSpreadsheetSortDialogConditionTypeDictionary.TryGetValue(actualSortCondition.GetType(), out this.sortConditionType))
                {
                    // If we don't know what the user was doing, then we don't know what they are asking us to sort by... nor how 
                    // we need to act or react.
                    return;
                }

                // For colour, font and icon conditions, colorValue takes the object that the
                // colour combo box later matches in GetColorValueIndex.
                switch (this.sortConditionType)
                {
                    case SpreadsheetSortDialogConditionType.OrderedSortCondition:
                        // Currently, the only extra information for this sort condition is the sort direction.
                        break;
                    case SpreadsheetSortDialogConditionType.FillSortCondition:
                        FillSortCondition fillSortCondition = actualSortCondition as FillSortCondition;
                        if (null != fillSortCondition)
                        {
                            this.colorValue = fillSortCondition.Fill;
                        }
                        break;
                    case SpreadsheetSortDialogConditionType.FontColorSortCondition:
                        FontColorSortCondition fontColorSortCondition = actualSortCondition as FontColorSortCondition;
                        if (null != fontColorSortCondition)
                        {
                            this.colorValue = fontColorSortCondition.FontColorInfo;
                        }
                        break;
                    case SpreadsheetSortDialogConditionType.IconSortCondition:
                        IconSortCondition iconSortCondition = actualSortCondition as IconSortCondition;
                        if (null != iconSortCondition)
                        {
                            var iconSortConditionTuple = Tuple.Create(iconSortCondition.IconSet, iconSortCondition.IconIndex);
                            this.colorValue = iconSortConditionTuple;
                        }
                        break;
                    case SpreadsheetSortDialogConditionType.CustomListSortCondition:
                        // In case of custom list sorting, we need 
                        //      - custom list orientations in the form of strings in AscendingString and DescendingString
                        // The items in customListSortCondition will be sorted in ascending order.
                        // The way to call the customListSortCondition with alternate ordering of list of strings
                        // is to reverse the original list, call the custom list sort on the sort descending with 
                        // the reversed list. That will give the ascending and descending orders in the custom list form.
                        CustomListSortCondition customListSortCondition = actualSortCondition as CustomListSortCondition;

                        if (customListSortCondition != null)
                        {
                            StringBuilder ascendingStringBuilder = new StringBuilder();
                            StringBuilder descendingStringBuilder = new StringBuilder();
                            List<string> ascendingListToAssignToCustomListSortCondition = new List<string>();

                            // Builds both display strings in one pass; for the list A, B, C the
                            // ascending string is "A, B, C" and the descending one is "C, B, A".
                            foreach (var nthString in customListSortCondition.List)
                            {
                                if (ascendingStringBuilder.Length > 0)
                                    ascendingStringBuilder.Append(", ");
                                ascendingStringBuilder.Append(nthString);


                                if (descendingStringBuilder.Length > 0)
                                    descendingStringBuilder.Insert(0, ", ");
                                descendingStringBuilder.Insert(0, nthString);

                                ascendingListToAssignToCustomListSortCondition.Add(nthString);
                            }

                            this.customListAscendingString = ascendingStringBuilder.ToString();
                            this.customListDescendingString = descendingStringBuilder.ToString();
                            this.customList = ascendingListToAssignToCustomListSortCondition.ToArray();

                            // A custom list is stored as an ordered type plus a custom-list
                            // direction; SortConditionTypeResolved turns that pair back into
                            // CustomListSortCondition.
                            this.sortConditionType = SpreadsheetSortDialogConditionType.OrderedSortCondition;
                            isCustomListOrder = true;
                        }
                        break;
                }

                switch (actualSortCondition.SortDirection)
                {
                    case Documents.Excel.Sorting.SortDirection.Descending:
                        this.sortDirection = isCustomListOrder ? SortDirectionWithCustomListOptions.DescendingCustomList : SortDirectionWithCustomListOptions.Descending;
                        break;
                    default:
                        this.sortDirection = isCustomListOrder ? SortDirectionWithCustomListOptions.AscendingCustomList : SortDirectionWithCustomListOptions.Ascending;
                        break;
                }
            }
            // Runs both when a condition was read and when it wasn't, as long as the type lookup
            // succeeded.
            columnIndex += indexFixUp;
            this.RelativeColumnIndex = columnIndex;
        }

        internal string GetCustomListDisplayText(bool asc)
        {
            if (!asc)
                return this.customListDescendingString;
            return this.customListAscendingString;
        }

        private int GetIndexOffset()
        {
            return this.sortDialogViewModel.GetIndexOffset();
        }

        /// <summary>
        /// The relative index is what the dialog shows; the absolute index is the relative one plus
        /// the view model's offset. With an offset of 3, relative 2 stores absolute 5.
        /// </summary>
        internal void SetRelativeColumnIndex(int value, bool forceNotification = false)
        {
            int relativeIndex = value;

            int offsetIndex = relativeIndex + this.GetIndexOffset();

            bool absoluteIndexChanged = this.absoluteColumnIndex != offsetIndex;
            bool relativeIndexChanged = this.relativeColumnIndex != relativeIndex;

            // forceNotification raises all three notifications even when neither index changed.
            if (!forceNotification && !relativeIndexChanged && !absoluteIndexChanged)
                return;

            this.absoluteColumnIndex = offsetIndex;
            this.relativeColumnIndex = relativeIndex;

            // Raising "Column" first rebuilds the direction and colour lists before the index
            // notifications go out.
            this.OnPropertyChanged("Column");

            if (forceNotification || absoluteIndexChanged)
                this.OnPropertyChanged("AbsoluteColumnIndex");

            if (forceNotification || relativeIndexChanged)
                this.OnPropertyChanged("RelativeColumnIndex");
        }

        internal void VerifyColorSortingCriteriaListItems()
        {
            this.sortDialogViewModel.VerifyColorSortingCriteriaListItems(this);
            this.OnPropertyChanged("ColorSortingCriteriaListItems");
        }

        internal void VerifySortbyLabelText()
        {
            // Index is this wrapper's position in the view model's list, so the label has to be
            // checked again whenever the list is reordered.
            int index = this.Index;

            // The first condition gets the "sort by" label and every later one the "then by"
            // label.
            if (index == 0)
            {
                this.SortByLabelText = this.sortDialogViewModel.SortByText;
            }
            else
            {
                this.SortByLabelText = this.sortDialogViewModel.ThenByText;
            }
        }

        #endregion Methods

        #region Properties

        public SortConditionWrapper Clone()
        {
            // Built from a null condition, then every field is copied directly so no notifications
            // or index recalculation happen.
            SortConditionWrapper clone = new SortConditionWrapper(this.sortDialogViewModel, null, 0);
            clone.sortDirection = this.sortDirection;
            clone.sortConditionType = this.sortConditionType;
            clone.relativeColumnIndex = this.relativeColumnIndex;
            clone.absoluteColumnIndex = this.absoluteColumnIndex;
            clone.colorValue = this.colorValue;
            clone.customListAscendingString = this.customListAscendingString;
            clone.customListDescendingString = this.customListDescendingString;
            // The clone shares the same custom list array.
            clone.customList = this.customList;
            clone.sortByLabelText = this.sortByLabelText;

            // Doing this again to be safe on the ordering of when the bound UI elements have their values updated by the consumers of the SortConditionWrapper.
            this.sortDialogViewModel.VerifySortDirectionList(clone);
                
            return clone;
        }

        /// <summary>
        /// Determines the index of the color that should be highlighted based on current sorting criteria and 
        /// the list of colors available.
        /// </summary>
        /// <returns></returns>
        public int GetColorValueIndex()
        {
            // Returns the first item whose value equals the current colour value; a null colour
            // matches the first item with a null value; -1 means no match.
            object colorValue = this.ColorValue;
            bool isCurrentColorValueNull = null == colorValue;
            for (int i = 0; i < this.ColorSortingCriteriaListItems.Count; i++)
            {
                ComboBoxListItem colorSortingCriteriaListItem = this.ColorSortingCriteriaListItems[i];
                object nthColorValue = colorSortingCriteriaListItem.DataValue;
                bool isNthColorValueNull = null == nthColorValue;

                if (isCurrentColorValueNull)
                {
                    if (isNthColorValueNull)
                    {
                        return i;
                    }
                }
                else if (!isNthColorValueNull && nthColorValue.Equals(colorValue))
                {
                    return i;
                }
            }

            return -1;
        }

        /// <summary>
        /// Creates a sort condition from the values in the <see cref="SortConditionWrapper"/>
        /// </summary>
        internal bool TryCreateSortCondition(out SortCondition sortCondition, out SortDialogViewModel.ApplySortErrorInfo applySortErrorInfo)
        {
            // Getting this to guarantee the Sorting Direction
            // and Condition Types are in order.
            SortDirection resolvedSortDirection = this.SortDirectionResolved;
            // Reading the resolved type turns ordered plus custom-list direction into
            // CustomListSortCondition.
            SpreadsheetSortDialogConditionType resolvedSortCondition = this.SortConditionTypeResolved;

            switch (resolvedSortCondition)
            {
                case SpreadsheetSortDialogConditionType.OrderedSortCondition:
                    sortCondition = new OrderedSortCondition(resolvedSortDirection);
                    applySortErrorInfo = null;
                    return true;
                case SpreadsheetSortDialogConditionType.FillSortCondition:
                    // The cast throws if ColorValue holds a value of some other type.
                    CellFill cellFill = (CellFill)this.ColorValue;
                    if (null == cellFill)
                    {
                        string sortDialogResource = Spreadsheet.GetResourceString("SpreadsheetSortDialogConditionTypes_FillSortCondition_DisplayText");
                        // The second argument is a fixed English field name, while the message
                        // itself comes from resources.
                        applySortErrorInfo = new SortDialogViewModel.ApplySortErrorInfo(this, "Cell Color", Spreadsheet.GetResourceString("SortDialog_SortConditionError_FieldCannotBeNull", sortDialogResource));
                        sortCondition = null;
                        return false;
                    }
                    
                    sortCondition = new FillSortCondition(cellFill, resolvedSortDirection);
                    applySortErrorInfo = null;
                    return true;
                case SpreadsheetSortDialogConditionType.FontColorSortCondition:
                    WorkbookColorInfo wbColorInfo = (WorkbookColorInfo)this.ColorValue;
                    if ((WorkbookColorInfo)null == wbColorInfo)
                    {
                        string sortDialogResource = Spreadsheet.GetResourceString("SpreadsheetSortDialogConditionTypes_FontColorSortCondition_DisplayText");
                        applySortErrorInfo = new SortDialogViewModel.ApplySortErrorInfo(this, "Font Color", Spreadsheet.GetResourceString("SortDialog_SortConditionError_FieldCannotBeNull", sortDialogResource));
                        sortCondition = null;
                        return false;
                    }
                    
                    sortCondition = new FontColorSortCondition(wbColorInfo, resolvedSortDirection);
                    applySortErrorInfo = null;
                    return true;
                case SpreadsheetSortDialogConditionType.IconSortCondition:
                    Tuple<FormatConditionIconSet, int?> iconSortConditionTuple = (Tuple<FormatConditionIconSet, int?>)this.ColorValue;
                    if (iconSortConditionTuple == null)
                    {
                        string sortDialogResource = Spreadsheet.GetResourceString("SpreadsheetSortDialogConditionTypes_IconSortCondition_DisplayText");
                        applySortErrorInfo = new SortDialogViewModel.ApplySortErrorInfo(this, "Conditional Formatting Icon", Spreadsheet.GetResourceString("SortDialog_SortConditionError_FieldCannotBeNull", sortDialogResource));
                        sortCondition = null;
                        return false;
                    }
                    
                    sortCondition = new IconSortCondition(iconSortConditionTuple.Item1, iconSortConditionTuple.Item2, resolvedSortDirection);
                    applySortErrorInfo = null;
                    return true;
                case SpreadsheetSortDialogConditionType.CustomListSortCondition:
                    sortCondition = new CustomListSortCondition(resolvedSortDirection, this.customList);
                    applySortErrorInfo = null;
                    return true;
            }

            // Reached only by a condition type not handled above; no error info is returned in
            // that case.
            sortCondition = null;
            applySortErrorInfo = null;
            return false;
        }

        public string SortByLabelText
        {
            get
            {
                return this.sortByLabelText;
            }
            set
            {
                // Uses culture-aware comparison, so strings that compare equal in the current
                // culture raise no notification.
                if (0 == string.Compare(this.sortByLabelText, value, StringComparison.CurrentCulture))
                    return;

                this.sortByLabelText = value;
                this.OnPropertyChanged("SortByLabelText");
            }
        }

        internal SortDirection SortDirectionResolved
        {
            get
            {
                switch (this.sortDirection)
                { 
                    case SortDirectionWithCustomListOptions.Ascending:
                    case SortDirectionWithCustomListOptions.AscendingCustomList:
                        return Documents.Excel.Sorting.SortDirection.Ascending;
                    
                    case SortDirectionWithCustomListOptions.Descending:
                    case SortDirectionWithCustomListOptions.DescendingCustomList:
                        return Documents.Excel.Sorting.SortDirection.Descending;
                }

                // Any direction value not listed above counts as ascending.
                return Documents.Excel.Sorting.SortDirection.Ascending;
            }
        }
        internal Spreadsheet Spreadsheet
        {
            get { return this.sortDialogViewModel.Spreadsheet; }
        }
        /// <summary>
        /// Lazily built map from concrete sort condition type to dialog type. It is thread-static,
        /// so each thread builds its own copy.
        /// </summary>
        private static Dictionary<Type, SpreadsheetSortDialogConditionType> TypeToSpreadsheetSortDialogConditionTypeDictionary
        {
            get
            {
                if (typeToSpreadsheetSortDialogConditionTypeDictionary == null)
                {
                    // The enum count is used only as the starting capacity.
                    int numEnumValues = Enum.GetValues(typeof(SpreadsheetSortDialogConditionType)).Length;
                    typeToSpreadsheetSortDialogConditionTypeDictionary = new Dictionary<Type, SpreadsheetSortDialogConditionType>(numEnumValues);
                    typeToSpreadsheetSortDialogConditionTypeDictionary.Add(typeof(OrderedSortCondition), SpreadsheetSortDialogConditionType.OrderedSortCondition);
                    typeToSpreadsheetSortDialogConditionTypeDictionary.Add(typeof(FillSortCondition), SpreadsheetSortDialogConditionType.FillSortCondition);
                    typeToSpreadsheetSortDialogConditionTypeDictionary.Add(typeof(FontColorSortCondition), SpreadsheetSortDialogConditionType.FontColorSortCondition);
                    typeToSpreadsheetSortDialogConditionTypeDictionary.Add(typeof(IconSortCondition), SpreadsheetSortDialogConditionType.IconSortCondition);
                    typeToSpreadsheetSortDialogConditionTypeDictionary.Add(typeof(CustomListSortCondition), SpreadsheetSortDialogConditionType.CustomListSortCondition);
                }

                return typeToSpreadsheetSortDialogConditionTypeDictionary;
            }
        }

        public int AbsoluteColumnIndex
        {
            get
            {
                return this.absoluteColumnIndex;
            }
            set
            {
                // The reverse of SetRelativeColumnIndex: with an offset of 3, absolute 5 gives
                // relative 2.
                int offsetIndex = value;
                int relativeIndex = offsetIndex - this.GetIndexOffset();

                bool absoluteIndexChanged = this.absoluteColumnIndex != offsetIndex;
                bool relativeIndexChanged = this.relativeColumnIndex != relativeIndex;

                if (!relativeIndexChanged && !absoluteIndexChanged)
                    return;

                this.absoluteColumnIndex = offsetIndex;
                this.relativeColumnIndex = relativeIndex;

                this.OnPropertyChanged("Column");

                if (absoluteIndexChanged)
                    this.OnPropertyChanged("AbsoluteColumnIndex");

                if (relativeIndexChanged)
                    this.OnPropertyChanged("RelativeColumnIndex");
            }
        }

        /// <summary>
        /// Gets a list of items that CAN be used for the Color Sorting Criteria combo box UI element.
        /// </summary>
        [WpfSuppressWidgetMember]
        public BindingList<ComboBoxListItem> ColorSortingCriteriaListItems
        {
            get
            {
                // Created on first read and filled at once, so the first bound read already has
                // items.
                if (null == this.colorSortingCriteriaListItems)
                {
                    this.colorSortingCriteriaListItems = new BindingList<ComboBoxListItem>();
                    this.VerifyColorSortingCriteriaListItems();
                }
                return this.colorSortingCriteriaListItems;
            }
        }

        public object ColorValue
        {
            get
            {
                return this.colorValue;
            }
            set
            {
                // Raises a notification even when the value hasn't changed.
                this.colorValue = value;
                this.OnPropertyChanged("ColorValue");
            }
        }

        internal int Index
        {
            get
            {
                return this.sortDialogViewModel.SortConditionWrappers.IndexOf(this);
            }
        }

        public bool IsActive
        {
            get
            {
                return this.sortDialogViewModel.IsActive(this);
            }
        }

        public int RelativeColumnIndex
        {
            get
            {
                return this.relativeColumnIndex;
            }
            set
            {
                this.SetRelativeColumnIndex(value);
            }
        }
        public SortDirectionWithCustomListOptions SortDirection
        {
            get
            {
                return this.sortDirection;
            }
            set
            {
                if (value == sortDirection)
                {
                    return;
                }

                this.sortDirection = value;
                this.OnPropertyChanged("SortDirection");
            }
        }

        public SpreadsheetSortDialogConditionType SortConditionType
        {
            get
            {
                return this.sortConditionType;
            }
            set
            {
                // Never Set this.sortConditionType to SpreadsheetSortDialogConditionType.CustomListSortCondition.
                // The only time this should be set to custom list sorting condition 
                // is when the user changes selection on the Sorting Direction ComboBox
                // and gets into a value with CustomList sorting options.
                if (value == SpreadsheetSortDialogConditionType.CustomListSortCondition)
                    value = SpreadsheetSortDialogConditionType.OrderedSortCondition;

                // No equality check here, so setting the same type still rebuilds the lists and
                // raises a notification.
                this.sortConditionType = value;
                this.OnPropertyChanged("SortConditionType");
            }
        }
        /// <summary>
        /// Gives the condition type actually applied: ordered with a custom-list direction resolves
        /// to CustomListSortCondition.
        /// </summary>
        public SpreadsheetSortDialogConditionType SortConditionTypeResolved
        {
            get
            {
                SpreadsheetSortDialogConditionType resolvedSortConditionType = this.sortConditionType;

                // When an ordered sort is selected and the value for "sortDirection" is indicating a custom list sort,
                // we need to return "SpreadsheetSortDialogConditionType.CustomListSortCondition" in resolvedSortConditionType.
                if (resolvedSortConditionType == SpreadsheetSortDialogConditionType.OrderedSortCondition)
                {
                    switch (this.SortDirection)
                    {
                        case SortDirectionWithCustomListOptions.Ascending:
                        case SortDirectionWithCustomListOptions.Descending:
                            // Keep return sortConditionType
                            break;
                        case SortDirectionWithCustomListOptions.AscendingCustomList:
                        case SortDirectionWithCustomListOptions.DescendingCustomList:
                            return SpreadsheetSortDialogConditionType.CustomListSortCondition;
                    }
                }
                return resolvedSortConditionType;
            }
        }
        /// <summary>
        /// Gets a list of items that CAN be used for the column sorting direction combo box UI element.
        /// </summary>
        public BindingList<ComboBoxListItem> SortDirectionsListItems
        {
            get
            {
                // Created on first read; the view model fills it through VerifySortDirectionList.
                if (this.sortDirectionsCollection == null)
                {
                    this.sortDirectionsCollection = new BindingList<ComboBoxListItem>();
                    this.sortDialogViewModel.VerifySortDirectionList(this);
                }
                return this.sortDirectionsCollection;
            }
        }

        #endregion Properties

        #region Fields

        private SpreadsheetSortDialogConditionType sortConditionType;
        private int absoluteColumnIndex;
        private int relativeColumnIndex;
        private object colorValue;
        private SortDirectionWithCustomListOptions sortDirection;
        private SortDialogViewModel sortDialogViewModel;
        private string customListAscendingString;
        private string customListDescendingString;
        private string[] customList;
        private string sortByLabelText;
        private BindingList<ComboBoxListItem> colorSortingCriteriaListItems;
        private BindingList<ComboBoxListItem> sortDirectionsCollection;

        /// <summary>
        /// These static fields are thread-static; an inline initializer on a thread-static field
        /// runs only on the thread that first initializes the type.
        /// </summary>
        [ThreadStatic]
        private static Dictionary<Type, SpreadsheetSortDialogConditionType> typeToSpreadsheetSortDialogConditionTypeDictionary;

        [ThreadStatic]
        private static Type sortConditionForWorksheetorFilterRegionType = typeof(KeyValuePair<RelativeIndex, SortCondition>);
        [ThreadStatic]
        private static Type sortConditionForTableType = typeof(KeyValuePair<WorksheetTableColumn, SortCondition>);

        #endregion // Fields
    }
}
