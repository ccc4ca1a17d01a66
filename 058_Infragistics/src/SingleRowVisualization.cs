/*
 * Shows the first row of the widget's data as a vertical list, with one grid row per data column.
 * Each row has a color bar, the column label and the formatted value. Reload caches row 0's
 * conditional formatting bands by column name and sets the grid's row count to the column count.
 * The grid then asks for row heights, which are measured on a spare cell filled with the same
 * text. It also calls CellDataSet, which applies theme colors, picks the band or default bar
 * color, and sets the label and value. Numeric columns with a number spec are formatted by
 * ChartsUtility; all other columns use the table's own formatted value.
 */
using System;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Visualization that shows the single row of data from the data source.
    /// </summary>
    public class SingleRowVisualization : BaseVisualization, CPGridViewCellSetupDelegate
    {
        CPGridView _gridView;
        SingleRowDataSourceHelper _dsh;

        /// <summary>
        /// Maps column name to its row-0 band. Only columns that have a band get a key, and the map
        /// is null when there is no data.
        /// </summary>
        CPDictionary _formattingBandCache;

        /// <summary>
        /// Used only to measure row heights and never added to the grid.
        /// </summary>
        readonly SingleRowVisualizationCell _calculationCell;

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="contextId">Context ID.</param>
        public SingleRowVisualization(String contextId) : base(contextId)
        {
            _gridView = new CPGridView(ContextId);
            // No header and no separators; rows are separated only by spacing of 5 density-scaled
            // units.
            _gridView.HeaderHeight = 0;
            _gridView.RowSeparatorHeight = 0;
            _gridView.RowSpacing = NativeUIUtility.Utility().Densify(5);
            AddSubview(_gridView);

            // The cell factory creates SingleRowVisualizationCell. Passing this as the setup
            // delegate is what makes the grid call CellDataSet.
            _dsh = new SingleRowDataSourceHelper(ContextId, new CPGridViewColumnDefinition(ContextId, this, (identifier) => { return CreateCell(identifier); }));
            _gridView.SetDataSource(_dsh);
            // Row height depends only on the row; the section argument is ignored.
            _dsh.RowHeightListener = (r, s) => { return ResolveHeightForRow(r); };

            _calculationCell = new SingleRowVisualizationCell(ContextId, "temp");
        }

        /// <summary>
        /// Get DataSourceHelper.
        /// </summary>
        /// <returns>DataSourceHelper.</returns>
        public SingleRowDataSourceHelper GetHelper()
        {
            return _dsh;
        }

        /// <summary>
        /// Get CPGridView.
        /// </summary>
        /// <returns>CPGridView.</returns>
        public CPGridView GetGrid()
        {
            return _gridView;
        }

        private CPGridViewCellBase CreateCell(String identifier)
        {
            return new SingleRowVisualizationCell(ContextId, identifier);
        }

        /// <inheritdoc/>
        public override void ApplyTheme()
        {
            base.ApplyTheme();
            ApplyFontToCell(_calculationCell);
        }

        /// <summary>
        /// Fills the spare cell with this row's label and value and measures it at the current
        /// width, never going below LargeHitSize. For example, a preferred height of 30 with a
        /// LargeHitSize of 44 gives 44. Without data, it measures whatever text the spare cell last
        /// held.
        /// </summary>
        private Double ResolveHeightForRow(Int32 row)
        {
            if (HasData())
            {
                SetValuesOnCell(_calculationCell, row);
            }
            double rowHeight = _calculationCell.CalculatePreferredHeight(CurrentWidth);
            return Math.Max(CurrentTheme.LargeHitSize, rowHeight);
        }

        /// <inheritdoc/>
        protected override void ReloadData()
        {
            base.ReloadData();
            var dataTable = WidgetWrapper.Data;
            if (HasData())
            {
                var count = DataTableResultHelper.GetColumnCount(dataTable);
                _formattingBandCache = new CPDictionary();
                for (Int32 c = 0; c < count; c++)
                {
                    // Bands are looked up for row 0 only, since only the first row is shown.
                    var formattingBand = DataTableResultHelper.GetConditionalFormattingBand(dataTable, 0, c);
                    var name = DataTableResultHelper.GetNameForColumnAtIndex(dataTable, c);
                    if (formattingBand != null)
                    {
                        _formattingBandCache[name] = formattingBand;
                    }
                }

                // One grid row per data column: a 4-column table gives 4 rows.
                _dsh.SetNumberOfRows(count);
            }
            else
            {
                _formattingBandCache = null;
                _dsh.SetNumberOfRows(0);
                // No data also hides the grid through the ToggleNoData override.
                ToggleNoData(false);
            }
            _gridView.UpdateData(true);
        }

        /// <inheritdoc/>
        protected override void ToggleNoData(Boolean hasData)
        {
            base.ToggleNoData(hasData);
            // The grid is shown exactly when there is data.
            _gridView.IsHidden = !hasData;
        }

        /// <inheritdoc/>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            MeasureView(_gridView, 0, 0, w, h);
        }

        /// <inheritdoc/>
        public void CellClicked(CPGridViewCellBase cell)
        {
        }

        /// <inheritdoc/>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        /// <inheritdoc/>
        public void CellDataSet(CPGridViewCellBase c)
        {
            var cell = (SingleRowVisualizationCell)c;
            // The helper makes each row's data its cell path, so the grid row index is the data
            // column index.
            var row = ((CPRowPath)(CPCellPath)cell.Data).RowIndex;
            ApplyFontToCell(cell);
            cell.SetBackgroundColor(ColorUtility.ConvertToNative(Theme.SingleRowBackgroundColor));
            cell.PrimaryLabel.SetTextColor(ColorUtility.ConvertToNative(Theme.ForegroundColor));
            cell.SecondaryLabel.SetTextColor(ColorUtility.ConvertToNative(Theme.ForegroundColor));
            var columnName = DataTableResultHelper.GetNameForColumnAtIndex(WidgetWrapper.Data, row);
            if (NativeDictionaryUtility.ContainsKey(_formattingBandCache, columnName))
            {
                var band = (ConditionalFormattingBand)_formattingBandCache[columnName];
                cell.ColorAreaView.SetBackgroundColor(ColorUtility.ConvertToNative(VisualizationHelper.ResolveBandColor(band.Color, Theme)));
            }
            else
            {
                cell.ColorAreaView.SetBackgroundColor(ColorUtility.ConvertToNative(Theme.SingleRowSideBarColor));
            }

            SetValuesOnCell(cell, row);
        }

        void ApplyFontToCell(SingleRowVisualizationCell cell)
        {
            var fontSize = CurrentTheme.FontSizeBody;
            cell.PrimaryLabel.SetFont(fontSize, CurrentTheme.RegularFont);
            // Values use 1.5 times the body font size, truncated: a body size of 14 gives 21.
            cell.SecondaryLabel.SetFont((Int32)(fontSize * 1.5), CurrentTheme.RegularFont);
        }

        /// <summary>
        /// The column argument is both the grid row and the data column; values are always read
        /// from data row 0. Parentheses negative format maps to parentheses, and any other format
        /// maps to a minus sign. If the column is not numeric, has no spec or holds null, the
        /// table's formatted value is used.
        /// </summary>
        void SetValuesOnCell(SingleRowVisualizationCell cell, Int32 column)
        {
            cell.PrimaryLabel.SetText(DataTableResultHelper.GetLabelForColumnAtIndex(WidgetWrapper.Data, column));
            TableColumn columnObject = DataTableResultHelper.GetColumnAtIndex(WidgetWrapper.Data, column);
            String formattedLabel = null;
            if (columnObject != null && columnObject.Type == DashboardDataType.NumericType)
            {
                var numberSpec = DataTableResultHelper.ResolveNumberSpec(columnObject);
                if (numberSpec != null)
                {
                    object value = DataTableResultHelper.GetCellValue(WidgetWrapper.Data, 0, column);
                    if (value != null)
                    {
                        var doubleValue = NativeDataLayerUtility.ToDouble(value);
                        FormatSettingsNegativeNumberMode negativeNumberMode =
                            numberSpec.NegativeFormat == DashboardNegativeFormatType.Parentheses
                                ? FormatSettingsNegativeNumberMode.Parentheses
                                : FormatSettingsNegativeNumberMode.NegativeSymbol;
                        formattedLabel = ChartsUtility.LabelForValue(doubleValue, numberSpec.MKFormat, negativeNumberMode,
                            VisualizationHelper.ResolveFormattingType(numberSpec.FormatType), numberSpec.DecimalDigits,
                            numberSpec.CurrencySymbol, numberSpec.Locale);
                    }
                }
            }
            if (formattedLabel == null)
            {
                formattedLabel = DataTableResultHelper.GetCellFormattedValue(WidgetWrapper.Data, 0, column);
            }
            cell.SecondaryLabel.SetText(formattedLabel);
        }
    }
}
