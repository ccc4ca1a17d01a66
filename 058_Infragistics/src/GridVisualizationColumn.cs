/*
 * Builds the header and body cells of one grid visualization column from a
 * GridVisualizationDataSourceHelper, which supplies values, sort state, hierarchy and formatting.
 * Each call turns the region-relative column index in the cell path into an absolute data-table
 * column by adding the counts of the regions to its left. It then dequeues a reusable cell or
 * creates one, and resets and restyles it. SetTheme must run before GetCell, because body cells
 * read colors and icon sizes from _theme. Right-fixed columns show link icons instead of data, so
 * they skip sort lookup, hierarchy and highlighting.
 */
using System;
using System.Windows.Media;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class GridVisualizationColumn : CPGridViewColumnDefinition
    {
        protected GridVisualizationSettings _settings;
        protected DashboardDataType _columnType;
        protected DashboardTheme _theme;
        private bool _gridAllowExpansion;
        private int _numberOfAdhocFields;
        private bool _allowMultiSort;
        private bool _allowSort;
        private bool _isInEditorView;
        /// <summary>
        /// When true, left-fixed cells are enabled even if the row has no hierarchy data for that
        /// column.
        /// </summary>
        private bool _mustEnableCellForFixedLeftCols;
        /// <summary>
        /// When true, the last row of section 0 is treated as a grand total. That row gets no
        /// expansion, a localized label in its first left-fixed column, and a top border.
        /// </summary>
        public bool HasTotalsRow;
        
        /// <summary>
        /// Assigned as the Delegate of every header and body cell this column returns.
        /// </summary>
        [WeakAttribute]
        public GridVisualizationCellDelegate CellDelegate;

        /// <summary>
        /// Stores the grid-wide flags only; _theme stays null until SetTheme is called.
        /// </summary>
        public GridVisualizationColumn(string contextId, GridVisualizationSettings gridSettings, DashboardDataType dataType, string colName, bool canExpandRow, int numOfAdhocFields, bool canSort, bool canMultiSort, bool isInEditorView, bool mustEnableCellForFixedLeftCols) : 
            base(contextId, colName, null, null)
        {
            _settings = gridSettings;
            _columnType = dataType;
            _gridAllowExpansion = canExpandRow;
            _numberOfAdhocFields = numOfAdhocFields;
            _allowSort = canSort;
            _allowMultiSort = canMultiSort;
            _isInEditorView = isInEditorView;
            _mustEnableCellForFixedLeftCols = mustEnableCellForFixedLeftCols;
        }

        public override CPGridViewCellBase GetHeaderCell(CPGridView gridView, CPCellPath path)
        {
            string headerCellIdentifier = "";
            int colIndex = path.ColumnIndex;
            CPGridViewFixedColumnDirection fixedColDir = path.FixedColumnDirection;
            // The cast requires the grid's data source to be this helper type; any other source
            // throws InvalidCastException.
            GridVisualizationDataSourceHelper dsh = (GridVisualizationDataSourceHelper)gridView.GetDataSource();

            if (fixedColDir == CPGridViewFixedColumnDirection.Left)
            {
                headerCellIdentifier = "fixedLeftHeaderCell";
            }
            else if (fixedColDir == CPGridViewFixedColumnDirection.Right)
            {
                headerCellIdentifier = "fixedRightHeaderCell";
                // Right-fixed columns come after all left-fixed and scrolling columns. Example:
                // with 2 left-fixed and 5 scrolling columns, right-fixed index 0 becomes 7.
                colIndex += dsh.GetNumberOfFixedLeftColumnsInGrid() + dsh.GetNumberOfColumnsInGrid();
            }
            else
            {
                headerCellIdentifier = "headerCell";
                // Scrolling columns are offset past the left-fixed ones; left-fixed indexes are
                // already absolute.
                colIndex += dsh.GetNumberOfFixedLeftColumnsInGrid();
            }

            // The identifier depends only on the region, so any header cell from the same region
            // can be recycled here.
            GridVisualizationHeaderCell cell = (GridVisualizationHeaderCell)gridView.DequeueReusableCellWithIdentifier(headerCellIdentifier);
            if (cell == null)
            {
                cell = new GridVisualizationHeaderCell(ContextId, headerCellIdentifier, _isInEditorView);
            }

            cell.Delegate = CellDelegate;
            
            GridColumnSortInfo sortInfo = null;
            // Right-fixed columns get no sort info. Other columns look it up by column name, and
            // -1 disables the index fallback.
            if (fixedColDir != CPGridViewFixedColumnDirection.Right)
            {
                TableColumn column = DataTableResultHelper.GetColumnAtIndex(dsh.GetDataTable(), colIndex);

                sortInfo = dsh.GetSortInfoByColumnName(column.Name, -1);
            }

            // Figure out column alignment
            System.Windows.TextAlignment columnTextAlignment = System.Windows.TextAlignment.Center;
          
     
            // Center alignment is kept unless a style exists, because GetColumnTextAlignment reads
            // _settings.Style without a null check.
            if (_settings.Style != null)
            {
                columnTextAlignment = GetColumnTextAlignment();
            }
            
            // colIndex is the absolute index here, not the path's region-relative one.
            cell.Setup(_theme, colIndex, headerText, columnTextAlignment, sortInfo,
                 dsh.NumberOfSorts, dsh.GetNumberOfFixedLeftColumnsInGrid(), dsh.GetNumberOfColumnsInGrid(), dsh.GetNumberOfFixedRightColumnsInGrid(),
                _allowSort, _allowMultiSort);

            return cell;
        }

        /// <summary>
        /// Update column theme so that column cells reflect the current theme.
        /// </summary>
        /// <param name="dashTheme"></param>
        public void SetTheme(DashboardTheme dashTheme)
        {
            // GetCell dereferences _theme for colors and icon sizes, so this must be called before
            // the first body cell is requested.
            _theme = dashTheme;
        }


        /// <summary>
        /// Returns the text alignment to be used for a given column in the GridVisualization
        /// </summary>
        /// <returns>The alignment name from the GridVisualization SettingsPane selection</returns>
        protected System.Windows.TextAlignment GetColumnTextAlignment()
        {
            // Date, DateTime and Time share the date alignment, Number uses the numeric alignment,
            // and every other type falls to the text alignment.
            if (_columnType == DashboardDataType.Date ||
                        _columnType == DashboardDataType.DateTime ||
                        _columnType == DashboardDataType.Time)
            {
                return VisualizationHelper.ResolveTextAlignment(_settings.Style.DateAlignment);
            }
            else if (_columnType == DashboardDataType.Number)
            {
                return VisualizationHelper.ResolveTextAlignment(_settings.Style.NumericAlignment);
            }
            else
            {
                return VisualizationHelper.ResolveTextAlignment(_settings.Style.TextAlignment);
            }
        }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
            // The same cast rule as in GetHeaderCell applies.
            GridVisualizationDataSourceHelper gridDSH = (GridVisualizationDataSourceHelper)dsh;
            string cellIdentifier = "";
            int columnIndex = path.ColumnIndex;
            int numOfLeftFixedCols = gridDSH.GetNumberOfFixedLeftColumnsInGrid();
            int numOfRightFixedCols = gridDSH.GetNumberOfFixedRightColumnsInGrid();
            int totalNumOfCols = gridDSH.GetNumberOfColumnsInGrid();

            if (path.FixedColumnDirection == CPGridViewFixedColumnDirection.Left)
            {
                // Identifiers include the row and the region-relative column, so a dequeued cell
                // is one previously used at the same position.
                cellIdentifier = "fixedLeftCell_" + path.RowIndex.ToString() + "_" + path.ColumnIndex.ToString();
            }
            else if (path.FixedColumnDirection == CPGridViewFixedColumnDirection.Right)
            {
                cellIdentifier = "fixedRightCell_" + path.RowIndex.ToString() + "_" + path.ColumnIndex.ToString();
                // Same absolute-index mapping as in GetHeaderCell.
                columnIndex += numOfLeftFixedCols + totalNumOfCols;
            }
            else
            {
                cellIdentifier = "cell_" + path.RowIndex.ToString() + "_" + path.ColumnIndex.ToString();
                columnIndex += numOfLeftFixedCols;
            }
            GridVisualizationCell gridviewCell = (GridVisualizationCell)gridView.DequeueReusableCellWithIdentifier(cellIdentifier);
            if (gridviewCell == null)
            {
                gridviewCell = new GridVisualizationCell(ContextId, cellIdentifier);
            }
          
            // Clears recycled state first: no icon and disabled. The cell is re-enabled below only
            // for hierarchy data, the left-fixed flag, or a link icon.
            gridviewCell.SetIcon(null);
            gridviewCell.Delegate = CellDelegate;
            gridviewCell.Disable();

            // Don't allow expansion on leaf nodes or "Total" rows 
            bool isGrandTotal = HasTotalsRow && gridDSH.GetNumberOfRowsInSection(0) == path.RowIndex + 1;
            
            // The grand total is the last row when HasTotalsRow is set; for example, with 10 rows
            // it is RowIndex 9. Highlighting is checked only outside the right-fixed region.
            bool isHighlightCell = path.FixedColumnDirection != CPGridViewFixedColumnDirection.Right &&
                DataTableResultHelper.IsHighlightedCellInRow(gridDSH.GetDataTable(), path.RowIndex);

            if (path.FixedColumnDirection != CPGridViewFixedColumnDirection.Right)
            {
                int indentation = 0;
                DataTableResultHelper.HierarchyCell data = DataTableResultHelper.GetHierarchyCell(gridDSH.GetDataTable(), path.RowIndex, columnIndex);
                bool dataExpandedState = false;
                bool cellCanExpand = false;
                // A hierarchy cell enables the cell and supplies its indentation, its expanded
                // state, and whether the data can expand further.
                if (data != null)
                {
                    gridviewCell.Enable();
                    indentation = data.Indentation;
                    dataExpandedState = data.IsExpanded;
                    cellCanExpand = DataSpevelviDex.CanExpand(gridDSH.Widget, gridDSH.GetDataTable(), columnIndex, path.RowIndex);
                }
                else if (path.FixedColumnDirection == CPGridViewFixedColumnDirection.Left && _mustEnableCellForFixedLeftCols)
                {
                    gridviewCell.Enable();
                }
                bool isForecastingEnabled = isHighlightCell &&
                    (DataSpevelviDex.IsForecastingEnabled(gridDSH.Widget) || DataSpevelviDex.IsLinearRegressionWithForecastEnabled(gridDSH.Widget));

                bool isCellValueDuplicated = DataTableResultHelper.IsDuplicatedCell(gridDSH.GetDataTable(), path.RowIndex, columnIndex);

                // The expand control requires an expandable row and grid expansion turned on. It
                // is hidden on the grand total, on duplicated values, and on highlighted rows when
                // forecasting or linear regression with forecast is on.
                bool cellShowIndentation = cellCanExpand &&
                    !isGrandTotal && _gridAllowExpansion && !isCellValueDuplicated && !isForecastingEnabled;
                // The first flag ignores duplication and forecasting; those conditions only affect
                // the fourth argument.
                gridviewCell.SetIndentation((data != null && !isGrandTotal && _gridAllowExpansion),
                                        indentation,
                                        dataExpandedState,
                                        cellShowIndentation,
                                        _theme.ForegroundColor);

                gridviewCell.Font = ThemeManager.Theme(ContextId).RegularFont;
                gridviewCell.OverrideFontSize = (float)VisualizationHelper.ResolveFontSize(ContextId, _settings.FontSize);
                gridviewCell.TextLabel.SetTextColor(ColorUtility.ConvertToNative(_theme.ForegroundColor));

                IDataTableResult dataTable = gridDSH.GetDataTable();

                if (isGrandTotal)
                {
                    gridviewCell.TextLabel.SetText(DataTableResultHelper.GetCellFormattedValue(dataTable, path.RowIndex, columnIndex));
                    gridviewCell.SetIcon(null);
                    // In the first left-fixed column, the formatted value is replaced by the bold,
                    // localized Grand Total label.
                    if (path.ColumnIndex == 0 && path.FixedColumnDirection == CPGridViewFixedColumnDirection.Left)
                    {
                        gridviewCell.Font = ThemeManager.Theme(ContextId).BoldFont;
                        gridviewCell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GrandTotal));
                    }
                }
                else
                {
                    if (isCellValueDuplicated)
                    {
                        // don't show value for duplicated rows
                        gridviewCell.TextLabel.SetText("");
                    }
                    else
                    {
                        gridviewCell.TextLabel.SetText(DataTableResultHelper.GetCellFormattedValue(dataTable, path.RowIndex, columnIndex));
                    }
                    ConditionalFormattingBand band = DataTableResultHelper.GetConditionalFormattingBand(dataTable, path.RowIndex, columnIndex);
                    if (band != null)
                    {
                        // A conditional-formatting band supplies the icon shape and color, and the
                        // icon is resized to the theme's CF icon size.
                        gridviewCell.SetIcon(VisualizationHelper.ResolveConditionalFormattingShape(band.Shape));
                        gridviewCell.OverrideIconSize = _theme.CFIconSize();
                        gridviewCell.SetIconColor(VisualizationHelper.ResolveBandColor(band.Color, _theme));
                    }                 
                    else
                    {
                        gridviewCell.SetIcon(null);
                    }
                    gridviewCell.RefreshIcon();
                }

                // if column has text alignment set in the settings pane, override text alignment
                // otherwise just use default alignment 
                if (_settings.Style != null)
                    gridviewCell.TextLabel.SetTextAlignment(GetColumnTextAlignment());

            }
            else
            {
                // Link expansion target if there is such column
                if (!isGrandTotal)
                {
                    // Right-fixed cells show a link icon in the accent color with the OPACITY_60
                    // alpha, except on the grand total row, which stays disabled and without an
                    // icon.
                    PathIcon iconPath = EMIcons.Icons().GetLinkIcon(); 
                    gridviewCell.SetIcon(iconPath);
                    gridviewCell.SetIconColor(ColorUtility.TransitionAlpha(ThemeManager.Theme(ContextId).AccentColor.Color, DashboardTheme.OPACITY_60));
                    gridviewCell.Enable();
                }
                else
                {
                    gridviewCell.SetIcon(null);
                }

                gridviewCell.RefreshIcon();
            }

            // The background alternates by root-row parity, so all rows under one root share a
            // color. Example: root indexes 0, 0, 1 give background, background, alt. Without
            // hierarchy, the root index is the row itself.
            int rowColor = gridDSH.GetRowRootIndex(path.RowIndex) % 2 == 0 ?
                _theme.WidgetBackgroundColor : _theme.GridAltRowColor;
            if (isHighlightCell)
            {
                // Highlighted cells replace the alternating color; the alternating color is passed
                // in as input.
                rowColor = VisualizationHelper.GetBackgroundColorForHighlightedCell(gridDSH.Widget, _theme, 
                    gridDSH.GetDataTable(), path.RowIndex, columnIndex, rowColor);
            }
            gridviewCell.SetBackgroundColor(ColorUtility.ConvertToNative(rowColor));

            // The last row gets the external bottom border. If it is also the grand total, it gets
            // a fixed-color top border that sets it apart from the data rows above.
            if (gridDSH.GetNumberOfRowsInSection(path.SectionIndex) == path.RowIndex + 1)
            {
                gridviewCell.ShowBottomBorder(GridVisualization.GetExternalBorderColorInt(_theme), false);

                if (isGrandTotal)
                {
                    gridviewCell.ShowTopBorder(GridVisualization.GetFixedBorderColorInt(_theme), false);
                }
                else
                {
                    gridviewCell.ShowTopBorder(0, false);
                }
            }
            else
            {
                gridviewCell.ShowTopBorder(0, false);
                gridviewCell.ShowBottomBorder(0, false);
            }

            if (path.ColumnIndex == 0)
            {
                // A left border goes on column 0 of the left-fixed region, of the scrolling region
                // when there are no left-fixed columns, or of the right-fixed region. The
                // right-fixed one uses the fixed color to divide it from the scrolling area; the
                // others use the external color.
                if (path.FixedColumnDirection == CPGridViewFixedColumnDirection.Left ||
                    numOfLeftFixedCols == 0 && path.FixedColumnDirection == CPGridViewFixedColumnDirection.None ||
                        path.FixedColumnDirection == CPGridViewFixedColumnDirection.Right)
                {
                    gridviewCell.ShowLeftBorder(path.FixedColumnDirection == CPGridViewFixedColumnDirection.Right ?
                        GridVisualization.GetFixedBorderColorInt(_theme) : GridVisualization.GetExternalBorderColorInt(_theme), false);
                }
                else
                {
                    gridviewCell.ShowLeftBorder(0, false);
                }
            }
            else
            {
                gridviewCell.ShowLeftBorder(0, false);
            }

            // isLastFixedLeftColumn marks the boundary into the scrolling area; isLastColumn marks
            // the last scrolling column when right-fixed columns follow it.
            bool isLastFixedLeftColumn = path.ColumnIndex + 1 == numOfLeftFixedCols && path.FixedColumnDirection == CPGridViewFixedColumnDirection.Left;
            bool isLastColumn = numOfRightFixedCols > 0 && path.FixedColumnDirection == CPGridViewFixedColumnDirection.None && path.ColumnIndex + 1 == totalNumOfCols;

            if (isLastFixedLeftColumn ||
                path.FixedColumnDirection == CPGridViewFixedColumnDirection.None &&
                path.ColumnIndex == gridDSH.GetNumberOfColumnsInGrid() - 1 && gridDSH.GetNumberOfFixedRightColumnsInGrid() == 0 ||
                path.FixedColumnDirection == CPGridViewFixedColumnDirection.Right)
            {
                // The fixed color ends the left-fixed region; the external color goes on the
                // grid's outer right edge and on every right-fixed column.
                gridviewCell.ShowRightBorder(isLastFixedLeftColumn ? GridVisualization.GetFixedBorderColorInt(_theme) : GridVisualization.GetExternalBorderColorInt(_theme), false);
            }
            else if (path.ColumnIndex - gridDSH.GetNumberOfFixedLeftColumnsInGrid() != gridDSH.GetNumberOfColumnsInGrid() - 1 && !isLastColumn)
            {
                // Interior columns get a vertical separator. The last scrolling column before
                // right-fixed columns gets 0 instead, leaving that edge to the right-fixed
                // column's left border.
                gridviewCell.ShowRightBorder(GridVisualization.GetVerticalSeparatorColorInt(_theme), false);
            }
            else
            {
                gridviewCell.ShowRightBorder(0, false);
            }
                       
            // Layout complete, layout the GridVisualizationCell itself
            gridviewCell.LayoutCell();

            return gridviewCell;
        }
    }
}
