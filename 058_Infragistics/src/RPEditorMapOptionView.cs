using System;


namespace Infragistics
{
    /// <summary>
    /// The view specifically for the editor's map picker.
    /// </summary>
    public class RPEditorMapOptionView : CPViewBase, CPGridViewCellSetupDelegate, CPCheckedItemStateDelegate, CPPopupViewDelegate
    {
        #region Member Variables
        // Search Box / Empty State
        CPSearchBox _searchBox;

        // the map picker and datasource
        CPGridView _grid;
        ObjectBlock _itemSelected;

        //dsh
        CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;

        // theming
        string _itemStyle;

        // the visualization that is being changed
        string _currentSelection;

        //filtering
        string _filter;
        /// <summary>
        /// Holds the Ids of expanded maps. LoadChildren walks only into these, except while a
        /// filter is active.
        /// </summary>
        CPDictionary _expansionKeys;
        /// <summary>
        /// Keeps the full filtered list, with its ancestors, so that expanding or collapsing during
        /// a search can rebuild rows from it.
        /// </summary>
        CPList _filterData;
        VisualizationType _vizType;
        #endregion

        #region Constructor

        public RPEditorMapOptionView(string contextId, string currentSelection, ObjectBlock itemSelected, string itemStyle, VisualizationType visualizationType) : base(contextId)
        {
            _currentSelection = currentSelection;
            _itemSelected = itemSelected;
            _itemStyle = itemStyle;
            _vizType = visualizationType;
            _expansionKeys = new CPDictionary();
            
            _searchBox = new CPSearchBox(this.ContextId, _itemStyle, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SearchEllipsis),
                null, null, null, null,
                delegate(string s) { FilterChanged(s); },
                null
            );
            _searchBox.BlackoutView = this;
            this.AddSubview(_searchBox);

            _grid = new CPGridView(this.ContextId);

            // Rows, the header and section headers all take the height of the item style guide.
            // This assumes itemStyle resolves to a guide.
            _grid.RowHeight = _grid.HeaderHeight = _grid.SectionHeaderHeight = this.SizingGuide.Height;
            _grid.RowSeparatorHeight = 0;
            this.AddSubview(_grid);

            var cd = new CPGridViewColumnDefinition(this.ContextId, this, delegate (string identifier) { return this.CreateCell(identifier); });
            cd.CreateHeaderBlock = delegate (CPGridView gridView, CPCellPath path) { return this.GetHeaderCell(); };
            _dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(cd);
            _dsh.AlwaysDisplaySectionHeaders = true;
            _dsh.SectionKey = "Grouping";
            _dsh.SectionSortType = CPSectionSortType.SortOrder;
            _dsh.SectionHeaderCellGenerator = delegate(CPGridView g, CPCellPath path) { return this.CreateSectionHeaderCell(g, ((CPRowPath)path).SectionIndex); };
            _grid.SetDataSource(_dsh);

            // Set the item selection when filtering
            SetSelectedExpansion();


            // The data is loaded only once the map store is ready. Until then the grid stays
            // empty.
            MapFileDataStore.WhenReady("", delegate 
            {
                _dsh.Data = LoadData();
            });

        }

        /// <summary>
        /// Gets the default header for the dsh
        /// </summary>
        /// <returns></returns>
        CPGridViewItemCell GetHeaderCell()
        {
            CPGridViewItemCell cell = _grid.DequeueReusableCellWithIdentifier("headerCell") as CPGridViewItemCell;
            if (cell == null)
            {
                cell = new CPGridViewItemCell(this.ContextId, _itemStyle, "headerCell");
                cell.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
                cell.TextLabel.SetFont((float)this.CurrentTheme.FontSizeBody, this.CurrentTheme.MediumFont);
                cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AvailableMaps));
                cell.SetCornerRadius(0);
            }
            return cell;
        }

        /// <summary>
        /// Handles the live filtering while typing
        /// </summary>
        /// <param name="filter"></param>
        void FilterChanged(string filter)
        {
            // Filters shorter than two characters clear the search and show the normal expanded
            // view again.
            if (filter != null && filter.Length >= 2)
            {
                _filter = filter;

                // Show all expansions when filering.
                _expansionKeys.Clear();
                var data = this.LoadData();

                // We need preserve the hierarchy, even if one of the objects with the hierarchy
                // does not have the filter text within it. E.g., maps at different levels (all with QBRData),
                // should be shown when we filter on FBRData.
                var orderedResult = new CPList();
                for (int i = 0; i < data.Count; i++)
                {
                    var mapInfo = data[i] as MapDataSourceInfo;
                    var parentInfo = mapInfo.ParentInfo;
                    var parentsToAdd = new CPList();
                    while (parentInfo != null)
                    {
                        // Show all parents
                        _expansionKeys[parentInfo.Id] = "expanded";
                        if (!orderedResult.Contains(parentInfo))
                        {
                            parentsToAdd.Add(parentInfo);
                        }
                        parentInfo = parentInfo.ParentInfo;
                    }
                    // Parents from the top
                    for (int j = parentsToAdd.Count-1; j >= 0; j--)
                    {
                        orderedResult.Add(parentsToAdd[j]);
                    }

                    // Matching item
                    if (!orderedResult.Contains(mapInfo))
                    {
                        orderedResult.Add(mapInfo);
                    }
                }

                _dsh.Data = orderedResult;
                _filterData = orderedResult;
            }
            else
            {
                _filter = null;
                _filterData = null;
                _dsh.Data = LoadData();
            }
            _grid.UpdateData(true);
        }

        /// <summary>
        /// Sets the selected expansion
        /// </summary>
        void SetSelectedExpansion()
        {
            if (_currentSelection != null)
            {
                var info = MapFileDataStore.Instance.GetInfo(_currentSelection);
                while (info != null && info.ParentInfo != null)
                {
                    _expansionKeys[info.ParentInfo.Id] = "expanded";
                    info = info.ParentInfo;
                }
            }
        }

        /// <summary>
        /// Loads the data into a new format, organized by hierarchy.
        /// </summary>
        /// <returns></returns>
        CPList LoadData()
        {
            string locale = EMLocalizationHelper.GetCurrentSupportedLocale();
            var arr = MapFileDataStore.Instance.ShapeFiles;
            var data = new CPList();
            if (arr != null)
            {
                for (int i = 0; i < arr.Count; i++)
                {
                    var item = arr[i] as MapDataSourceInfo;
                    // Set global map but never save it.
                    item.IndentLevel = 0;
                    if (IsMapSupported(item))
                    {
                        if (_filter == null || item.ContainsSearchTag(_filter, locale))
                        {
                            data.Add(item);
                        }
                        // Children are visited even when the parent itself does not match, so
                        // descendants that do match are still found.
                        LoadChildren(locale, 1, item, data);
                    }
                }
            }

            return data;
        }

        /// <summary>
        /// Loads the target item's children into the list, passes the item indent level and increments recursively.
        /// </summary>
        /// <param name="locale"></param>
        /// <param name="indentLevel"></param>
        /// <param name="item"></param>
        /// <param name="data"></param>
        void LoadChildren(string locale, int indentLevel, MapDataSourceInfo item, CPList data)
        {
            // Recursion happens only under expanded maps, or under every map when a filter is set.
            // Unsupported children are skipped along with their whole subtree.
            if (_expansionKeys.ContainsKey(item.Id) || _filter != null)
            {
                if (item.Children != null)
                {
                    for (int i = 0; i < item.Children.Count; i++)
                    {
                        var child = item.Children[i] as MapDataSourceInfo;
                        if (IsMapSupported(child))
                        {
                            child.IndentLevel = indentLevel;
                            // Children take the root's Grouping, which puts them in the same
                            // section as their root.
                            child.Grouping = item.Grouping;
                            if (_filter == null || child.ContainsSearchTag(_filter, locale))
                            {
                                data.Add(child);
                            }

                            LoadChildren(locale, indentLevel + 1, child, data);
                        }
                    }
                }
            }
        }
        #endregion
        #region Properties

        /// <summary>
        /// returns the predetermined item height
        /// </summary>
        public CPItemLayoutGuide SizingGuide
        {
            get
            {
                if (_itemStyle != null)
                {
                    return this.CurrentTheme.ResolveItemGuide(_itemStyle);
                }
                return null;
            }
        }

        public string PopupId { get; set; }

        #endregion
        #region Layout

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            var theme = this.CurrentTheme;
            double pad = this.CurrentTheme.Padding10;

            // The search box is laid out at its guide height with 10-unit padding. The grid fills
            // whatever is left below it.
            double searchBoxHeight = _searchBox.SizingGuide.Height;

            double top = pad;

            MeasureView(_searchBox, pad, top, w - (pad * 2), searchBoxHeight); // search box
            top += pad + searchBoxHeight;

            MeasureView(_grid, 0, top, w, h - top);
        }

        /// <summary>
        /// Creates a cell in the dsh when scrolling
        /// </summary>
        /// <param name="section"></param>
        /// <returns></returns>
        CPGridViewItemExpandableCell CreateSectionHeaderCell(CPGridView grid, int section)
        {
            var cell = grid.DequeueReusableCellWithIdentifier("sectionHeader") as CPGridViewItemExpandableCell;
            if (cell == null)
            {
                cell = new CPGridViewItemExpandableCell(this.ContextId, _itemStyle, "sectionHeader");
                cell.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
                // Tapping a section header expands or collapses its whole section.
                cell.AutoExpandCollapseSection = true;
                cell.SetCornerRadius(0);
            }

            string title = _dsh.ResolveSectionKey(section);
            if (title != null)
            {
                cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(title));
            }
            cell.LayoutCell();

            return cell;
        }

        /// <summary>
        /// Returns the count of immediate children in the given data set
        /// </summary>
        /// <param name="item"></param>
        /// <param name="data"></param>
        /// <returns></returns>
        int GetChildrenCount(MapDataSourceInfo item, CPList data, bool hasFilter)
        {
            // Counts the rows under an item that are shown in the given data, including deeper
            // descendants that are expanded.
            int count = 0;
            for (int i = 0; i < data.Count; i++)
            {
                var iteratorItem = data[i] as MapDataSourceInfo;
                if (iteratorItem.ParentInfo != null && iteratorItem.ParentInfo == item)
                {
                    count++;

                    // We need to add the children count if we are expanded, or we are filtering. If we are filtering
                    // all the data is expanded in CPGridViewItemExpandableCell, but not in _expansionKeys.
                    if (!hasFilter || _expansionKeys.ContainsKey(iteratorItem.Id))
                    {
                        // Make sure to also add the recursive children of that child
                        count += GetChildrenCount(iteratorItem, data, hasFilter);
                    }
                }
            }
            return count;
        }

        /// <summary>
        /// When filtering, match the children of the target item and return the data set, set to be inserted or removed.
        /// </summary>
        /// <param name="rowIndex"></param>
        /// <param name="item"></param>
        /// <param name="numberOfItems"></param>
        /// <param name="isExpanded"></param>
        /// <returns></returns>
        CPList ModifyFilterData(int rowIndex, MapDataSourceInfo item, int numberOfItems, bool isExpanded)
        {
            // Uses the filtered list to gather up to numberOfItems rows that follow the item,
            // which are then added to or removed from the current data.
            int index = -1;
            var newBaseData = new CPList();
            string parentString = null;
            bool isSubMap = false;
            // Find all the new data
            for (int i = 0; i < _filterData.Count; i++)
            {
                var iteratorItem = _filterData[i] as MapDataSourceInfo;
                if (iteratorItem.Id == item.Id)
                {
                    index = i;
                }
                else if (index != -1 && newBaseData.Count < numberOfItems)
                {
                    // Add the new items. Add the new map even if it is not expanded in _expansionKeys, as all the maps are
                    // expanded when filtering, in CPGridViewItemExpandableCell, but are not in _expansionKeys.
                    // Make sure that only one map is added to with a hierarchy with maps in it from the root to the lowest
                    // level (if we don't check for DocumentShapeId). E.g. when filtering by scatter maps usa/world are the same name
                    // so list then can have usa-states-united_states and usa-states-united_states/centers with the same parent.
                    if (parentString == null || iteratorItem.ParentInfo == null || parentString != iteratorItem.ParentInfo.Id || !isSubMap)
                    {
                        newBaseData.Add(iteratorItem);
                    }
                    parentString = iteratorItem.Id;
                    isSubMap = !_expansionKeys.ContainsKey(iteratorItem.Id);
                }
            }

            // Changes a copy of the current rows, so the data source is only replaced after the
            // copy is complete.
            var newData = ArrayUtility.CopyCPList(_dsh.Data);

            if (isExpanded)
            {
                for (int i = 0; i < newBaseData.Count; i++)
                {
                    newData.Insert(rowIndex + 1 + i, newBaseData[i]);
                }
            }
            else
            {
                // Walks backwards so that RemoveAt does not move the indexes still to be checked.
                // Rows are matched by Id.
                for (int i = newData.Count-1; i >= 0; i--)
                {
                    var item1 = newData[i] as MapDataSourceInfo;

                    for (int j = 0; j < newBaseData.Count; j++)
                    {
                        var item2 = newBaseData[j] as MapDataSourceInfo;
                        if (item1.Id == item2.Id)
                        {
                            newData.RemoveAt(i);
                            break;
                        }
                    }
                }
            }

            return newData;
        }

        /// <summary>
        /// Updates the dsh when expanding/collapsing a cell
        /// </summary>
        /// <param name="rowIndex"></param>
        /// <param name="data"></param>
        /// <param name="isExpanded"></param>
        void CellExpansionChanged(int rowIndex, MapDataSourceInfo data, bool isExpanded)
        {
            // Expansion keys are updated first because LoadData reads them.
            if (isExpanded)
            {
                _expansionKeys[data.Id] = "expanded";
            }
            else if (_expansionKeys.ContainsKey(data.Id))
            {
                _expansionKeys.RemoveValue(data.Id);
            }

            int numberOfItems = 0;
            if (_filter == null)
            {
                // Get children count before loading data if we are collapsing.
                // The expansion key is removed from the map info already at this point,
                // so the data set will have been updated to not include the children.
                if (!isExpanded)
                {
                    numberOfItems = GetChildrenCount(data, _dsh.Data, false);
                }
                _dsh.Data = LoadData();
                // Get children count after loading data if we are expanding.
                if (isExpanded)
                {
                    numberOfItems = GetChildrenCount(data, _dsh.Data, false);
                }
            }
            else
            {
                numberOfItems = GetChildrenCount(data, _filterData, true);
                _dsh.Data = ModifyFilterData(rowIndex, data, numberOfItems, isExpanded);
            }

            var ret = new CPList();
            // Row paths start just below the toggled row. For example, row 3 with 2 children gives
            // rows 4 and 5.
            for (int i = 1; i <= numberOfItems; i++)
            {
                ret.Add(new CPRowPath(rowIndex + i, 0));
            }

            if (isExpanded)
            {
                _grid.InsertRows(ret, new CPGridRowExpansionAnimator(rowIndex));
            }
            else
            {
                _grid.RemoveRows(ret, new CPGridRowCollapseAnimator(rowIndex));
            }
        }

        private CPGridViewCellBase CreateCell(string identifier)
        {
            var cell = new RPEditorMapOptionCell(this.ContextId, _itemStyle, identifier);
            cell.CheckedStateDelegate = this;
            cell.AddSelfReferenceExpansionChangedListener(delegate (object o, bool b)
            {
                var cellI = o as RPEditorMapOptionCell;
                CellExpansionChanged(((CPRowPath)cellI.Path).RowIndex, (MapDataSourceInfo)cellI.Data, b);
            });

            return cell;
        }

        #endregion

        #region CPGridViewCellSetupDelegate

        public void CellClicked(CPGridViewCellBase cell)
        {
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        public void CellDataSet(CPGridViewCellBase cell)
        {
            var curCell = (RPEditorMapOptionCell)cell;
            var item = (MapDataSourceInfo)cell.Data;
            // Only maps with a FileName get a radio button and can be chosen. Maps with children
            // show an expand arrow.
            curCell.IsExpandable = item.Children != null && item.Children.Count > 0;
            curCell.IsExpanded = _expansionKeys.ContainsKey(item.Id);
            curCell.Indent = true;
            curCell.IndentLevel = item.IndentLevel;
            bool isFilterable = !CPStringUtility.IsNullOrEmpty(item.FileName);
            curCell.SelectedState = item.Id == _currentSelection;
            curCell.IsRadioButton = isFilterable;
            CPGridViewCheckBoxEditMode editMode = CPGridViewCheckBoxEditMode.None;
            if (isFilterable)
            {
                editMode = curCell.IsExpandable ? CPGridViewCheckBoxEditMode.ExpandableRadioButton : CPGridViewCheckBoxEditMode.RadioButton;
            }
            curCell.EditMode = editMode;
            curCell.TextLabel.SetText(item.GetLocalizedName());
        }

        public void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
        {
            var item = (MapDataSourceInfo)cell.Data;
            // Only select indiviual charts
            if (!CPStringUtility.IsNullOrEmpty(item.FileName))
            {
                if (_itemSelected != null)
                {
                    _itemSelected(item.Id);
                }

                // Closes the popup after a map is chosen. The callback, if set, has already
                // received the Id.
                CPPopupManager.Manager(this.ContextId).ClosePopup(this.PopupId, true);
                
            }
        }

        public CPCheckedState IsCellChecked(CPGridViewItemCheckBoxCell cell)
        {
            return ((MapDataSourceInfo)cell.Data).Id == _currentSelection ? CPCheckedState.On : CPCheckedState.Off;
        }

        #endregion


        #region CPPopupDelegate

        public void PopupFinishedShowing()
        {
        }

        public void CleanupAfterPopupCloses()
        {
        }

        public void PopupClosing()
        {
        }

        #endregion
        #region Helpers

        /// <summary>
        /// Choropleth and scatter maps list only the maps that support them. Every other
        /// visualization type accepts all maps.
        /// </summary>
        private bool IsMapSupported(MapDataSourceInfo info)
        {
            switch (_vizType)
            {
                case VisualizationType.ChoroplethMap:
                    return info.SupportsChoropleth;
                case VisualizationType.ScatterMap:
                    return info.SupportsScatterMap;
                default:
                    return true;
            }
        }
        #endregion
    }
}
