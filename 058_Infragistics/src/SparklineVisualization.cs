/*
 * Shows a grid in which each row carries a sparkline. Before the base grid reloads or updates, the
 * raw data result is wrapped once in a SparklinesVirtualTable built from the theme and settings.
 * That wrapped table is recognised by a last column named "_rp_sparklines", and later passes only
 * ask it for a compatible copy. Column creation routes each data position to a difference column,
 * the sparkline column or a base column. Tooltips and clicks on sparkline cells read the
 * SparklineData held by the cell, and values are formatted with the spec captured from the raw
 * table's second column.
 */
using System;
using System.Windows;
using Infragistics.ReportPlus.DaaS.Utility;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class SparklineVisualization : GridVisualization
    {
        /// <summary>
        /// Taken from raw column 1 when the data is wrapped, and otherwise set to the money default
        /// at the end of EnsureSparklinesData. Tooltip values are formatted with it.
        /// </summary>
        NumberFormattingSpec _valuesFormattingSpec;

        #region constructor
        public SparklineVisualization(string contextId)
            : base( contextId, false )
        {
        }

        protected override GridVisualizationDataSourceHelper CreateDataSourceHelper()
        {
            return new SparklinesDataSourceHelper(ContextId);
        }

        /// <summary>
        /// The data must be wrapped before base.ReloadData so that the base grid reads the
        /// sparkline table rather than the raw one.
        /// </summary>
        protected override void ReloadData()
        {
            if( HasData()) 
            {
                EnsureSparklinesData();
                base.ReloadData();
            }
            else
            {
                ToggleNoData(false);
            }
        }

        #endregion

        #region data
        /// <summary>
        /// A raw table counts as data only with more than two columns, so a two-column result gives
        /// false. Once the last column is "_rp_sparklines", the wrapped table counts regardless of
        /// its column count.
        /// </summary>
        protected override bool HasData()
        {
            if(base.HasData())
            {
                // data not yet converted to sparklines
                if (this.WidgetWrapper.Data.Table.GetColumn(this.WidgetWrapper.Data.Table.ColumnCount - 1).Name != "_rp_sparklines" )
                    return this.WidgetWrapper.Data.Table.ColumnCount > 2;
                else
                    return true;
            }

            return false;
        }

        /// <summary>
        /// Converts the widget data in place. A raw result is wrapped into a new
        /// SparklinesVirtualTable, while an already wrapped table is rebuilt through
        /// GetCompatibleTable so that theme or settings changes take effect.
        /// </summary>
        void EnsureSparklinesData()
        {
            if (this.WidgetWrapper.Data != null && this.WidgetWrapper.Data.Table.ColumnCount > 0)
            {
                if (this.WidgetWrapper.Data.Table.GetColumn(this.WidgetWrapper.Data.Table.ColumnCount - 1).Name != "_rp_sparklines")
                {
                    // Holds the raw result, because WidgetWrapper.Data is overwritten below and
                    // the virtual table is built from the original.
                    IDataTableResult unchangedData = this.WidgetWrapper.Data;

                    if ( HasData() && unchangedData.Table.ColumnCount > 2)
                    {
                        var sparklineSettings = (SparklineVisualizationSettings)this.Settings;

                        // The cast needs raw column 1 to carry number formatting. Its spec is
                        // later used for every tooltip value.
                        _valuesFormattingSpec = (NumberFormattingSpec)unchangedData.Table.GetColumn(1).Formatting;

                        var sparklineTable = new SparklinesVirtualTable(unchangedData, this.Theme, sparklineSettings.ChartType, GetNoticeText(), sparklineSettings.ShowLastTwoValues, sparklineSettings.ShowDifference, sparklineSettings.PositiveIsRed);

                        // Keeps the raw WidgetId and MaxCells. After this assignment, the last
                        // column name makes later calls take the branch below instead of wrapping
                        // again.
                        IDataTableResult sparklineResults = new DataTableResult(unchangedData.WidgetId,
                            sparklineTable,
                            unchangedData.MaxCells);

                        this.WidgetWrapper.Data = sparklineResults;
                    }
                }
                else if ( this.WidgetWrapper.Data.Table is SparklinesVirtualTable )
                {
                    var sparklineSettings = (SparklineVisualizationSettings)this.Settings;

                    SparklinesVirtualTable st = ((SparklinesVirtualTable)this.WidgetWrapper.Data.Table).GetCompatibleTable(this.Theme, sparklineSettings.ChartType, GetNoticeText(), sparklineSettings.ShowLastTwoValues, sparklineSettings.ShowDifference, sparklineSettings.PositiveIsRed);

                    // When GetCompatibleTable returns null, the current wrapped table is kept as
                    // is.
                    if ( st != null )
                    {
                        // Unlike the first wrap, MaxCells is passed as null here.
                        IDataTableResult sparklineResults = new DataTableResult(this.WidgetWrapper.Data.WidgetId,
                            st, (int?)null);

                        this.WidgetWrapper.Data = sparklineResults;
                    }
                }
            }

            // Covers the case where no wrap happened on this pass and no spec was captured
            // earlier.
            if (_valuesFormattingSpec == null )
                _valuesFormattingSpec = (NumberFormattingSpec)DashboardModelUtils.GetDefaultFormattingSpec(DashboardDataType.Money);
        }

        /// <summary>
        /// Wrapping runs before base.UpdateData for the same reason as in ReloadData.
        /// </summary>
        protected override void UpdateData(bool render)
        {
            this.EnsureSparklinesData();
            base.UpdateData(render);
        }
        #endregion

        #region theme
        /// <summary>
        /// The helper is the one built by CreateDataSourceHelper. It needs the new theme after the
        /// base has applied it.
        /// </summary>
        public override void ApplyTheme()
        {
            base.ApplyTheme();
            ((SparklinesDataSourceHelper)_dsh).Theme = Theme;
        }
        #endregion

        #region virtual table support

        /// <summary>
        /// Returns one label per column from firstColIndex up to but not including columnCount,
        /// using the column name when the label is null. For example, firstColIndex 1 and
        /// columnCount 4 give three labels, taken from columns 1, 2 and 3.
        /// </summary>
        public static object[] GetLabels(IDataTable table, int firstColIndex, int columnCount)
        {
            object[] labels = new object[columnCount - firstColIndex];
            int labelsIndex = 0;

            for (int x = firstColIndex; x < columnCount; x++)
            {
                TableColumn column = (TableColumn)table.GetColumn(x);

                labels[labelsIndex] = column.Label == null ? column.Name : column.Label;
                labelsIndex++;
            }

            return labels;
        }

        /// <summary>
        /// Builds one row's series across the same column range, storing NaN for any column whose
        /// value array is null. Colour and shape come from GetIndicatorData over the last two
        /// columns. With columnCount 5, it passes index 4 and then index 3.
        /// </summary>
        public static SparklineData GetRowData(IDataTableResult data, DashboardTheme theme, int row, int firstColIndex, int columnCount, bool positiveIsRed)
        {
            double[] values = new double[columnCount - firstColIndex];
            int valuesIndex = 0;

            for (int x = firstColIndex; x < columnCount; x++)
            {
                double[] colValues = DataTableResultHelper.GetValuesForColumnAtIndex(data, x);

                if (colValues==null)
                {
                    values[valuesIndex] = Double.NaN;
                }
                else
                    values[valuesIndex] = (double)colValues.GetValue(row);

                valuesIndex++;
            }

            var indicatorData = IndicatorVisualization.GetIndicatorData(data, theme, row, columnCount - 1, columnCount - 2, positiveIsRed);

            return new SparklineData() { valueColor = indicatorData.valueColor, shape = indicatorData.shape, values = values, rowIndex = row };
        }
        #endregion


        /// <summary>
        /// Positions shift with the settings. With both ShowLastTwoValues and ShowDifference on,
        /// positions 1 and 2 are base columns, 3 is the difference column and 4 is the sparkline.
        /// With only the difference on, these are 1 and 2. With neither, the sparkline sits at 1,
        /// and with only last two values it sits at 3.
        /// </summary>
        protected override GridVisualizationColumn CreateGridVisualizationColumn(int dataPos, GridVisualizationSettings gridSettings, DashboardDataType dataType, String colName, bool canExpandRow, int numOfAdhocFields, bool canSort, bool canMultiSort)
        {
            var sparklineSettings = (SparklineVisualizationSettings)gridSettings;

            bool hasDiffernce = sparklineSettings.ShowDifference;
            bool hasLastTwoValues = sparklineSettings.ShowLastTwoValues;

            if ( hasDiffernce && ( (hasLastTwoValues && dataPos == 3) || (!hasLastTwoValues && dataPos == 1)) )
            {
                return new SparklinesDifferenceColumn(this.ContextId, sparklineSettings, dataType, colName, false, 0, !IsInEditorView /*canSort*/, false, IsInEditorView, CanFilterBy());
            }

            int sparklinesPos = 1;

            if ( hasLastTwoValues)
                sparklinesPos += 2;
            if (hasDiffernce)
                sparklinesPos += 1;

            if (dataPos == sparklinesPos)
                return new SparklineGridColumn(this.ContextId, sparklineSettings, dataType, colName, false, 0, false, false, IsInEditorView, CanFilterBy()) 
                { Width = CPColumnWidth.CreateWithFixedWidth(NativeUIUtility.Utility().Densify(300), NativeUIUtility.Utility().Densify(100)) };
            else
            {
                // Position 0 keeps the sorting flags it was given. Every other base column loses
                // sorting in the editor view.
                if ( dataPos > 0 )
                {
                    canSort = canSort && !IsInEditorView;
                    canMultiSort = canMultiSort && !IsInEditorView;
                }

                return base.CreateGridVisualizationColumn(dataPos, gridSettings, dataType, colName, canExpandRow, numOfAdhocFields, canSort, canMultiSort);
            }
        }

        /// <summary>
        /// Items are added from the last label to the first, so the most recent period appears at
        /// the top. The labels and values arrays are indexed together.
        /// </summary>
        protected override CPList ExtractToolTipInfo(Object tooltipsObject)
        {
            if (tooltipsObject is SparklineData)
            {
                CPList list = new CPList();
                SparklineData sparklineDate = (SparklineData)tooltipsObject;

                for (int x = sparklineDate.labels.Length - 1; x >= 0 ; x--)
                {
                    string label = (string)sparklineDate.labels[x];
                    list.Add(new TooltipPopupItem( this.ContextId, label, GetFormattedValue(sparklineDate.values[x], _valuesFormattingSpec), null, null ) );
                }

                return list;
            }
            else
             return base.ExtractToolTipInfo(tooltipsObject);
        }

        /// <summary>
        /// For a sparkline, the title is the SparklineData's displayValue.
        /// </summary>
        protected override string GetTooltipTitle(object tooltipsObject )
        {
            if (tooltipsObject is SparklineData)
            {
                return ((SparklineData)tooltipsObject).displayValue;
            }
            else
                return base.GetTooltipTitle(tooltipsObject);
        }

        protected override int GetRowIndex(object tooltipsObject)
        {
            if (tooltipsObject is SparklineData)
            {
                return ((SparklineData)tooltipsObject).rowIndex;
            }

            return base.GetRowIndex(tooltipsObject);
        }


        /// <summary>
        /// A null currency symbol becomes "$". The Parenthesis negative format maps to Parentheses,
        /// and any other format maps to WindowsFormat.
        /// </summary>
        private static string GetFormattedValue(double value, NumberFormattingSpec spec)
        {
            return ChartsUtility.LabelForValue((double)value, spec.MKFormat, spec.NegativeFormat == DashboardNegativeFormatType.Parenthesis ? FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.WindowsFormat, VisualizationHelper.ResolveFormattingType(spec.FormatType), spec.DecimalDigits, spec.CurrencySymbol == null ? "$" : spec.CurrencySymbol, spec.Locale);
        }



        // overridden to open the sparklines tooltip over a sparkline cell - otherwise default behavior
        public override void CellClicked(string value, CPCellPath cellPath, bool canDrillDown)
        {
            CPGridViewCellBase gvc = _gridView.CellAtPath(cellPath);

            if (gvc is SparklineCell)
            {
                // Stored before the adorners are created, so the tooltip is tied to this cell.
                _tooltipCell = gvc;

                // The cell's centre stands in for the pointer position, since the click gives no
                // coordinates.
                var mousePos = new Point(gvc.CurrentX + gvc.CurrentWidth / 2, gvc.CurrentY + gvc.CurrentHeight / 2);

                CreateAndDisplayAdorners(gvc.Data, (double)mousePos.X, (double)mousePos.Y, true);


                // The click is reported only when a handler is set, using the row index from the
                // cell's SparklineData.
                if (this.WidgetClickedBlock != null)
                {
                    int rowIndex = GetRowIndex(gvc.Data);
                    int colIndex = GetLabelColumnIndex();

                    WidgetClicked(rowIndex, colIndex);
                }
            }
            else
                base.CellClicked(value, cellPath, canDrillDown);
        }

        /// <summary>
        /// Returns null when there is no wrapper or the indicator type is not a sparkline period.
        /// Otherwise the localized text for the period has "%@" replaced by NumberOfPeriods. For
        /// example, a month type with 12 periods puts 12 in place of "%@".
        /// </summary>
        string GetNoticeText()
        {
            if (this.WidgetWrapper == null)
                return null;

            SparklineVisualizationDataSpec dataSpec = (SparklineVisualizationDataSpec)this.WidgetWrapper.Widget.VisualizationDataSpec;
            int numberOfPeriods = dataSpec.NumberOfPeriods;

            String labelKey = null;

            switch (dataSpec.IndicatorType)
            {
                case DashboardIndicatorVisualizationType.SparklinesYear:
                    labelKey = "SparklinesLastYears";
                    break;
                case DashboardIndicatorVisualizationType.SparklinesQuarter:
                    labelKey = "SparklinesLastQuarters";
                    break;
                case DashboardIndicatorVisualizationType.SparklinesMonth:
                    labelKey = "SparklinesLastMonths";
                    break;
                case DashboardIndicatorVisualizationType.SparklinesDay:
                    labelKey = "SparklinesLastDays";
                    break;
                case DashboardIndicatorVisualizationType.SparklinesHour:
                    labelKey = "SparklinesLastHours";
                    break;
                case DashboardIndicatorVisualizationType.SparklinesMinute:
                    labelKey = "SparklinesLastMinutes";
                    break;

                default: return null;
            }

            return (NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(labelKey), "%@", NativeStringUtility.ToString(numberOfPeriods)));
        }
    }
}
