using System.Windows.Media;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Data source for the grid. It holds the current table, the ordered list of column sorts, and
    /// for hierarchical data one row descriptor and one root-row number per table row.
    /// </summary>
    public class GridVisualizationDataSourceHelper : CPGridViewDatasourceHelper
    {
        IDataTableResult _dataTable;
        [WeakAttribute]
        DataSpec _dataSpec;
        [WeakAttribute]
        Widget _widget;

        /// <summary>
        /// -1 means there is no grand total row.
        /// </summary>
        public int GrandTotalRowIndex = -1;
        public System.Windows.Media.Color GrandTotalBorderColor;
        public System.Windows.Media.Color ExternalBorderColor;

        private CPList _columnSortInfos;
        private RowDescriptor[] _rowDescriptors;
        private int[] _rowRootIndex;
        private bool _hasExpansion;

        public GridVisualizationDataSourceHelper(string contextId) : base(contextId)
        {
            _columnSortInfos = new CPList();
        }

        public void ClearColumnSortInfos()
        {
            _columnSortInfos.Clear();
        }

        public CPList GetColumnSorts()
        {
            return _columnSortInfos;
        }

        /// <summary>
        /// Add column with this sort info if this column is not in the list. If this column is in the list, update sort info
        /// with the new sort info.
        /// </summary>
        /// <param name="sortInfo"></param>
        public void AddColumnSortInfo(GridColumnSortInfo sortInfo)
        {
            for (int ii = 0; ii < _columnSortInfos.Count; ii++)
            {
                GridColumnSortInfo currSortInfo = (GridColumnSortInfo)_columnSortInfos[ii];

                if (currSortInfo.ColumnName == sortInfo.ColumnName)
                {
                    // update existing column
                    sortInfo.SortIndex = currSortInfo.SortIndex;
                    _columnSortInfos.RemoveAt(ii);
                    _columnSortInfos.Insert(ii, sortInfo);
                    return;
                }
            }

            // column was not in the list already
            _columnSortInfos.Add(sortInfo);
        }

        /// <summary>
        /// Goes through each column header in the grid and check if it has sort info in the sort list. This handles the case 
        /// when the grid refreshes after columns have been swapped. In this case, hierarchy column, position 0, and some other column in the grid 
        /// swaps when reading data source, but the sort info is not updated. So if the hierarchy column was previously sorted, its 
        /// sort info will remain pointing to column 0, but grid headers in position 0 does not have the sort info, 
        /// so the sort annotation will not show. Another bad case is when the hierarchy column is displaying empire name in column 3, 
        /// but sort info is still pointing to column 0, so sort info might still show on an unsorted column. To handle these cases,  
        /// AdjustAvailableSort() goes through each column header, if it has a cooresponding sort info, the column index in the sort info 
        /// gets updated; but if no corresponding sort info, that means there is a change in which the column was sorted so the sort info for that column is removed.
        /// </summary>
        /// <param name="data"></param>
        /// <param name="hierarchySortInfo"></param>
        public void AdjustAvailableSorts(IDataTableResult data, GridColumnSortInfo hierarchySortInfo)
        {
            // Sort infos are looked up by column name, with an index fallback only for the
            // hierarchy column. Every sort whose column index is not found among the current
            // columns is then dropped.
            CPList colIndeciesWithSortInfo = new CPList();
            CPList foundSortInfos = new CPList();
            CPList foundColumnIndexes = new CPList();
            for (int ii = 0; ii < data.Table.ColumnCount; ii++)
            {
                TableColumn column = DataTableResultHelper.GetColumnAtIndex(data, ii);

                int indexFallback = -1;
                if (hierarchySortInfo != null && ii == hierarchySortInfo.ColumnIndex)
                {
                    indexFallback = hierarchySortInfo.ColumnIndex;
                }
                GridColumnSortInfo columnSortInfo = GetSortInfoByColumnName(column.Name, indexFallback);
                if (columnSortInfo != null)
                {
                    colIndeciesWithSortInfo.Add(columnSortInfo.ColumnIndex);
                    foundSortInfos.Add(columnSortInfo);
                    foundColumnIndexes.Add(ii);
                }
            }

            if (colIndeciesWithSortInfo.Count < NumberOfSorts)
            {
                for (int ii = 0; ii < NumberOfSorts; ii++)
                {
                    GridColumnSortInfo sortInfo = (GridColumnSortInfo)_columnSortInfos[ii];
                    bool columnIsSorted = false;
                    for (int jj = 0; jj < colIndeciesWithSortInfo.Count; jj++)
                    {
                        if ((int)colIndeciesWithSortInfo[jj] == sortInfo.ColumnIndex)
                        {
                            columnIsSorted = true;
                            break;
                        }
                    }
                    if (!columnIsSorted)
                    {
                        // sort is not used, so remove it from the sorting specification
                        RemoveColumnSortInfo(sortInfo.ColumnIndex);
                        // Removal shifts later entries down one place, so the same position is
                        // checked again.
                        ii--;
                    }
                }
            }

            // update old sort infos with the right col index, only now because the lookups and
            // removals above go by the old indexes
            for (int ii = 0; ii < foundSortInfos.Count; ii++)
            {
                ((GridColumnSortInfo)foundSortInfos[ii]).ColumnIndex = (int)foundColumnIndexes[ii];
            }
        }

        /// <summary>
        /// Removes the sort on this column and moves every later sort up one in sort order, keeping
        /// SortIndex continuous from 0. Nothing changes when the column is not sorted.
        /// </summary>
        public void RemoveColumnSortInfo(int columnIndex)
        {
            bool afterFound = false;
            int removeIndex = -1;
            for (int ii = 0; ii < _columnSortInfos.Count; ii++)
            {
                GridColumnSortInfo sortInfo = (GridColumnSortInfo)_columnSortInfos[ii];
                if (sortInfo.ColumnIndex == columnIndex)
                {
                    removeIndex = ii;
                    afterFound = true;
                }
                else if (afterFound)
                {
                    sortInfo.SortIndex--;
                }
            }
            if (removeIndex != -1)
            {
                _columnSortInfos.RemoveAt(removeIndex);
            }
        }

        public GridColumnSortInfo GetSortInfo(int columnIndex)
        {
            for (int ii = 0; ii < _columnSortInfos.Count; ii++)
            {
                if (((GridColumnSortInfo)_columnSortInfos[ii]).ColumnIndex == columnIndex)
                {
                    return (GridColumnSortInfo)_columnSortInfos[ii];
                }
            }
            return null;
        }

        public GridColumnSortInfo GetSortInfoByColumnName(string columnName, int indexFallback)
        {
            for (int ii = 0; ii < _columnSortInfos.Count; ii++)
            {
                if (((GridColumnSortInfo)_columnSortInfos[ii]).ColumnName == columnName)
                {
                    return (GridColumnSortInfo)_columnSortInfos[ii];
                }
            }
            if (indexFallback != -1)
            {
                return GetSortInfo(indexFallback);
            }
            return null;
        }

        /// <summary>
        /// Return sort index for sort info with this index, or number of sorts if there is no sort info with this index. 
        /// The lowest sort index is 0 and the highest sort index is numOfSorts-1.
        /// </summary>
        /// <param name="columnIndex"></param>
        /// <returns></returns>
        public int GetNewSortIndex(int columnIndex)
        {
            for (int ii = 0; ii < _columnSortInfos.Count; ii++)
            {
                GridColumnSortInfo sortInfo = (GridColumnSortInfo)_columnSortInfos[ii];
                if (sortInfo.ColumnIndex == columnIndex)
                {
                    return sortInfo.SortIndex;
                }
            }
            // An unsorted column would be placed last, after all existing sorts.
            return NumberOfSorts;
        }

        public int NumberOfSorts
        {
            get
            {
                return _columnSortInfos.Count;
            }
        }

        public override int GetNumberOfRowsInSection(int section)
        {
            if (_dataTable == null)
            {
                return 0;
            }
            return _dataTable.Table.RowCount;
        }
 
        /// <summary>
        /// For hierarchical data, rows with the same RootRowIndex next to each other get the same
        /// root number, starting at 0 and counting up. Example: roots 4,4,9 become 0,0,1. Row cells
        /// in column 0 are assumed to be HierarchyCells.
        /// </summary>
        public void SetDataTable(IDataTableResult data)
        {
            _dataTable = data;
            IDataTable table = data.Table;

            if (IsDataHierarchical(data))
            {
                int numOfRows = table.RowCount;

                _rowDescriptors = new RowDescriptor[numOfRows];
                _rowRootIndex = new int[numOfRows];
                int currRootIndex = -1;
                int numOfRootRows = -1;
                for (int ii = 0; ii < numOfRows; ii++)
                {
                    RowDescriptor rowDesc = ((HierarchyCell)table.GetCell(ii, 0)).RowDescriptor;
                    int rootIndex = rowDesc.RootRowIndex;
                    if (rootIndex != currRootIndex)
                    {
                        numOfRootRows++;
                        currRootIndex = rootIndex;
                    }

                    _rowRootIndex[ii] = numOfRootRows;
                    _rowDescriptors[ii] = rowDesc;
                }
                _hasExpansion = HasExpansion();
            }
            else
            {
                _rowDescriptors = null;
                _rowRootIndex = null;
                _hasExpansion = false;
            }
        }
        
        public bool IsDataHierarchical(IDataTableResult data)
        {
            // A table is hierarchical only when its first column is a pivot ad hoc or XMLA
            // hierarchy column. Missing or empty tables count as flat.
            if (data.Table == null || data.Table.ColumnCount <= 0)
            {
                return false;
            }
            TableColumn firstColumn = data.Table.Columns[0];
            if (firstColumn is PivotAdhocColumn || firstColumn is XmlaHierarchyColumn)
            {
                return true;
            }
            return false;
        }

        public IDataTableResult GetDataTable()
        {
            return _dataTable;
        }

        public DataSpec DataSpec
        {
            get
            {
                return _dataSpec;
            }
            set
            {
                _dataSpec = value;
            }
        }

        public VisualizationDataSpec VisualizationDataSpec
        {
            get
            {
                if (_widget != null)
                {
                    return _widget.VisualizationDataSpec;
                }
                return null;
            }
        }

        public Widget Widget
        {
            get
            {
                return _widget;
            }
            set
            {
                _widget = value;
            }
        }

        #region Expansion

        /// <summary>
        /// Builds the expansion path as the parents' unique names in the order of
        /// AbsoluteIndexesToParents, then the row's own unique name. A null name becomes "".
        /// </summary>
        public AdHocExpandedElement GetAdHocExpandedElementForRow(int row)
        {            
            HierarchyCell rootHierarchyCell = (HierarchyCell)_dataTable.Table.GetCell(row, 0);
            
            AdHocExpandedElement expandedElement = new AdHocExpandedElement();
            RowDescriptor rowDescriptor = _rowDescriptors[row];
            if (rowDescriptor.AbsoluteIndexesToParents.Length > 0)
            {
                for (int jj = 0; jj < rowDescriptor.AbsoluteIndexesToParents.Length; jj++)
                {
                    int rowIndex = rowDescriptor.AbsoluteIndexesToParents[jj];
                    string name = ((HierarchyCell)_dataTable.Table.GetCell(rowIndex, 0)).UniqueName;

                    expandedElement.Path.Add(name);
                }
                expandedElement.Path.Add(rootHierarchyCell.UniqueName == null ? "" :  rootHierarchyCell.UniqueName);
            }
            else
            {
                expandedElement.Path.Add(rootHierarchyCell.UniqueName == null ? "" : rootHierarchyCell.UniqueName);
            }
            return expandedElement;
        }

        /// <summary>
        /// Counts every row that lists this row among its parents, so all descendants are counted,
        /// not just direct children.
        /// </summary>
        public int GetNumberOfExpansionChildrenRows(int row)
        {
            int count = 0;
            if (_rowDescriptors != null)
            {
                for (int ii = 0; ii < _rowDescriptors.Length; ii++)
                {
                    int[] indiciesToParents = _rowDescriptors[ii].AbsoluteIndexesToParents;
                    foreach (int parentInd in indiciesToParents) 
                    {
                        if (parentInd == row) 
                        {
                            count++;
                            break;
                        }
                    }                   
                }
            }
            return count;
        }

        /// <summary>
        /// Needs _rowDescriptors to be set; only SetDataTable calls it, and only for hierarchical
        /// data.
        /// </summary>
        public bool HasExpansion()
        {
            for (int ii = 0; ii < _rowDescriptors.Length; ii++)
            {
                int[] indiciesToParents = _rowDescriptors[ii].AbsoluteIndexesToParents;
                if (indiciesToParents.Length > 0)
                {
                    return true;
                }
            }

            return false;
        }
        #endregion //Expansion

        /// <summary>
        /// Flat data uses the row index itself.
        /// </summary>
        public int GetRowRootIndex(int row)
        {
            if (_rowRootIndex != null)
            {
                if (row >= _rowRootIndex.Length)
                {
                    // this happens with grid totals rows
                    return row;
                }
                return _rowRootIndex[row];
            }
            return row;
        }
        
        public override object ResolveDataObjectForRow(CPCellPath path)
        {
            return null;
        }        

        public override CPGridViewCellBase GetRowSeparatorCell(CPGridView gridView, int row, int section)
        {
            CPGridViewRowSeparatorCell cell = (CPGridViewRowSeparatorCell)gridView.DequeueReusableCellWithIdentifier("rowSep");
            if (cell == null)
            {
                cell = new CPGridViewRowSeparatorCell(ContextId, "rowSep");
            }

            // The separator above the grand total row uses the grand total colour. The one below
            // it, or below the last row, uses the outer border colour.
            if (GrandTotalRowIndex != -1 && GrandTotalRowIndex - 1 == row)
            {
                cell.SetBackgroundColor(GrandTotalBorderColor);
            }
            else if ((GrandTotalRowIndex != -1 && GrandTotalRowIndex == row) || 
                GetNumberOfRowsInSection(0) - 1 == row)
            {       
                cell.SetBackgroundColor(ExternalBorderColor);
            }
            else
            {
                cell.SetBackgroundColor(gridView.RowSeparatorColor);
            }
            return cell;
        }
    }
}
