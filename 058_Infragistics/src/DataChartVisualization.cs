using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System.Windows.Media;
using System.Windows;
using System.Windows.Controls;
using System;
using Inf = Infragistics;
using Infragistics;
using Infragistics.Controls.Charts;
using Reveal.Sdk;



#if EMBEDDED
using InfragisticsWPF4.DataVisualization.DataChart;
#else
using Infragistics.Controls.Charts;
#endif

namespace Infragistics
{
    /// <summary>
    /// Encapsulated DataChart that can be loaded in RVDashboardWidgetView instances.
    /// </summary>
    public class DataChartVisualization : InteractiveVisualization
    {
        #region Private_Fields
        PointExecutionBlock _plotAreaClicked;
        PointExecutionBlock _plotAreaOver;
        ExecutionBlock _plotAreaLeave;
        ObjectBlock _zoomChanged;
        RVDataChart _dataChart;
        RVDataChartLegend _legend;
        #endregion

        #region Protected_Fields

#region Internal_Fields
        /// <summary>
        /// Stores a reference to the identifiers of the active marker series.
        /// <para>Marker series are enlarged when selected.</para>
        /// </summary>
        protected CPList ActiveMarkerSeries { get; set; }
        /// <summary>
        /// Determines whether automatic horizontal zoom is enabled
        /// </summary>
        protected bool AllowHorizontalZoom { get; set; }
        /// <summary>
        /// Determines whether automatic vertical zoom is enabled
        /// </summary>
        protected bool AllowVerticalZoom { get; set; }
        /// <summary>
        /// The callout layer currently being used.
        /// </summary>
        protected RVDataChartCalloutLayer CalloutLayer { get; set; }
        /// <summary>
        /// Stores a reference to the count of the data items being plotted.
        /// <para>Markers are automatically hidden when the data become too dense.</para>
        /// </summary>
        protected int DataItemsCount { get; set; }
        /// <summary>
        /// Keeps track of each touch up event in <see cref="PlotAreaOver"/>
        /// </summary>
        protected int InputUpCounter { get; set; }
        /// <summary>
        /// Determines whether a series with only point/marker elements is being displayed.
        /// </summary>
        protected bool IsDisplayingSingleMarker { get; set; }
        /// <summary>
        /// Determines whether the visualization is being expanded on the browser in order to be exported as an image.
        /// </summary>
        protected bool IsExporting { get; set; }
        /// <summary>
        /// Stores a reference to the obtained brush offset index from the <see cref="DashboardModel.ChartVisualizationSettings"/>.
        /// <para>The brush offset index specifies the first color in an array of colors where the colors are being selected from.</para>
        /// </summary>
        protected int BrushOffsetIndex { get; set; }
        /// <summary>
        /// Indicates whether a native numeric X axis of a native data chart has been created.
        /// </summary>
        protected bool HasCreatedXAxis { get; set; }
        /// <summary>
        /// Indicates whether a native numeric left sided Y axis of a native data chart has been created.
        /// </summary>
        protected bool HasCreatedYAxisLeft { get; set; }
        /// <summary>
        /// Indicates whether a native numeric right sided Y axis of a native data chart has been created.
        /// </summary>
        protected bool HasCreatedYAxisRight { get; set; }
        /// <summary>
        /// Stores an index to the label columns from the obtained dataset.
        /// </summary>
        protected int LabelColIndex { get; set; }
        /// <summary>
        /// Stores a reference to the minimum value that is obtained from all the present series.
        /// </summary>
        protected double MinValueOfAllSeries { get; set; }
        /// <summary>
        /// Stores a reference to the minimum value that is obtained from the X axis.
        /// </summary>
        protected double MinValueOfXAxis { get; set; }
        /// <summary>
        /// Stores a reference to the minimum value that is obtained from the Y axises.
        /// </summary>
        protected double MinValueOfYAxis { get; set; }
        /// <summary>
        /// Stores a reference to the minimum value that is obtained from the right sided Y axis.
        /// </summary>
        protected double MinValueOfYAxisRight { get; set; }
        /// <summary>
        /// Stores a reference to the minimum value that is obtained from the left sided Y axis.
        /// </summary>
        protected double MinValueOfYAxisLeft { get; set; }
        /// <summary>
        /// Stores a reference to a boolean value that indicates whether to set the maximum value on the Y axis right to zero or not.
        /// </summary>
        protected bool SetMaxValueOfYAxisRightToZero { get; set; }
        /// <summary>
        /// Stores a reference to a boolean value that indicates whether to set the maximum value on the Y axis left to zero or not.
        /// </summary>
        protected bool SetMaxValueOfYAxisLeftToZero { get; set; }
        /// <summary>
        /// Stores a reference to a parent manager for all the stacked (100) series present in the chart. 
        /// <para>The existance of the stacked parent indicates that at least one stacked series is present in the plot area.</para>
        /// </summary>
        protected RVDataChartSeries StackedParent { get; set; }
        /// <summary>
        /// Determines whether a shared native <see cref="RVDataChartCategoryXAxis"/> will be used in the generated native <see cref="RVDataChart"/> instance.
        /// </summary>
        protected bool UseSharedXAxis { get; set; }
        /// <summary>
        /// Determines whether a shared native <see cref="RVDataChartCategoryYAxis"/> will be used in the generated native <see cref="RVDataChart"/> instance.
        /// </summary>
        protected bool UseSharedYAxis { get; set; }
        /// <summary>
        /// Stores a reference to an array of indexes to the value columns from the obtained dataset.
        /// </summary>
        protected int[] ValueColIndex { get; set; }
        /// <summary>
        /// Represents the default label settings to be applied to each axis's labels
        /// </summary>
        protected RVDataChartAxisLabelSettings XAxisLabelSettings { get; set; }
        /// <summary>
        /// Represents the default label settings to be applied to each left sided axis's labels
        /// </summary>
        protected RVDataChartAxisLabelSettings YAxisLabelSettingsLeft { get; set; }
        /// <summary>
        /// Represents the default label settings to be applied to each right sided axis's labels
        /// </summary>
        protected RVDataChartAxisLabelSettings YAxisLabelSettingsRight { get; set; }
#endregion

#region Inner_Fields
        /// <summary>
        /// Represents the native object of the created <see cref="RVDataChartCategoryXAxis"/> or <see cref="RVDataChartCategoryYAxis"/> objects.
        /// <para>This field has the <see cref="RVDataChartCategoryAxisBase"/> object as defined by the DataChart API.</para>
        /// <para>This object is nullable and is only created when the <see cref="UseSharedXAxis"/> or <see cref="UseSharedYAxis"/> fields are true.</para>
        /// </summary>
        protected IRVDataVisualizationNativeElement CategoryAxis { get; set; }
        /// <summary>
        /// Represents the native object of the created <see cref="RVDataChartNumericXAxis"/> object.
        /// <para>This field has the <see cref="RVDataChartNumericAxisBase"/> object as defined by the DataChart API.</para>
        /// <para>This object is nullable and is only created when the visualization type is not YChart based.</para>
        /// </summary>
        protected IRVDataVisualizationNativeElement NumericAxisBottom { get; set; }
        /// <summary>
        /// Represents the native object of the created <see cref="RVDataChartNumericXAxis"/> or <see cref="RVDataChartNumericYAxis"/> object.
        /// <para>This field has the <see cref="RVDataChartNumericAxisBase"/> object as defined by the DataChart API.</para>
        /// <para>In <see cref="CreateNumericXAxis"/>, this object is always created. In <see cref="CreateNumericYAxis"/>, this object is nullable and is only created when the visualization type is not:</para>
        /// <para>Bubble</para>
        /// <para>Scatter</para>
        /// </summary>
        protected IRVDataVisualizationNativeElement NumericAxisLeft { get; set; }
        /// <summary>
        /// Represents the formatting spec for the left sided axis labels's
        /// </summary>
        protected FormattingSpec NumericAxisLeftFormattingSpec { get; set; }
        /// <summary>
        /// Represents the native object of the created <see cref="RVDataChartNumericYAxis"/> object.
        /// <para>This field has the <see cref="RVDataChartNumericAxisBase"/> object as defined by the DataChart API.</para>
        /// <para>This object is nullable and is only created when the visualization type is not:</para>
        /// <para>Bubble</para>
        /// <para>Scatter</para>
        /// <para>Line</para>
        /// <para>Spline</para>
        /// <para>SplineArea</para>
        /// <para>Radial.</para>
        /// </summary>
        protected IRVDataVisualizationNativeElement NumericAxisRight { get; set; }
        /// <summary>
        /// Represents the formatting spec for the right sided axis labels's
        /// </summary>
        protected FormattingSpec NumericAxisRightFormattingSpec { get; set; }
        /// <summary>
        /// Represents the formatting spec for all the numeric axis labels, OLD VERSION
        /// </summary>
        protected CPDictionary NumericAxisFormattingSpecs { get; set; }
        /// <summary>
        /// Represents the crosshair layer that is automatically shown in Scatter/Bubble <see cref="RVDataChart"/> visualizations.
        /// <para>The visibility state of this object is driven by the <see cref="Settings.ShowCrosshairs"/> setting.</para>
        /// </summary>
        protected RVDataChartCrosshairLayer ScatterCrosshairLayer { get; set; }
#endregion

#region Financial_Series_Fields
        /// <summary>
        /// Stores a reference to the index of the High values column if the <see cref="VisualizationType"/> is a <see cref="VisualizationType.CandlestickChart"/> or <see cref="VisualizationType.OHLC_Chart"/>.
        /// </summary>
        protected int HighColumnIndex { get; set; }
        /// <summary>
        /// Stores a reference to the index of the Low values column if the <see cref="VisualizationType"/> is a <see cref="VisualizationType.CandlestickChart"/> or <see cref="VisualizationType.OHLC_Chart"/>.
        /// </summary>
        protected int LowColumnIndex { get; set; }
        /// <summary>
        /// Stores a reference to the index of the Open values column if the <see cref="VisualizationType"/> is a <see cref="VisualizationType.CandlestickChart"/> or <see cref="VisualizationType.OHLC_Chart"/>.
        /// </summary>
        protected int OpenColumnIndex { get; set; }
        /// <summary>
        /// Stores a reference to the index of the Close values column if the <see cref="VisualizationType"/> is a <see cref="VisualizationType.CandlestickChart"/> or <see cref="VisualizationType.OHLC_Chart"/>.
        /// </summary>
        protected int CloseColumnIndex { get; set; }
#endregion

#region Stacked_Fields
        /// <summary>
        /// Stores a reference to the total number of series (both on X and Y axes) present in chart.
        /// </summary>
        protected int TotalSeries { get; set; }
#endregion

        #endregion

        #region Public_Properties
        /// <summary>
        /// Stores a reference to the maximum amount of row items that are allowed to be displayed by the callout annotations.
        /// </summary>
        public int CallOutRowThreshold => 50;

        /// <summary>
        /// The native <see cref="RVDataChart"/> object that will be used to display the data
        /// </summary>
        public RVDataChart DataChart
        {
            get
            {
                return _dataChart;
            }
            set
            {
                _dataChart = value;
            }
        }

        /// <summary>
        /// Gets or sets the RVDataChartLegend object that will be used to display the data.
        /// </summary>
        public RVDataChartLegend Legend
        {
            get
            {
                return _legend;
            }
            set
            {
                _legend = value;
            }
        }

        /// <summary>
        /// Retrieves the native ChartVisualizationSettings.
        /// </summary>
        protected virtual ChartVisualizationSettings Settings
        {
            get
            {
                if (WidgetWrapper.Widget.VisualizationSettings is ChartVisualizationSettings)
                {
                    return (ChartVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings;
                }
                else
                {
                    return new ChartVisualizationSettings();
                }
            }
        }

        /// <summary>
        /// Positioned used to determine potential vertical offset set when the <see cref="Legend"/> is enabled.
        /// </summary>
        public double HeightOffset { get; set; } 
        #endregion

        #region Constructors
        /// <summary>
        /// Initializes an instance of a DataChartVisualization
        /// </summary>
        /// <param name="contextId">The context id to use</param>
        public DataChartVisualization(string contextId)
            : base(contextId)
        {
            _legend = new RVDataChartLegend();
            this._legend.AddElementToView(this);

            _dataChart = new RVDataChart(ContextId);

            _plotAreaClicked = (x, y) => { HandlePlotAreaClicked(x, y); };
            _plotAreaOver = (x, y) => { HandlePlotAreaOver(x, y); };
            _plotAreaLeave = () =>
            {
                if (!_isClickTooltip)
                {
                    StartClearInstantInteractionsTimer();
                }
            };


            _zoomChanged = (wr) =>
            {
                RVDataChartZoomPositionAndScale positionScale = (RVDataChartZoomPositionAndScale)wr;
                Settings.ZoomPositionHorizontal = positionScale.ZoomPositionHorizontal;
                Settings.ZoomPositionVertical = positionScale.ZoomPositionVertical;
                Settings.ZoomScaleHorizontal = positionScale.ZoomScaleHorizontal;
                Settings.ZoomScaleVertical = positionScale.ZoomScaleVertical;
                WidgetWrapper.WidgetDelegate.SettingsUpdatedByVisualization(Settings);
            };

            this._dataChart.AddElementToView(this);
            HasCreatedXAxis = false;
            HasCreatedYAxisLeft = false;
            ActiveMarkerSeries = new CPList();
            NumericAxisFormattingSpecs = new CPDictionary();
        } 
        #endregion

        #region Methods
        /// <summary>
        /// Gets the native object used inside the Visualization to display the data.
        /// </summary>
        public override Object GetToolbarTarget()
        {


            return _dataChart.GetNativeElement() ;
        }
        /// <summary>
        /// Marks an in-visualization item as selected (if it wasn't already) or deselected (if it was already selected)
        /// </summary>
        /// <param name="rowIndex">the row index of the item that has been selected or deselected</param>
        /// <param name="removeFilter">whether or not the item is going to be removed or added to the current selected items</param>
        protected override void UpdateSeriesItemSelection(int rowIndex, bool removeFilter)
        {
            var data = new DataVisualizationItemData();
            data.Index = rowIndex;

            if (removeFilter)
            {
                _dataChart.DeleteSelectedSeriesItem(rowIndex);
            }
            else
            {
                _dataChart.AddSelectedSeriesItem(rowIndex);
            }
        }
        /// <summary>
        /// Remove any actively selected items and mark all of the items in the parameter selectedValues as being selected.
        /// </summary>
        /// <param name="selectedValues"></param>
        protected override void UpdateSelectedSeriesItems(CPList selectedValues)
        {
            //remove any previous selection
            _dataChart.ClearSelectedSeriesItems();

            if (selectedValues != null)
            {
                for(int i = 0; i < selectedValues.Count; i++)
                {
                    _dataChart.AddSelectedSeriesValue(selectedValues[i]);
                }
            }
        }
        /// <summary>
        /// Retrieved a list of the currently selected items.
        /// </summary>
        /// <returns>A list of data items selected</returns>
        protected override CPList GetSelectedSeriesItems()
        {
            return _dataChart.GetSelectedSeriesItems();
        }
        private void HandlePlotAreaClicked(double x, double y)
        {
            if (!Double.IsNaN(x) && !Double.IsNaN(y))
            {
                bool isInPlotArea = DataChart.IsPointOverChart(new NativePoint((float)x, (float)y), 0);
                if (isInPlotArea)
                {
                    UpdateAdornmentsOnTouchUp(x, y);
                }
            }
        }

        private void HandlePlotAreaOver(double x, double y)
        {
            if (WidgetWrapper.WidgetDelegate.HoverTooltipsEnabled())
            {
                FireHoverAction(x, y);
            }
        }

        /// <summary>
        /// Adds the category based highlight layer to the native data chart
        /// </summary>
        /// <param name="series">The native chart series</param>
        /// <param name="color">The color</param>
        protected void AddCategoryHighlightLayer(IRVDataVisualizationNativeElement series, int color)
        {
            VisualizationType visType = WidgetWrapper.WidgetType;
            if (visType == VisualizationType.CompositeChart)
            {
                visType = VisualizationHelper.ConvertTolVisualizationType(GetComboColumnType());
            }
            if (visType == VisualizationType.BarChart || visType == VisualizationType.ColumnChart || visType == VisualizationType.StackedBarChart || visType == VisualizationType.StackedColumnChart)
            {
                return;// no field interactions in categories
            }
            RVDataChartCategoryItemHighlightLayer highlightLayer = new RVDataChartCategoryItemHighlightLayer();
            highlightLayer.SetBrush(color);
            highlightLayer.SetTargetSeries(series);
            DataChart.AddSeries(highlightLayer);
        }

        /// <summary>
        /// Adds the crosshair layer (if needed) to show the closest value in relation to the pointer when in non editor mode.
        /// </summary>
        /// <param name="series">The native chart series</param>
        /// <param name="color">The native crosshairs color</param>
        protected void AddCrosshairLayer(IRVDataVisualizationNativeElement series, int color)
        {
            VisualizationType visType = WidgetWrapper.WidgetType;
            if (visType == VisualizationType.CompositeChart)
            {
                visType = VisualizationHelper.ConvertTolVisualizationType(GetComboColumnType());
            }
            if (IsCrosshairsEnabled() && visType != VisualizationType.BarChart && visType != VisualizationType.ColumnChart && visType != VisualizationType.StackedBarChart && visType != VisualizationType.StackedColumnChart)
            {
                ShowCrosshairsForSeries(series, color);
            }
        }
        /// <summary>
        /// Handles the logic to apply the Totals if enabled by the current visualization.
        /// </summary>
        protected void AddTotalToTooltips(object tooltipsObject, CPList items)
        {
            IDataTableResult dataResult = WidgetWrapper.Data;
            if (Settings.ShowTotalsInTooltip)
            {
                if (DataTableResultHelper.GetGrandTotalsColumnCount(dataResult) == 1) // the GrandTotalsColumn is only used in the CategoryGrouping
                {
                    int rowIndex = GetRowIndex(tooltipsObject);
                    if (rowIndex < 0)
                    {
                        return;
                    }
                    int totalColumnIndex = DataTableResultHelper.ResolveTotalColumnIndex(dataResult);
                    TooltipPopupItem tooltipItem = new TooltipPopupItem(ContextId, DataTableResultHelper.GetLabelForColumnAtIndex(dataResult, totalColumnIndex), DataTableResultHelper.GetCellFormattedValue(dataResult, rowIndex, totalColumnIndex), null, null);
                    tooltipItem.UseBoldFont = true;
                    items.Add(tooltipItem);
                }
            }
        }
        /// <summary>
        /// Applies the settings needed for visualization that inherit from this class.
        /// </summary>
        public virtual void ApplyChartSettings()
        {
            BrushOffsetIndex = NativeDataLayerUtility.IsNullInt(Settings.BrushOffsetIndex) ? 0 : NativeDataLayerUtility.UnwrapInt(Settings.BrushOffsetIndex);
        }
        /// <summary>
        /// Applies the proper measurement unit to the column (if specified).
        /// </summary>
        /// <param name="col">DataColumn The column object.</param>
        protected virtual void ApplyFormattingForColumn(TableColumn col)
        {
            DataTableResultHelper.ResolveNumberSpec(col);
        }
        /// <summary>
        /// Method to enable/disable multiple selection on the widget
        /// </summary>
        /// <param name="allow">True to allow multiple selection, false otherwise</param>
        protected override void AllowMultipleSelection(bool allow)
        {
            DataChart.AllowMultipleSelection(allow);
        }
        /// <summary>
        /// Applies all of the currently set visualization settings. 
        /// <para>This is called after construction and whenever the widget settings are changed in the dashboard editor.</para>
        /// </summary>
        public override void ApplySettings()
        {
            base.ApplySettings();
            ApplyChartSettings();

        }
        /// <summary>
        /// Applies the theme. Should be called after onNavigatedTo
        /// </summary>
        public override void ApplyTheme()
        {
            base.ApplyTheme();

            DataChart.Theme = Theme;
        }
        /// <summary>
        /// Creates the AxisLabelSettings object
        /// </summary>
        /// <returns>AxisLabelSettings</returns>
        protected RVDataChartAxisLabelSettings CreateAxisLabelSettings(double marginLeft, double marginTop, double marginRight, double marginBottom)
        {
            RVDataChartAxisLabelSettings axisLabelSettings = new RVDataChartAxisLabelSettings();
            axisLabelSettings.SetForeground(ColorUtility.TransitionAlpha(Theme.ForegroundColor, DashboardTheme.OPACITY_90));
            axisLabelSettings.SetFontFamily(CurrentTheme.RegularFont);
            axisLabelSettings.SetFontName(CurrentTheme.RegularFontName);
            axisLabelSettings.SetFontSize(CurrentTheme.FontSizeSecondary);
            axisLabelSettings.SetMargin(marginLeft, marginTop, marginRight, marginBottom);
            axisLabelSettings.SetIsVisible(true);
            return axisLabelSettings;
        }
        /// <summary>
        /// Creates a native category x axis
        /// </summary>
        /// <param name="dataItems">The series data items</param>
        /// <param name="labelMemberPath">The label members path</param>
        /// <returns>The native RVDataChartCategoryXAxis</returns>
        protected RVDataChartCategoryXAxis CreateCategoryXAxis(CPList dataItems, string labelMemberPath)
        {
            RVDataChartCategoryXAxis xAxis = (RVDataChartCategoryXAxis)CategoryAxis;
            if (!UseSharedXAxis || xAxis == null)
            {
                xAxis = new RVDataChartCategoryXAxis();

                double axisOpacity = Settings.ShowAxisX ? DashboardTheme.OPACITY_20 : 0.0;
                xAxis.SetStroke(ColorUtility.TransitionAlpha(Theme.ForegroundColor, axisOpacity));
                xAxis.SetTickStroke(Theme.WidgetBackgroundColor);
                xAxis.SetLabelSettings(XAxisLabelSettings);
                xAxis.SetMajorStrokeThickness(0);
                xAxis.SetLabelMemberPath(NativeReflectorUtility.FixPropertyName(labelMemberPath));
                xAxis.SetItemsSource(dataItems);

                CategoryAxis = xAxis;
            }
            return xAxis;
        }
        /// <summary>
        /// Creates a native category y axis
        /// </summary>
        /// <param name="dataItems">The series data items</param>
        /// <param name="labelMemberPath">The label members path</param>
        /// <returns>The native RVDataChartCategoryYAxis</returns>
        protected RVDataChartCategoryYAxis CreateCategoryYAxis(CPList dataItems, string labelMemberPath)
        {
            RVDataChartCategoryYAxis yAxis = (RVDataChartCategoryYAxis)CategoryAxis;
            if (!UseSharedYAxis || yAxis == null)
            {
                yAxis = new RVDataChartCategoryYAxis();

                double axisOpacity = Settings.ShowAxisY ? DashboardTheme.OPACITY_20 : 0.0;
                yAxis.SetStroke(ColorUtility.TransitionAlpha(Theme.ForegroundColor, axisOpacity));
                yAxis.SetTickStroke(Theme.WidgetBackgroundColor);
                yAxis.SetLabelSettings(YAxisLabelSettingsLeft);
                yAxis.SetMajorStrokeThickness(0);
                yAxis.SetLabelMemberPath(NativeReflectorUtility.FixPropertyName(labelMemberPath));
                yAxis.SetItemsSource(dataItems);

                CategoryAxis = yAxis;
            }

            return yAxis;
        }
        /// <summary>
        /// Creates a native area series
        /// </summary>
        /// <param name="dataItems">The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">The native y axis</param>
        /// <param name="valueMemberPath">The value member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The area color</param>
        /// <param name="outline">The outline color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <param name="highlightedItems">Highlighted values to be displayed</param>
        /// <returns>The native RVDataChartAreaSeries</returns>
        protected RVDataChartAreaSeries CreateAreaSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, string valueMemberPath, string title, int color, int outline, bool animate, CPList highlightedItems)
        {
            DataItemsCount = Math.Max(DataItemsCount, dataItems.Count);
            RVDataChartAreaSeries series = new RVDataChartAreaSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            series.SetBrush(color);
            series.SetMarkerOutline(outline);
            series.SetMarkerBrush(color);
            series.SetTrendline(Settings.TrendlineType);
            series.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
            series.SetItemsSource(dataItems);
            series.SetHighlightedSource(highlightedItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            return series;
        }
        /// <summary>
        /// Creates a native bar series
        /// </summary>
        /// <param name="dataItems">CPList The series data items</param>
        /// <param name="xAxis">RVDataChartNumericXAxis The native x axis</param>
        /// <param name="yAxis">The native y axis</param>
        /// <param name="valueMemberPath">The value member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <param name="highlightedItems">Highlighted values to be displayed</param>
        /// <returns>The native RVDataChartBarSeries</returns>
        protected RVDataChartBarSeries CreateBarSeries(CPList dataItems, RVDataChartNumericXAxis xAxis, IRVDataVisualizationNativeElement yAxis, string valueMemberPath, string title, int color, bool animate, CPList highlightedItems)
        {
            DataItemsCount = Math.Max(DataItemsCount, dataItems.Count);
            RVDataChartBarSeries series = new RVDataChartBarSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            series.SetBrush(color);
            series.SetMarkerBrush(color);
            series.SetMarkerType(RVDataChartMarkerShape.Hidden);
            series.SetTrendline(Settings.TrendlineType);
            series.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
            series.SetItemsSource(dataItems);
            series.SetHighlightedSource(highlightedItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            return series;
        }
        /// <summary>
        /// Creates a native bubble series
        /// </summary>
        /// <param name="dataItems">CPList The series data items</param>
        /// <param name="xAxis">RVDataChartNumericXAxis The native x axis</param>
        /// <param name="yAxis">RVDataChartNumericYAxis The native y axis</param>
        /// <param name="xMemberPath">The x member path</param>
        /// <param name="yMemberPath">The y member path</param>
        /// <param name="labelMemberPath">The label of each bubble</param>
        /// <param name="radiusMemberPath">The radius of each bubble</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <returns>The native RVDataChartBubbleSeries</returns>
        protected RVDataChartBubbleSeries CreateBubbleSeries(CPList dataItems, RVDataChartNumericXAxis xAxis, RVDataChartNumericYAxis yAxis, string xMemberPath, string yMemberPath, string labelMemberPath, string radiusMemberPath, string title, int color, bool animate)
        {
            DataItemsCount = Math.Max(DataItemsCount, dataItems.Count);
            RVDataChartBubbleSeries series = new RVDataChartBubbleSeries(ContextId);
            series.SetTitle(title);
            series.SetBrush(color);
            series.SetMarkerBrush(ColorUtility.TransitionAlpha(color, DashboardTheme.OPACITY_80));
            series.SetMarkerOutline(ColorUtility.LightenColor(color, .15));
            series.SetLabelMemberPath(NativeReflectorUtility.FixPropertyName(labelMemberPath));
            series.SetRadiusMemberPath(NativeReflectorUtility.FixPropertyName(radiusMemberPath));
            series.SetXMemberPath(NativeReflectorUtility.FixPropertyName(xMemberPath));
            series.SetYMemberPath(NativeReflectorUtility.FixPropertyName(yMemberPath));
            series.SetItemsSource(dataItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            return series;
        }
        /// <summary>
        /// Creates a native column series
        /// </summary>
        /// <param name="dataItems">CPList The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">RVDataChartNumericYAxis The native y axis</param>
        /// <param name="valueMemberPath">The value member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <param name="highlightedItems">Highlighted values to be displayed</param>
        /// <returns>The native RVDataChartColumnSeries</returns>
        protected RVDataChartColumnSeries CreateColumnSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, string valueMemberPath, string title, int color, bool animate, CPList highlightedItems)
        {
            DataItemsCount = Math.Max(DataItemsCount, dataItems.Count);
            RVDataChartColumnSeries series = new RVDataChartColumnSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            series.SetBrush(color);
            series.SetMarkerBrush(color);
            series.SetMarkerType(RVDataChartMarkerShape.Hidden);
            series.SetTrendline(Settings.TrendlineType);
            series.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
            series.SetItemsSource(dataItems);
            series.SetHighlightedSource(highlightedItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            return series;
        }
        /// <summary>
        /// Creates a financial native series. This may be a candlestick or OHLC series.
        /// </summary>
        /// <param name="dataItems">The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">The native y axis</param>
        /// <param name="negativeColor">The negative color</param>
        /// <param name="openMemberPath">The open member path</param>
        /// <param name="highMemberPath">The high member path</param>
        /// <param name="lowMemberPath">The low member path</param>
        /// <param name="closeMemberPath">The close member path</param>
        /// <param name="volumeMemberPath">The volume member path</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <param name="isOHLC">Whether this is a OHLC series</param>
        /// <returns>A financial native series object</returns>
        protected RVDataChartFinancialPriceSeries CreateFinancialSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, int negativeColor,
            string openMemberPath, string highMemberPath, string lowMemberPath, string closeMemberPath, string volumeMemberPath,
            string title, bool animate, bool isOHLC)
        {
            DataItemsCount = Math.Max(DataItemsCount, dataItems.Count);
            RVDataChartFinancialPriceSeries series = new RVDataChartFinancialPriceSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            series.SetTrendline(Settings.TrendlineType);
            series.SetDisplayType(isOHLC ? RVDataChartFinancialDisplayType.OHLC : RVDataChartFinancialDisplayType.Candlestick);
            series.SetNegativeBrush(negativeColor);
            series.SetOpenMemberPath(NativeReflectorUtility.FixPropertyName(openMemberPath));
            series.SetHighMemberPath(NativeReflectorUtility.FixPropertyName(highMemberPath));
            series.SetLowMemberPath(NativeReflectorUtility.FixPropertyName(lowMemberPath));
            series.SetCloseMemberPath(NativeReflectorUtility.FixPropertyName(closeMemberPath));
            series.SetItemsSource(dataItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);

            
            return series;
        }
        /// <summary>
        /// Creates a native line series
        /// </summary>
        /// <param name="dataItems">The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">The native y axis</param>
        /// <param name="valueMemberPath">The value member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="outline">The marker outline color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <param name="highlightedItems">Highlighted values to be displayed</param>
        /// <returns>The native RVDataChartLineSeries</returns>
        protected RVDataChartLineSeries CreateLineSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, string valueMemberPath, string title, int color, int outline, bool animate, CPList highlightedItems)
        {
            DataItemsCount = Math.Max(DataItemsCount, dataItems.Count);
            RVDataChartLineSeries series = new RVDataChartLineSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            series.SetBrush(color);
            series.SetMarkerOutline(outline);
            series.SetMarkerBrush(color);
            series.SetTrendline(Settings.TrendlineType);
            series.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
            series.SetItemsSource(dataItems);
            series.SetHighlightedSource(highlightedItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            
            return series;
        }
        /// <summary>
        /// Creates a native X axis (that can be used as the x axis or y axis depeding on the CPChart type) that has the CPChartAxisSpec visualization type.
        /// </summary>
        /// <param name="formatting">The CPFormattingSpec object</param>
        /// <returns>The native X axis</returns>
        protected RVDataChartNumericXAxis CreateNumericXAxis(FormattingSpec formatting, RVDataChartNumericAxisLocation numericAxisLocation)
        {
            VisualizationType visType = WidgetWrapper.WidgetType;
            RVDataChartNumericXAxis xAxis = numericAxisLocation == RVDataChartNumericAxisLocation.Bottom ? (RVDataChartNumericXAxis)NumericAxisBottom : (RVDataChartNumericXAxis)NumericAxisLeft;
            if (numericAxisLocation == RVDataChartNumericAxisLocation.Left)
            {
                if (NumericAxisLeft == null)
                {
                    xAxis = new RVDataChartNumericXAxis();
                    xAxis.SetVisualization(visType);

                    double axisOpacity = Settings.ShowAxisX ? DashboardTheme.OPACITY_20 : 0.0;
                    xAxis.SetStroke(ColorUtility.TransitionAlpha(Theme.ForegroundColor, axisOpacity));
                    xAxis.SetMajorStrokeThickness(0);
                    xAxis.SetIsLogarithmic(Settings.LeftAxisLogarithmic);
                    if (Settings.LeftAxisMinValue != null)
                    {
                        xAxis.SetMinimumValue(NativeDataLayerUtility.ToDouble(Settings.LeftAxisMinValue));
                    }
                    else
                    {
                        //Ticket#123837
                        switch (visType)
                        {
                            case VisualizationType.BubbleChart:
                            case VisualizationType.ScatterChart:
                                // Scatter and Bubble charts use the minimum value of the X axis instead of the one of all the series
                                if (MinValueOfXAxis <= 0)
                                {
                                    xAxis.SetMinimumValue(MinValueOfXAxis);
                                }
                                break;
                            default:
                                if (MinValueOfAllSeries <= 0)
                                {
                                    xAxis.SetMinimumValue(MinValueOfAllSeries);
                                }
                                break;
                        }
                    }
                    if (Settings.LeftAxisMaxValue != null)
                    {
                        xAxis.SetMaximumValue(NativeDataLayerUtility.ToDouble(Settings.LeftAxisMaxValue));
                    }

                    xAxis.SetLabelSettings(XAxisLabelSettings);

                    

                    NumericAxisLeft = xAxis;
                }
            }
            else if (numericAxisLocation == RVDataChartNumericAxisLocation.Bottom)
            {
                if (NumericAxisBottom == null)
                {
                    xAxis = new RVDataChartNumericXAxis();
                    xAxis.SetVisualization(visType);

                    double axisOpacity = Settings.ShowAxisX ? DashboardTheme.OPACITY_20 : 0.0;
                    xAxis.SetStroke(ColorUtility.TransitionAlpha(Theme.ForegroundColor, axisOpacity));
                    xAxis.SetMajorStrokeThickness(0);
                    xAxis.SetIsLogarithmic(Settings.RightAxisLogarithmic);
                    if (Settings.RightAxisMinValue != null)
                    {
                        xAxis.SetMinimumValue(NativeDataLayerUtility.ToDouble(Settings.RightAxisMinValue));
                    }
                    else if (MinValueOfAllSeries <= 0)
                    {
                        xAxis.SetMinimumValue(MinValueOfAllSeries);
                    }
                    if (Settings.RightAxisMaxValue != null)
                    {
                        xAxis.SetMaximumValue(NativeDataLayerUtility.ToDouble(Settings.RightAxisMaxValue));
                    }

                    xAxis.SetLabelSettings(XAxisLabelSettings);

                    

                    NumericAxisBottom = xAxis;
                }
            }
            ((Dictionary<string, object>)NumericAxisFormattingSpecs)[TotalSeries.ToString()] = formatting;
            TotalSeries++;
            xAxis.SetFormattingSpec(formatting);

            return xAxis;
        }
        /// <summary>
        /// Creates a native Y axis
        /// </summary>
        /// <param name="formatting">The CPFormattingSpec object</param>
        /// <returns>The native Y axis</returns>
        protected RVDataChartNumericYAxis CreateNumericYAxis(FormattingSpec formatting, RVDataChartNumericAxisLocation numericAxisLocation)
        {
            VisualizationType visType = WidgetWrapper.WidgetType;
            if (visType == VisualizationType.CompositeChart)
            {
                visType = VisualizationHelper.ConvertTolVisualizationType(GetComboColumnType());
            }
            RVDataChartNumericYAxis yAxis = numericAxisLocation == RVDataChartNumericAxisLocation.Left ? (RVDataChartNumericYAxis)NumericAxisLeft : (RVDataChartNumericYAxis)NumericAxisRight;
            if (numericAxisLocation == RVDataChartNumericAxisLocation.Left)
            {
                if (NumericAxisLeft == null)
                {
                    NumericAxisLeftFormattingSpec = formatting;
                    yAxis = new RVDataChartNumericYAxis();
                    yAxis.SetVisualization(visType);

                    double axisOpacity = Settings.ShowAxisY ? DashboardTheme.OPACITY_20 : 0.0;
                    yAxis.SetStroke(ColorUtility.TransitionAlpha(Theme.ForegroundColor, axisOpacity));
                    yAxis.SetMajorStrokeThickness(0);
                    yAxis.SetIsLogarithmic(Settings.LeftAxisLogarithmic);

                    if (Settings.LeftAxisMinValue != null)
                    {
                        yAxis.SetMinimumValue(NativeDataLayerUtility.ToDouble(Settings.LeftAxisMinValue));
                    }
                    else
                    {
                        if (this is ComboDataChartVisualization)
                        {
                            //Ticket#130147
                            // if min value <= 0 and the max is not set to zero and chart type is not Spline/SplineArea, set the Y Min to the min value
                            if (MinValueOfYAxisLeft <= 0 && !SetMaxValueOfYAxisLeftToZero && visType != VisualizationType.SplineChart &&
                                visType != VisualizationType.SplineAreaChart && visType != VisualizationType.BubbleChart && visType != VisualizationType.ScatterChart)
                            {
                                yAxis.SetMinimumValue(MinValueOfYAxisLeft);
                            }
                        }
                        else
                        {
                            //Ticket#130147
                            // if min value <= 0 and the max is not set to zero and chart type is not Spline/SplineArea, set the Y Min to the min value
                            if (MinValueOfAllSeries <= 0 && !SetMaxValueOfYAxisLeftToZero && visType != VisualizationType.SplineChart &&
                                visType != VisualizationType.SplineAreaChart && visType != VisualizationType.BubbleChart && visType != VisualizationType.ScatterChart)
                            {
                                yAxis.SetMinimumValue(MinValueOfAllSeries);
                            }
                            else if (visType == VisualizationType.BubbleChart || visType == VisualizationType.ScatterChart) // Ticket#79450
                            {
                                if (MinValueOfYAxis <= 0)
                                {
                                    yAxis.SetMinimumValue(MinValueOfYAxis);
                                }
                            }
                        }
                    }

                    if (Settings.LeftAxisMaxValue != null)
                    {
                        yAxis.SetMaximumValue(NativeDataLayerUtility.ToDouble(Settings.LeftAxisMaxValue));
                    }
                    else
                    {
                        //Ticket#130147
                        // use a different check other than is the max > 0 to turn set the Y Max to 0 again because now we don't want specific attributed to be broken
                        if (SetMaxValueOfYAxisLeftToZero && visType != VisualizationType.SplineChart &&
                            visType != VisualizationType.SplineAreaChart && visType != VisualizationType.BubbleChart && visType != VisualizationType.ScatterChart)
                        {
                            yAxis.SetMaximumValue(0);
                        }
                    }

                    yAxis.SetLabelSettings(YAxisLabelSettingsLeft);

                    

                    NumericAxisLeft = yAxis;
                }
                else
                {
                    if (Settings.LeftAxisMinValue == null)
                    {
                        //Ticket#130293 display all series.
                        // if min value < 0 and not setting to zero
                        if (MinValueOfAllSeries <= 0 && visType != VisualizationType.SplineChart &&
                            visType != VisualizationType.SplineAreaChart && visType != VisualizationType.BubbleChart && visType != VisualizationType.ScatterChart)
                        {
                            yAxis.SetMinimumValue(MinValueOfAllSeries);
                        }
                        else if (visType == VisualizationType.BubbleChart || visType == VisualizationType.ScatterChart) // Ticket#79450
                        {
                            if (MinValueOfYAxis <= 0)
                            {
                                yAxis.SetMinimumValue(MinValueOfYAxis);
                            }
                        }
                    }
                }
            }
            else if (numericAxisLocation == RVDataChartNumericAxisLocation.Right)
            {
                if (NumericAxisRight == null)
                {
                    NumericAxisRightFormattingSpec = formatting;
                    yAxis = new RVDataChartNumericYAxis();
                    yAxis.SetVisualization(visType);

                    double axisOpacity = Settings.ShowAxisY ? DashboardTheme.OPACITY_20 : 0.0;
                    yAxis.SetStroke(ColorUtility.TransitionAlpha(Theme.ForegroundColor, axisOpacity));
                    yAxis.SetMajorStrokeThickness(0);
                    yAxis.SetIsLogarithmic(Settings.RightAxisLogarithmic);

                    if (Settings.RightAxisMinValue != null)
                    {
                        yAxis.SetMinimumValue(NativeDataLayerUtility.ToDouble(Settings.RightAxisMinValue));
                    }
                    //Ticket#130147
                    // if min value <= 0 and the max is not set to zero and chart type is not Spline/SplineArea, set the Y Min to the min value
                    else if (MinValueOfYAxisRight <= 0 && !SetMaxValueOfYAxisRightToZero && visType != VisualizationType.SplineChart && visType != VisualizationType.SplineAreaChart)
                    {
                        yAxis.SetMinimumValue(MinValueOfYAxisRight);
                    }

                    if (Settings.RightAxisMaxValue != null)
                    {
                        yAxis.SetMaximumValue(NativeDataLayerUtility.ToDouble(Settings.RightAxisMaxValue));
                    }
                    // use a different check other than is the max > 0 to turn set the Y Max to 0 again because now we don't want specific attributed to be broken
                    else if (SetMaxValueOfYAxisRightToZero)
                    {
                        yAxis.SetMaximumValue(0);
                    }

                    yAxis.SetLabelSettings(YAxisLabelSettingsRight);

                    

                    NumericAxisRight = yAxis;
                }
                else
                {
                    if (Settings.RightAxisMinValue == null)
                    {
                        // if min value < 0 and not setting to zero
                        if (MinValueOfYAxisRight <= 0 && visType != VisualizationType.SplineChart && visType != VisualizationType.SplineAreaChart)
                        {
                            yAxis.SetMinimumValue(MinValueOfYAxisRight);
                        }
                    }
                }
            }

            ((Dictionary<string, object>)NumericAxisFormattingSpecs)[TotalSeries.ToString()] = formatting;
            TotalSeries++;


            yAxis.SetFormattingSpec(numericAxisLocation == RVDataChartNumericAxisLocation.Left ? NumericAxisLeftFormattingSpec : NumericAxisRightFormattingSpec);

            return yAxis;
        }
        /// <summary>
        /// Creates a native ordinal time x axis
        /// </summary>
        /// <param name="dataItems">The series data items</param>
        /// <param name="dateMemberPath">The date members path</param>
        /// <returns>The native RVDataChartOrdinalTimeXAxis</returns>
        protected RVDataChartOrdinalTimeXAxis CreateOrdinalTimeXAxis(CPList dataItems, string dateMemberPath)
        {
            RVDataChartOrdinalTimeXAxis xAxis = (RVDataChartOrdinalTimeXAxis)CategoryAxis;
            if (!UseSharedXAxis || xAxis == null)
            {
                xAxis = new RVDataChartOrdinalTimeXAxis();

                double axisOpacity = Settings.ShowAxisX ? DashboardTheme.OPACITY_20 : 0.0;
                xAxis.SetStroke(ColorUtility.TransitionAlpha(Theme.ForegroundColor, axisOpacity));
                xAxis.SetTickStroke(Theme.WidgetBackgroundColor);
                xAxis.SetLabelSettings(XAxisLabelSettings);

                xAxis.SetMajorStrokeThickness(0);
                xAxis.SetDateTimeMemberPath(NativeReflectorUtility.FixPropertyName(dateMemberPath));

                xAxis.SetItemsSource(dataItems);
                xAxis.SetLabelingMode(Settings.UseCompactLabels);

                

                CategoryAxis = xAxis;
            }
            return xAxis;
        }
        /// <summary>
        /// Creates a native point series
        /// </summary>
        /// <param name="dataItems">CPList The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">RVDataChartNumericYAxis The native y axis</param>
        /// <param name="valueMemberPath">The value member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <returns>The native RVDataChartPointSeries</returns>
        protected RVDataChartPointSeries CreatePointSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, string valueMemberPath, string title, int color, bool animate)
        {
            RVDataChartPointSeries series = new RVDataChartPointSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            int brushColor = ColorUtility.ApplyAlphaToColor(0, color); //transparent
            series.SetBrush(brushColor);
            series.SetMarkerBrush(brushColor);
            series.SetMarkerOutline(color);
            series.SetMarkerType(RVDataChartMarkerShape.Circle);
            series.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
            series.SetItemsSource(dataItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            
            return series;
        }
        /// <summary>
        /// Creates a native range area series
        /// </summary>
        /// <param name="dataItems">CPList The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">RVDataChartNumericYAxis The native y axis</param>
        /// <param name="lowMemberPath">The low member path</param>
        /// <param name="highMemberPath">The high member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <returns>The native RVDataChartRangeAreaSeries</returns>
        protected RVDataChartRangeAreaSeries CreateRangeAreaSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, string lowMemberPath, string highMemberPath, string title, int color, bool animate)
        {
            RVDataChartRangeAreaSeries series = new RVDataChartRangeAreaSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            series.SetBrush(color);
            series.SetMarkerBrush(color);
            series.SetLowValueMemberPath(NativeReflectorUtility.FixPropertyName(lowMemberPath));
            series.SetHighValueMemberPath(NativeReflectorUtility.FixPropertyName(highMemberPath));
            series.SetItemsSource(dataItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            
            return series;
        }
        /// <summary>
        /// Creates a native spline series
        /// </summary>
        /// <param name="dataItems">CPList The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">RVDataChartNumericYAxis The native y axis</param>
        /// <param name="valueMemberPath">The value member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="outline">The marker outline color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <param name="highlightedItems">Highlighted values to be displayed</param>
        /// <returns>The native RVDataChartSplineSeries</returns>
        protected RVDataChartSplineSeries CreateSplineSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, string valueMemberPath, string title, int color, int outline, bool animate, CPList highlightedItems)
        {
            DataItemsCount = Math.Max(DataItemsCount, dataItems.Count);
            RVDataChartSplineSeries series = new RVDataChartSplineSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            series.SetBrush(color);
            series.SetMarkerOutline(outline);
            series.SetMarkerBrush(color);
            series.SetTrendline(Settings.TrendlineType);
            series.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
            series.SetItemsSource(dataItems);
            series.SetHighlightedSource(highlightedItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            
            return series;
        }
        /// <summary>
        /// Creates a native spline area series
        /// </summary>
        /// <param name="dataItems">CPList The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">RVDataChartNumericYAxis The native y axis</param>
        /// <param name="valueMemberPath">The value member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="outline">The marker outline color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <param name="highlightedItems">Highlighted values to be displayed</param>
        /// <returns>The native RVDataChartSplineAreaSeries</returns>
        protected RVDataChartSplineAreaSeries CreateSplineAreaSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, string valueMemberPath, string title, int color, int outline, bool animate, CPList highlightedItems)
        {
            DataItemsCount = Math.Max(DataItemsCount, dataItems.Count);
            RVDataChartSplineAreaSeries series = new RVDataChartSplineAreaSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            series.SetBrush(color);
            series.SetMarkerOutline(outline);
            series.SetMarkerBrush(color);
            series.SetTrendline(Settings.TrendlineType);
            series.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
            series.SetItemsSource(dataItems);
            series.SetHighlightedSource(highlightedItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            
            return series;
        }
        /// <summary>
        /// Creates a native stacked fragment series
        /// </summary>
        /// <param name="dataItems">CPList The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">RVDataChartNumericYAxis The native y axis</param>
        /// <param name="valueMemberPath">The value member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <param name="highlightedItems">Highlighted values to be displayed</param>
        /// <returns>The native RVDataChartStackedFragmentSeries</returns>
        protected RVDataChartStackedFragmentSeries CreateStackedFragmentSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, string valueMemberPath, string title, int color, bool animate, CPList highlightedItems)
        {
            RVDataChartStackedFragmentSeries series = new RVDataChartStackedFragmentSeries(ContextId);
            series.SetTitle(title);
            series.SetBrush(color);
            series.SetMarkerOutline(color);
            series.SetMarkerBrush(color);
            series.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
            series.SetItemsSource(dataItems);
            series.SetHighlightedSource(highlightedItems);

            return series;
        }
        /// <summary>
        /// Creates a native step area series
        /// </summary>
        /// <param name="dataItems">CPList The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">RVDataChartNumericYAxis The native y axis</param>
        /// <param name="valueMemberPath">The value member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="outline">The marker outline color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <param name="highlightedItems">Highlighted values to be displayed</param>
        /// <returns>The native RVDataChartStepAreaSeries</returns>
        protected RVDataChartStepAreaSeries CreateStepAreaSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, string valueMemberPath, string title, int color, int outline, bool animate, CPList highlightedItems)
        {
            DataItemsCount = Math.Max(DataItemsCount, dataItems.Count);
            RVDataChartStepAreaSeries series = new RVDataChartStepAreaSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            series.SetBrush(color);
            series.SetMarkerOutline(outline);
            series.SetMarkerBrush(color);
            series.SetTrendline(Settings.TrendlineType);
            series.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
            series.SetItemsSource(dataItems);
            series.SetHighlightedSource(highlightedItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            
            return series;
        }
        /// <summary>
        /// Creates a native step line series
        /// </summary>
        /// <param name="dataItems">CPList The series data items</param>
        /// <param name="xAxis">The native x axis</param>
        /// <param name="yAxis">RVDataChartNumericYAxis The native y axis</param>
        /// <param name="valueMemberPath">The value member path</param>
        /// <param name="title">The title</param>
        /// <param name="color">The color</param>
        /// <param name="outline">The marker outline color</param>
        /// <param name="animate">Whether or not to animate the series</param>
        /// <param name="highlightedItems">Highlighted values to be displayed</param>
        /// <returns>The native RVDataChartStepLineSeries</returns>
        protected RVDataChartStepLineSeries CreateStepLineSeries(CPList dataItems, IRVDataVisualizationNativeElement xAxis, RVDataChartNumericYAxis yAxis, string valueMemberPath, string title, int color, int outline, bool animate, CPList highlightedItems)
        {
            DataItemsCount = Math.Max(DataItemsCount, dataItems.Count);
            RVDataChartStepLineSeries series = new RVDataChartStepLineSeries(ContextId);
            series.SetTitle(title);
            series.SetIsTransitionInEnabled(animate);
            series.SetBrush(color);
            series.SetMarkerOutline(outline);
            series.SetMarkerBrush(color);
            series.SetTrendline(Settings.TrendlineType);
            series.SetValueMemberPath(NativeReflectorUtility.FixPropertyName(valueMemberPath));
            series.SetItemsSource(dataItems);
            series.SetHighlightedSource(highlightedItems);
            series.SetXAxis(xAxis);
            series.SetYAxis(yAxis);
            
            return series;
        }
        /// <summary>
        /// Extracts tooltip info from a list of CPTooltipItems
        /// </summary>
        /// <param name="tooltipsObject">CPList The list of CPTooltipItem objects</param>
        /// <returns>CPList The List of CPTooltipItemData objects</returns>
        protected virtual CPList ExtractCategoryToolTipInfo(object tooltipsObject)
        {
            if (tooltipsObject is CPList)
            {
                CPList list = (CPList)tooltipsObject;
                if (list.Count > 0)
                {
                    CPList items = new CPList();
                    for (int i = 0; i < list.Count; i = i + 1)
                    {
                        TooltipItem item = (TooltipItem)list[i];

                        if (item.isSpacer)
                        {
                            items.Add(new CPPopupListItemSpacer(ContextId));
                            continue;
                        }

                        string seriesKey = item.seriesKey;
                        int srcColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(WidgetWrapper.Data, item.seriesKey);
                        if (srcColumnIndex == -1)
                        {
                            // Try title
                            srcColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(WidgetWrapper.Data, item.title);
                            seriesKey = item.title;
                        }

                        string columnName = srcColumnIndex >= 0 ? WidgetWrapper.Data.Table.GetColumn(srcColumnIndex).Label : seriesKey;
                        columnName = columnName == null ? seriesKey : columnName;

                        if (IsTotalTooltip(item))
                        {
                            columnName = GetTotalTooltipTitle();
                        }

                        TableColumn srcColumn = srcColumnIndex >= 0 ? WidgetWrapper.Data.Table.GetColumn(srcColumnIndex) : null;
                        NumberFormattingSpec spec = new NumberFormattingSpec((NumberFormattingSpec)(srcColumn?.Formatting
                            ?? (DashboardModelUtils.GetDefaultFormattingSpec(
                                DashboardDataType.Number
                                )
                            )));

                        spec.ShowGroupingSeparator = true;

                        string formattedNumberValue = GetFormattedNumberValueWithPrecision(item.value, spec, true);

                        string desc = columnName;
                        int barContentColor = item.color;

                        if (CategoryAction != null)
                        {
                            DashboardLinkData linkData = new DashboardLinkData(item.index, seriesKey);
                            items.Add(new TooltipPopupItem(ContextId, desc, formattedNumberValue, barContentColor, linkData, (Object action) =>
                            {
                                DashboardLinkData data = (DashboardLinkData)action;
                                LinkDashboard(CategoryAction, WidgetWrapper.Widget.ActionsModel.Trigger, WidgetWrapper.Data, WidgetWrapper.Widget.VisualizationDataSpec, data.Index, data.Title);
                                return true;
                            }, ChartsUtility.GetIconShape(item.seriesType)));

                        }
                        else
                        {
                            items.Add(new TooltipPopupItem(ContextId, desc, formattedNumberValue, barContentColor, null, null, ChartsUtility.GetIconShape(item.seriesType)));
                        }
                    }
                    return items;
                }
            }
            return null;
        }

        /// <summary>
        /// Extracts the tooltip info from a list of CPTooltipItems
        /// </summary>
        /// <param name="tooltipsObject">CPList The list of GeographicMapTooltipItem objects</param>
        /// <returns>CPList The List of CPToolTipItemData objects</returns>
        protected override CPList ExtractToolTipInfo(object tooltipsObject)
        {
            CPList items = ExtractCategoryToolTipInfo(tooltipsObject);

            AddTotalToTooltips(tooltipsObject, items);
            return items;
        }

        
        /// <summary>
        /// Calculates the interval between the labels of the numeric Y axis.
        /// </summary>
        /// <param name="maxValue">max value</param>
        /// <param name="visualizationHeight">visualization height</param>
        /// <returns></returns>
        public int GetNumericYAxisInterval(double maxValue, double visualizationHeight)
        {
            NativeSize size = NativeUtility.Utility().MeasureTextIgnoreBaseline("I", NativeUIUtility.Utility().ResolveNativeDrawingFont(CurrentTheme.RegularFontName), (float)CurrentTheme.FontSizeSecondary);
            int totalLabels = (int)(visualizationHeight / size.Height / 4.0);
            totalLabels = (totalLabels % 2 == 1) ? totalLabels + 1 : totalLabels; // round to nearest even number
            if (totalLabels == 0) { totalLabels = 1; } // defensive
            maxValue = (int)maxValue / totalLabels;
            maxValue = (int)CPMathUtility.NiceNumber(maxValue, true);
            return (int)maxValue;
        }

        /// <summary>
        /// Retrieves the label column index.
        /// </summary>
        /// <returns>integer</returns>
        protected override int GetLabelColumnIndex()
        {
            return DataTableResultHelper.ResolveLabelColumnIndex(WidgetWrapper.Data, Settings.LabelField);
        }

        /// <summary>
        /// Retrieves the number of plotted series, discounting annotation series
        /// </summary>
        /// <returns>The number of plotted series in the RVDataChart instance, discounting annotation series</returns>
        private int GetPlottedSeriesCount()
        {
            int count = 0;
            int seriesCount = DataChart.SeriesCount;
            for (int i = 0; i < seriesCount; i++)
            {
                object series = DataChart.GetSeries(i);
                if (!DataChart.IsSeriesAnnotationLayer(series))
                {
                    count++;
                }
            }
            return count;
        }

        /// <summary>
        /// Retrieves the row index
        /// </summary>
        /// <returns>int The row index</returns>
        protected override int GetRowIndex(object tooltipsObject)
        {
            if (tooltipsObject is CPList)
            {
                CPList list = (CPList)tooltipsObject;
                if (list.Count > 0)
                {
                    return ((TooltipItem)list[0]).index;
                }
            }
            return -1;
        }
        /// <summary>
        /// Converts a native series object into an <see cref="RVDataChartSeries"/>.
        /// </summary>
        /// <param name="seriesObject">The native series object</param>
        /// <returns>The <see cref="RVDataChartSeries"/> object that can be used to hit-test against for tooltips</returns>
        protected RVDataChartSeries GetSeriesFromNativeObject(object seriesObject)
        {
            VisualizationType type = DataChart.GetSeriesVisualizationType(seriesObject);
            switch (type)
            {
                case VisualizationType.AreaChart:
                    return new RVDataChartAreaSeries(ContextId, seriesObject);
                case VisualizationType.BarChart:
                    return new RVDataChartBarSeries(ContextId, seriesObject);
                case VisualizationType.BubbleChart:
                case VisualizationType.ScatterChart:
                    return new RVDataChartBubbleSeries(ContextId, seriesObject);
                case VisualizationType.ColumnChart:
                    return new RVDataChartColumnSeries(ContextId, seriesObject);
                case VisualizationType.LineChart:
                case VisualizationType.TimeSeriesChart:
                    return new RVDataChartLineSeries(ContextId, seriesObject);
                case VisualizationType.StackedAreaChart:
                    if (IsStackMode100Enabled(Settings.IsPercentageDistributed, type))
                    {
                        return new RVDataChartStacked100AreaSeries(ContextId, seriesObject);
                    }
                    else
                    {
                        return new RVDataChartStackedAreaSeries(ContextId, seriesObject);
                    }
                case VisualizationType.StackedBarChart:
                    if (IsStackMode100Enabled(Settings.IsPercentageDistributed, type))
                    {
                        return new RVDataChartStacked100BarSeries(ContextId, seriesObject);
                    }
                    else
                    {
                        return new RVDataChartStackedBarSeries(ContextId, seriesObject);
                    }
                case VisualizationType.StackedColumnChart:
                    if (IsStackMode100Enabled(Settings.IsPercentageDistributed, type))
                    {
                        return new RVDataChartStacked100ColumnSeries(ContextId, seriesObject);
                    }
                    else
                    {
                        return new RVDataChartStackedColumnSeries(ContextId, seriesObject);
                    }
                case VisualizationType.SplineChart:
                    return new RVDataChartSplineSeries(ContextId, seriesObject);
                case VisualizationType.SplineAreaChart:
                    return new RVDataChartSplineAreaSeries(ContextId, seriesObject);
                case VisualizationType.StepAreaChart:
                    return new RVDataChartStepAreaSeries(ContextId, seriesObject);
                case VisualizationType.StepLineChart:
                    return new RVDataChartStepLineSeries(ContextId, seriesObject);
                case VisualizationType.CandlestickChart:
                case VisualizationType.OHLC_Chart:
                    return new RVDataChartFinancialPriceSeries(ContextId, seriesObject);
                case VisualizationType.RadialLineChart:
                    return new RVDataChartRadialLineSeries(ContextId, seriesObject);
                default:
                    break;
            }
            return null;
        }

        /// <summary>
        /// Generate the list of tooltip items given an x and y position
        /// </summary>
        /// <param name="x">the x position</param>
        /// <param name="y">the y position</param>
        /// <param name="seriesType">the series type</param>
        /// <returns></returns>
        protected CPList GetCategoryTooltipItems(double x, double y, CombinedDataItemType seriesType)
        {
            VisualizationType visType = WidgetWrapper.WidgetType;
            CPList items = new CPList();
            CPList itemsAndSeries = ResolveSeriesIndex(new NativePoint((float)x, (float)y));
           
            if (itemsAndSeries == null || itemsAndSeries.Count == 0)
            {
                return items;
            }
    
            if (IsCrosshairsEnabled())
            {
                DataChart.SetCrosshairPoint(new NativePoint((float)x, (float)y), false);
            }

            DataVisualizationItemData itemData = null;
            for (int i = 0; i < itemsAndSeries.Count; i++)
            {
                itemData = (DataVisualizationItemData)itemsAndSeries[i];

                if (NativeDataLayerUtility.IsNull(itemData) || double.IsNaN(itemData.Value))
                {
                    continue;
                }

                TooltipItem item = new TooltipItem();
                if (itemData.SeriesVisualizationType == VisualizationType.StackedAreaChart || itemData.SeriesVisualizationType == VisualizationType.StackedBarChart
                    || itemData.SeriesVisualizationType == VisualizationType.StackedColumnChart)
                {
                    item.point = DataChart.GetSeriesValuePosition(StackedParent.GetStackedSeries(itemData.ChartIndex), (double)x, (double)y);
                }
                else if (visType == VisualizationType.BubbleChart || visType == VisualizationType.ScatterChart)
                {
               
                    item.point = new NativePoint((float)x, (float)y);
                }
                else
                {
                    item.point = DataChart.GetSeriesValuePosition(DataChart.GetChartedSeries(itemData.ChartIndex), (double)x, (double)y);
                }

                item.bounds = new NativeRect(item.point.X, item.point.Y, 112, 16);

                item.title = itemData.Title;
                item.seriesKey = itemData.Key;
                item.seriesType = itemData.DataItemType;
                item.color = itemData.Color;
                item.value = itemData.Value;
                item.valueLabel = itemData.Name;
                item.valueFormatted = itemData.Label;
                item.index = itemData.Index;
                item.seriesIndex = itemData.ChartIndex;

                if (visType == VisualizationType.BubbleChart || visType == VisualizationType.ScatterChart)
                {
                    item.x = itemData.XValue;
                    item.y = itemData.YValue;
                    item.radius = itemData.RadiusValue;
                }

                TooltipItem tooltipItem = CreateHighlightedTooltip(itemData, item);
                if (tooltipItem != null)
                {
                    items.Add(tooltipItem);
                }
                
                items.Add(item);
            }

            return items;
        }
        /// <summary>
        /// Gets the on-hold equivalent to the visualization type
        /// </summary>
        /// <returns>ChartType</returns>
        protected virtual DashboardChartType GetComboColumnType()
        {
            return DashboardChartType.AreaChart;
        }

        /// <summary>
        /// Calculates the origin point for the tooltip to originate from based on the chart type.
        /// </summary>
        /// <param name="tooltipsObject">CPList The tooltip items</param>
        /// <param name="x">int The x position of the calling mouse event</param>
        /// <param name="y">int The y position of the calling mouse event</param>
        /// <returns>The origin point</returns>
        protected override NativePoint GetOriginPoint(Object tooltipsObject, double x, double y, bool isSecondary)
        {
            if (tooltipsObject is CPList)
            {
                CPList list = (CPList)tooltipsObject;
                if (list.Count > 0)
                {
                    VisualizationType visType = WidgetWrapper.WidgetType;
                    switch (visType)
                    {
                        case VisualizationType.ColumnChart:
                        case VisualizationType.OHLC_Chart:
                        case VisualizationType.CandlestickChart:
                           return GetVerticallyPinnedTooltipPoint(list, true, !isSecondary);
                        case VisualizationType.BarChart:
                        case VisualizationType.StackedBarChart:
                            return GetHorizontallyPinnedTooltipPoint(list, DataChart.GetViewportCenter(HeightOffset), true, !isSecondary);
                        case VisualizationType.LineChart:
                        case VisualizationType.DoughnutChart:
                        case VisualizationType.FunnelChart:
                        case VisualizationType.BubbleChart:
                            return GetVerticallyPinnedTooltipPoint(list, true, !isSecondary);
                        case VisualizationType.CompositeChart:
                            DashboardChartType comboType = Settings.CompositeChartType1;
                            if (comboType == DashboardChartType.ColumnChart || comboType == DashboardChartType.StackedColumnChart ||
                                comboType == DashboardChartType.SplineAreaChart || comboType == DashboardChartType.AreaChart)
                            {
                                return GetVerticallyPinnedTooltipPoint(list, true, !isSecondary);
                            }
                            comboType = Settings.CompositeChartType2;
                            if (comboType == DashboardChartType.ColumnChart || comboType == DashboardChartType.StackedColumnChart ||
                                comboType == DashboardChartType.SplineAreaChart || comboType == DashboardChartType.AreaChart)
                            {
                                return GetVerticallyPinnedTooltipPoint(list, true, !isSecondary);
                            }
                            return GetVerticallyPinnedTooltipPoint(list, false, !isSecondary);
                        default:
                            return GetVerticallyPinnedTooltipPoint(list, true, !isSecondary);
                    }
                }
            }
            return new NativePoint((float)x, (float)y);
        }

        /// <summary>
        /// Determines the appropriate CombinedDataItemType based on the current <see cref="VisualizationType"/>.
        /// </summary>
        /// <param name="visualizationType">The current <see cref="VisualizationType"/></param>
        /// <returns>The appropriate CombinedDataItemType</returns>
        protected CombinedDataItemType GetTooltipSeriesType(VisualizationType visualizationType)
        {
            switch (visualizationType)
            {
                case VisualizationType.ColumnChart:
                    return CombinedDataItemType.COLUMN;
                case VisualizationType.LineChart:
                case VisualizationType.TimeSeriesChart:
                    return CombinedDataItemType.LINE;
                case VisualizationType.SplineChart:
                    return CombinedDataItemType.SPLINE;
                case VisualizationType.StepLineChart:
                    return CombinedDataItemType.STEP;
                case VisualizationType.BubbleChart:
                    return CombinedDataItemType.BUBBLE;
                case VisualizationType.ScatterChart:
                    return CombinedDataItemType.SCATTER;
                case VisualizationType.CandlestickChart:
                    return CombinedDataItemType.CANDLESTICK;
                case VisualizationType.OHLC_Chart:
                    return CombinedDataItemType.OHLC;
                default:
                    break;
            }
            return CombinedDataItemType.COLUMN;
        }

        /// <summary>
        /// Extracts a title for the tooltip from the tooltipsList
        /// </summary>
        /// <param name="tooltipsObject">The CPTooltipItems to extract a title from</param>
        /// <returns>The function parameter list</returns>
        protected override string GetTooltipTitle(Object tooltipsObject)
        {
            if (tooltipsObject is CPList)
            {
                CPList list = (CPList)tooltipsObject;
                if (list.Count > 0)
                {
                    TooltipItem item = (TooltipItem)list[0];
                    if (item.isSpacer)
                    {
                        return "";
                    }
                    LabelColIndex = DataTableResultHelper.ResolveLabelColumnIndex(WidgetWrapper.Data, Settings.LabelField);
                    return DataTableResultHelper.GetCellFormattedValue(WidgetWrapper.Data, item.index, LabelColIndex);
                }
            }
            return "";
        }

        /// <summary>
        /// Gets the currently set (from the data spec) scatter x axis spec
        /// </summary>
        /// <returns></returns>
        protected virtual NumberFormattingSpec GetScatterXAxisSpec()
        {
            return null;
        }

        /// <summary>
        /// Gets the currently set (from the data spec) scatter y axis spec
        /// </summary>
        /// <returns></returns>
        protected virtual NumberFormattingSpec GetScatterYAxisSpec()
        {
            return null;
        }

        /// <summary>
        /// Gets the x axis title shown in the tooltip
        /// </summary>
        /// <returns></returns>
        protected virtual String GetXAxisTitle()
        {
            return "";
        }

        /// <summary>
        /// Gets the y axis title shown in the tooltip
        /// </summary>
        /// <returns></returns>
        protected virtual String GetYAxisTitle()
        {
            return "";
        }
        /// <summary>
        /// Retrieves the center of the visualization based on the size and height offset resulted from the presence of the <see cref="HeightOffset"/>.
        /// </summary>
        /// <returns>The <see cref="NativePoint"/> object that represents the center of the visualization</returns>
        protected override NativePoint GetVisualizationCenter()
        {
            return DataChart.GetViewportCenter(HeightOffset);
        }
        /// <summary>
        /// Hides or cleans up any items that should not be persistently displayed after a given time or interaction or sometimes never displayed at all
        /// </summary>
        /// <param name="animate">boolean Determines whether or not the tooltip should animate away.</param>

        public override void ClearAdornments(bool animate)
        {
            base.ClearAdornments(animate);

            if (IsCrosshairsEnabled())
            {
                DataChart.SetCrosshairPoint(new NativePoint(0, 0), true);
            }
        }
    
        /// <summary>
        /// Checks to see whether or not the crosshairs feature is enabled
        /// </summary>
        /// <returns>False if crosshairs are not enabled, True otherwise</returns>
        public bool IsCrosshairsEnabled()
        {
            if (WidgetWrapper == null)
            {
                return false;
            }
            return WidgetWrapper.WidgetDelegate.CrosshairsEnabled();
        }

        /// <summary>
        /// Checks to see if the specified visualization type is a stacked 100 visualization type.
        /// </summary>
        /// <param name="isPercentageDistributed">bool Argument used in the check of the chart type.</param>
        /// <param name="visType">CPChartType Chart type used in the check of the chart type.</param>
        /// <returns></returns>
        protected bool IsStackMode100Enabled(bool? isPercentageDistributed, VisualizationType visType)
        {
            if (visType == VisualizationType.StackedAreaChart || visType == VisualizationType.StackedColumnChart || visType == VisualizationType.StackedBarChart)
            {
                if (NativeDataLayerUtility.IsNullBool(isPercentageDistributed))
                {
                    return visType == VisualizationType.StackedAreaChart;
                }
                else
                {
                    return NativeDataLayerUtility.ToBoolean(isPercentageDistributed);
                }
            }
            return false;
        }

        /// <summary>
        /// Processes the specified dataset into the corresponding chart type
        /// </summary>
        /// <param name="data">CPDataTableResult The data set returned from the dashboard.</param>
        /// <param name="labelColumnIndex">integer The index of the column that contains the headers.</param>
        /// <param name="animate">boolean Determines whether or not to animate the generation of the dataset if the chart type allows it.</param>
        /// <param name="highlightedData">A dataset of values that should be highlighted in the dataset.</param>
        protected virtual void ProcessData(IDataTableResult data, int labelColumnIndex, bool animate, IDataTableResult highlightedData)
        {
            VisualizationType viewType = WidgetWrapper.WidgetType;
            DataChart.UseNearestItemsHighlightingBehavior = false;
            if (viewType == VisualizationType.BarChart || viewType == VisualizationType.ColumnChart || viewType == VisualizationType.StackedBarChart
                || viewType == VisualizationType.StackedColumnChart)
            {
                DataChart.UseNearestItemsHighlightingBehavior = true;
            } // still needs some tweaking to work well for all non-stacked charts
            Widget widget = WidgetWrapper.Widget;
            Object[] labels = DataTableResultHelper.ResolveLabels(widget, data, labelColumnIndex, false);
            Object[] additionalData = ResolveAdditionalData(data);
            int seriesIndex = 0;
            ValueColIndex = new int[0];
            int valueColumnCount = data.Table.ColumnCount - DataTableResultHelper.GetGrandTotalsColumnCount(data);
            int totalSeriesCount = Math.Min(valueColumnCount, MaxNumberOfSeries);
            CPList pendingForecastColumns = new CPList(); // The Forecast columns needs a different treatment
            for (int tableIndex = 0; tableIndex < totalSeriesCount; tableIndex++)
            {
                FormattingSpec formattingSpec = null;
                TableColumn srcColumn = data.Table.GetColumn(tableIndex);
                DataColumn dataColumn = data.Table.GetDataColumn(tableIndex);
                DashboardDataType col_type = dataColumn.type;
                if (col_type == DashboardDataType.Number && tableIndex != labelColumnIndex)
                {
                    ValueColIndex = ArrayUtility.AddToArray(tableIndex, ValueColIndex);
                    formattingSpec = srcColumn.Formatting != null ? srcColumn.Formatting : DashboardModelUtils.GetDefaultFormattingSpec(col_type);
                    double[] dataRow = DataTableResultHelper.ResolveValues(widget, data, tableIndex, false);
                    double[] highlightedDataRow = null;
                    if (highlightedData != null)
                    {
                        highlightedDataRow = DataTableResultHelper.ResolveValues(widget, highlightedData, tableIndex, false);
                    }
                    if (dataRow.Length != 0)
                    {
                        string title = NativeStringUtility.Replace(dataColumn.label, "\n", WidgetWrapper.WidgetDelegate.CategoryGroupingSeparator);
                        if (DataTableResultHelper.IsForecastColumn(srcColumn))
                        {
                            VisualizationHelper.ProcessForecastColumn(data, pendingForecastColumns, srcColumn, labels, dataRow, title, Math.Max(0, seriesIndex - 1));
                            continue;
                        }
                        else if (srcColumn.HasFeature("FeatureOutliers"))
                        {
                            ProcessOutliersColumn(dataRow, additionalData, labels, DataTableResultHelper.GetNameForColumnAtIndex(data, tableIndex), title, formattingSpec, seriesIndex, animate);
                            continue;
                        }
                        else
                        {
                            ProcessColumn(data.Table, dataRow, additionalData, labels, formattingSpec, DataTableResultHelper.GetNameForColumnAtIndex(data, tableIndex), title, seriesIndex, animate, highlightedDataRow);
                            if (seriesIndex == 0)
                            {
                                ApplyFormattingForColumn(data.Table.Columns[tableIndex]);
                            }
                            seriesIndex++;
                        }
                    }

                }
            }

            CPThemeColor foreground = CurrentTheme.ForegroundColor;

            RVDataChartCalloutLayer calloutLayer = new RVDataChartCalloutLayer();
            calloutLayer.SetTextColor(foreground.Color);
            calloutLayer.SetFont(CurrentTheme.MediumFont, CurrentTheme.FontSizeSecondary);
            calloutLayer.SetFormattingSpec(NumericAxisFormattingSpecs);
            calloutLayer.SetVisualizationForLabelPosition(viewType);

            if (SdkUtility.IsEmbedded())
            {
                calloutLayer.UseDedicatedLanesMode(CalloutLayerShouldUseDedicatedLanes(viewType));
            }

            DataChart.AddSeries(calloutLayer); // add it last so it is on top of all other series
            CalloutLayer = calloutLayer;

            

            if (WidgetWrapper.Widget.VisualizationDataSpec is CategoryVisualizationDataSpec)
            {
                CategoryVisualizationDataSpec catVisDataSpec = (CategoryVisualizationDataSpec)WidgetWrapper.Widget.VisualizationDataSpec;
                int additionalLines = 0;
                int datafieldPropPosition = WidgetWrapper.Widget.DataSpec.IsTabular ? 0 : 1;

                if (catVisDataSpec.FixedLines != null && catVisDataSpec.FixedLines.Count > 0)
                {
                    additionalLines = catVisDataSpec.FixedLines.Count;
                }
                for (int i = 0; i < additionalLines; i++)
                {
                    IFixedLine fLine = catVisDataSpec.FixedLines[i];
                    RVDataChartValueOverlay annotation = null;
                    if (fLine is FixedLineFixedValue)
                    {
                        annotation = new RVDataChartValueOverlay(RVDataChartValueLayerValueMode.Custom);
                        annotation.Value = ((FixedLineFixedValue)fLine).Value;
                        fLine.Title = fLine.Title == null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesFixedValue) : fLine.Title;
                        fLine.Color = fLine.Color == null ? ResolveBrushForSeriesIndex(0) : (int)fLine.Color;
                    }
                    else if (fLine is FixedLineAverage)
                    {
                        annotation = new RVDataChartValueOverlay(RVDataChartValueLayerValueMode.Average);
                    }
                    else if (fLine is FixedLineHighest)
                    {
                        annotation = new RVDataChartValueOverlay(RVDataChartValueLayerValueMode.Maximum);
                    }
                    else if (fLine is FixedLineLowest)
                    {
                        annotation = new RVDataChartValueOverlay(RVDataChartValueLayerValueMode.Minimum);
                    }
                    else if (fLine is FixedLineData)
                    {
                        annotation = new RVDataChartValueOverlay(RVDataChartValueLayerValueMode.Custom);
                        annotation.Value = NativeDataLayerUtility.ToDouble(WidgetWrapper.Data.AdditionalFieldsTable.GetCell(0, datafieldPropPosition).Value);
                        fLine.Title = fLine.Title == null ? WidgetWrapper.Data.AdditionalFieldsTable.GetColumn(datafieldPropPosition).Label : fLine.Title;
                        fLine.Color = fLine.Color == null ? ResolveBrushForSeriesIndex(datafieldPropPosition) : (int)fLine.Color;
                        datafieldPropPosition++;
                    }
                    if (annotation != null)
                    {
                        annotation.Title = fLine.Title;
                        annotation.LineStyle = fLine.LineStyle;
                        annotation.Thickness = fLine.Thickness;
                        if (!NativeDataLayerUtility.IsNullInt(fLine.Color))
                        {
                            annotation.Brush = (int)fLine.Color;
                        }
                        annotation.FormattingSpec = fLine.GetLineType() == DashboardChartLineType.Custom ? ((FixedLineData)fLine).DataField.Formatting : fLine.Formatting;
                        annotation.Axis = NumericAxisLeft;
                        DataChart.AddSeries(annotation);
                    }
                }
            }
            
            if (pendingForecastColumns.Count > 0)
            {
                ProcessForecastData(data.Table, pendingForecastColumns, additionalData, animate);
            }
        }
        /// <summary>
        /// Adds a column of data to the visualization.
        /// </summary>
        /// <param name="table">IDataTable the data table</param>
        /// <param name="data">double[] the raw data</param>
        /// <param name="additionalData">object[] additional data</param>
        /// <param name="labels">object[] the data labels</param>
        /// <param name="formatting">FormattingSpec the formatting spec</param>
        /// <param name="key">string the series key</param>
        /// <param name="title">string the series title</param>
        /// <param name="index">int the index (for color)</param>
        /// <param name="animate">boolean whether or to animate</param>
        /// <param name="highlightedValues">double[] the values in the chart that will be highlighted</param>
        protected virtual void ProcessColumn(IDataTable table, double[] data, object[] additionalData, object[] labels, FormattingSpec formatting, string key, string title, int index, bool animate, double[] highlightedValues)
        {
            int color = ResolveBrushForSeriesIndex(index);
            var nativeSeriesColor = NativeColorUtility.ConvertIntToNativeColor(color);
            Widget widget = WidgetWrapper.Widget;

            if (key.Contains("\n"))
            {
                String[] splitKey = NativeStringUtility.Split(key, ("\n"));
                var colTitle = NativeStringUtility.Split(title, WidgetWrapper.WidgetDelegate.CategoryGroupingSeparator);
                if (splitKey.Length == 2)
                {
                    splitKey[1] = colTitle[colTitle.Length -1];
                    string xLabel = splitKey[0];
                    string seriesName = splitKey[1];
                    color = NativeColorUtility.ConvertNativeColorToInt(WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, nativeSeriesColor, seriesName, xLabel));
                }
            }
            else if (key.Equals(title))
            {
                color = NativeColorUtility.ConvertNativeColorToInt(WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, nativeSeriesColor, key, title));
            }
            else if (title.Length < key.Length) // Heuristic to check if this is a Split by Series Chart type.
            {
                color = NativeColorUtility.ConvertNativeColorToInt(WidgetWrapper.WidgetDelegate.GetColorForSeries(widget, nativeSeriesColor, title, null));
            }

            ProcessColumnWithColor(table, data, additionalData, labels, formatting, key, title, index, color, color, 0, animate, highlightedValues);
        }
        /// <summary>
        /// Adds a column of data to the visualization.
        /// </summary>
        /// <param name="table">Incoming data table</param>
        /// <param name="data">Incoming data to be processed</param>
        /// <param name="additionalData">Incoming additional data, if any such as</param>
        /// <param name="labels"></param>
        /// <param name="formatting">FormattingSpec the formatting spec</param>
        /// <param name="key">int the source value column index</param>
        /// <param name="title">Series title</param>
        /// <param name="color">Series interior color</param>
        /// <param name="strokeColor">Series stroke color where applicable</param>
        /// <param name="strokeWidth">Series stroke width where applicable</param>
        /// <param name="animate">indicates if new/updated data should be animated into the graph.</param>
        /// <param name="highlightedValues"></param>
        protected void ProcessColumnWithColor(IDataTable table, double[] data, object[] additionalData, object[] labels, FormattingSpec formatting, string key, string title, int index, int color, int strokeColor, double strokeWidth, bool animate, double[] highlightedValues)
        {
            AddSeries(table, data, additionalData, labels, formatting, RVDataChartNumericAxisLocation.Left, key, title, color, strokeColor, strokeWidth, animate, highlightedValues);
        }

        /// <summary>
        /// Processes all forecast data
        /// </summary>
        /// <param name="dataTable"></param>
        /// <param name="data">A list containing objects of type ForecastSeriesData</param>
        /// <param name="animate">animate flag for transitioning in animation</param>
        protected virtual void ProcessForecastData(IDataTable dataTable, CPList data, object[] additionalData, bool animate)
        {
            for (int i = 0, dataLength = data.Count; i < dataLength; i++)
            {
                ForecastSeriesData fsData = (ForecastSeriesData)data[i];

                TableColumn srcColumn = fsData.srcColumn;
                FormattingSpec formatting = srcColumn.Formatting != null ? srcColumn.Formatting : DashboardModelUtils.GetDefaultFormattingSpec(srcColumn.Type);

                string addon = data.Count == 1 ? "" : " " + fsData.srcColumn.Name;
                double[] forecastDataForVisualization = VisualizationHelper.ProcessForecastDataForVisualization(fsData.forecast, WidgetWrapper.WidgetType);
                ProcessForecastColumn(dataTable, forecastDataForVisualization, additionalData, fsData.labels, formatting, fsData.forecastColumn.Name, fsData.forecastColumnTitle, fsData.srcSeriesIndex, animate);

                if (fsData.upper != null && fsData.lower != null)
                {
                    ProcessRangeColumn(fsData.lower, fsData.upper, additionalData, fsData.labels, "range" + addon, "Range", formatting, fsData.srcSeriesIndex, animate);
                }
            }
        }
        /// <summary>
        /// This function should be implemented by every visualization that needs to show forecast information.
        /// </summary>
        /// <param name="dataTable">IDataTable The data table</param>
        /// <param name="data">double[] The raw data</param>
        /// <param name="additionalData">object[] Additional data</param>
        /// <param name="labels">object[] The data labels</param>
        /// <param name="formatting">CPFormattingSpec The formatting spec</param>
        /// <param name="key">string The series key</param>
        /// <param name="title">string The series title</param>
        /// <param name="index">int The index (for color)</param>
        /// <param name="animate">boolean Whether or to animate</param>
        protected virtual void ProcessForecastColumn(IDataTable dataTable, double[] data, object[] additionalData, object[] labels, FormattingSpec formatting, string key, string title, int index, bool animate)
        {
        }
        /// <summary>
        /// This function should be implemented by every visualization that needs to show outlier information.
        /// </summary>
        /// <param name="data">double[] The raw data</param>
        /// <param name="additionalData">object[] Additional data</param>
        /// <param name="labels">object[] The data labels</param>
        /// <param name="key">string The series key</param>
        /// <param name="title">string The series title</param>
        /// <param name="formatting">FormattingSpec The formatting spec</param>
        /// <param name="index">int The index (for color)</param>
        /// <param name="animate">boolean Whether or to animate</param>
        protected virtual void ProcessOutliersColumn(double[] data, object[] additionalData, object[] labels, string key, string title, FormattingSpec formatting, int index, bool animate)
        {
        }
        /// <summary>
        /// This function should be implemented by every visualization that needs to show range information.
        /// </summary>
        /// <param name="lowerData">double[] The incoming data array to be visualized</param>
        /// <param name="upperData">double[] Incoming values to be visualized, optional</param>
        /// <param name="additionalData">object[] Additional data</param>
        /// <param name="labels">object[] The data labels</param>
        /// <param name="key">string The series key</param>
        /// <param name="title">string The series title</param>
        /// <param name="formatting">FormattingSpec The formatting spec</param>
        /// <param name="srcSeriesIndex">int The series index</param>
        /// <param name="animate">Indicates if new data should be animated into the graph</param>
        protected virtual void ProcessRangeColumn(double[] lowerData, double[] upperData, object[] additionalData, object[] labels, string key, string title, FormattingSpec formatting, int srcSeriesIndex, bool animate)
        {
        }
        /// <summary>
        /// Processes the incoming data and turns it into a renderable category ChartSeries (Bar, Column, Line, Area, Spline)
        /// </summary>
        /// <param name="data"></param>
        /// <param name="additionalData"></param>
        /// <param name="labels"></param>
        /// <param name="key"></param>
        /// <param name="title"></param>
        /// <param name="color"></param>
        /// <returns>ChartSeries</returns>
        protected CPList ProcessCategoryDataColumn(double[] data, object[] additionalData, object[] labels, string key, string title, int color)
        {
            RVDataChartNumericAxisLocation numericAxisLocation = RVDataChartNumericAxisLocation.Left;
            return ProcessCategoryDataColumn(data, additionalData, labels, key, title, color, numericAxisLocation);
        }
        /// <summary>
        /// Processes the incoming data and turns it into a renderable category ChartSeries (Bar, Column, Line, Area, Spline)
        /// </summary>
        /// <param name="data"></param>
        /// <param name="additionalData"></param>
        /// <param name="labels"></param>
        /// <param name="key"></param>
        /// <param name="title"></param>
        /// <param name="color"></param>
        /// <param name="numericAxisLocation"></param>
        /// <returns>ChartSeries</returns>
        protected CPList ProcessCategoryDataColumn(double[] data, object[] additionalData, object[] labels, string key, string title,
            int color, RVDataChartNumericAxisLocation numericAxisLocation)
        {
            if (data == null)
            {
                return null;
            }
            CPList items = new CPList();
            double maxValue = -1;
            bool isPlottingOnYAxisRight = numericAxisLocation == RVDataChartNumericAxisLocation.Right;
            for (int labelIndex = 0; labelIndex < labels.Length; labelIndex++)
            {
                DataVisualizationItemData item = new DataVisualizationItemData();
                item.ChartIndex = TotalSeries;
                item.Index = labelIndex;
                item.Name = title;
                item.Key = key;
                item.Color = color;
                if (labels[labelIndex] != null)
                {
                    item.Label = title;
                    item.Name = title;
                }
                else
                {
                    item.Label = "";
                    item.Name = "";
                }
                item.Title = (string)labels[labelIndex];
                double datum = data[labelIndex];
                item.Value = NativeDataLayerUtility.ToDouble(datum);
                if (!double.IsNaN(item.Value))
                {
                    //Ticket#130147
                    if (this is ComboDataChartVisualization)
                    {
                        if (isPlottingOnYAxisRight)
                        {
                            MinValueOfYAxisRight = Math.Min(MinValueOfYAxisRight, item.Value);
                        }
                        else
                        {
                            MinValueOfYAxisLeft = Math.Min(MinValueOfYAxisLeft, item.Value);
                        }
                    }
                    maxValue = Math.Max(maxValue, item.Value);
                    MinValueOfAllSeries = Math.Min(MinValueOfAllSeries, item.Value);
                }

                items.Add(item);
            }

            //Ticket#130147
            // instead of only checking for Y Max < 0, also check if it's just less than zero (small number) and not equal to zero
            if (maxValue <= 0)
            {
                if (isPlottingOnYAxisRight)
                {
                    SetMaxValueOfYAxisRightToZero = true;
                }
                else
                {
                    SetMaxValueOfYAxisLeftToZero = true;
                }
            }
            return items;
        }
        /// <summary>
        /// Processes the incoming data and turns it into financial renderable ChartSeries Candlestick/OHLC
        /// </summary>
        /// <param name="open">Incoming open values</param>
        /// <param name="high">Incoming high values</param>
        /// <param name="low">Incoming low values</param>
        /// <param name="close">Incoming close values</param>
        /// <param name="dates">Incoming date cells</param>
        /// <param name="labels">Incoming labels</param>
        /// <param name="key">The series key.</param>
        /// <param name="title">The series title.</param>
        /// <param name="color">The series color.</param>
        /// <returns>CPList</returns>
        protected CPList ProcessFinancialDataColumn(double[] open, double[] high, double[] low, double[] close, object[] dates, object[] labels, string key, string title, int color)
        {
            CPList items = new CPList();
            for (int labelIndex = 0; labelIndex < labels.Length; labelIndex++)
            {
                DataVisualizationItemData item = new DataVisualizationItemData();
                item.Index = labelIndex;
                item.Name = title;
                item.Key = key;
                item.Color = color;
                if (labels[labelIndex] != null)
                {
                    item.Label = title;
                    item.Name = title;
                }
                else
                {
                    item.Label = "";
                    item.Name = "";
                }
                if (labels[labelIndex] != null && !CPStringUtility.AreStringsEqual("", (string)labels[labelIndex]) && dates != null)
                {
                    var dateString = NativeDataLayerUtility.GetLocalTimeWithUTCValues(((TableCell)dates[labelIndex]).Value);
                    item.Date = dateString;
                    item.Title = (string)labels[labelIndex];
                    item.OpenValue = open[labelIndex];
                    item.HighValue = high[labelIndex];
                    item.LowValue = low[labelIndex];
                    item.CloseValue = close[labelIndex];

                    items.Add(item);
                }
            }
            return items;
        }

        /// <summary>
        /// Processes the incoming data and turns it into a renderable range ChartSeries
        /// </summary>
        /// <param name="lowerData">Incoming lower values</param>
        /// <param name="upperData">Incoming upper values</param>
        /// <param name="additionalData">Incoming additional data</param>
        /// <param name="labels">Incoming labels</param>
        /// <param name="key">The series key.</param>
        /// <param name="title">The series title.</param>
        /// <param name="color">The series color.</param>
        /// <returns>CPList</returns>
        protected CPList ProcessRangeDataColumn(double[] lowerData, double[] upperData, object[] additionalData, object[] labels, string key, string title, int color)
        {
            CPList items = new CPList();
            for (int labelIndex = 0; labelIndex < labels.Length; labelIndex++)
            {
                DataVisualizationItemData item = new DataVisualizationItemData();
                item.Index = labelIndex;
                item.Name = title;
                item.Key = key;
                item.Color = color;
                if (labels[labelIndex] != null)
                {
                    item.Label = title;
                    item.Name = title;
                }
                else
                {
                    item.Label = "";
                    item.Name = "";
                }
                item.Title = (string)labels[labelIndex];

                double lowValue = lowerData[labelIndex];
                double highValue = upperData[labelIndex];
                item.LowValue = NativeDataLayerUtility.ToDouble(lowValue);
                item.HighValue = NativeDataLayerUtility.ToDouble(highValue);
                if (!double.IsNaN(item.LowValue))
                {
                    MinValueOfAllSeries = Math.Min(MinValueOfAllSeries, item.LowValue);
                }

                items.Add(item);
            }
            return items;
        }
        /// <summary>
        /// Processes the incoming data and turns it into a renderable time series ChartSeries
        /// </summary>
        /// <param name="data">Incoming data structured</param>
        /// <param name="additionalData">Incoming date cells</param>
        /// <param name="labels">Incoming labels</param>
        /// <param name="key">The series key.</param>
        /// <param name="title">The series title.</param>
        /// <param name="color">The series color.</param>
        /// <returns>CPList</returns>
        protected CPList ProcessTimeSeriesDataColumn(double[] data, object[] additionalData, object[] labels, string key, string title, int color)
        {
            CPList items = new CPList();
            for (int labelIndex = 0; labelIndex < labels.Length; labelIndex++)
            {
                DataVisualizationItemData item = new DataVisualizationItemData();
                item.ChartIndex = TotalSeries;
                item.Index = labelIndex;
                item.Name = title;
                item.Key = key;
                item.Color = color;
                if (labels[labelIndex] != null)
                {
                    item.Label = title;
                    item.Name = title;
                }
                else
                {
                    item.Label = "";
                    item.Name = "";
                }
                if (labels[labelIndex] != null && !CPStringUtility.AreStringsEqual("", (string)labels[labelIndex]))
                {
                    var ddUTC = NativeDataLayerUtility.GetLocalTimeWithUTCValues(((TableCell)additionalData[labelIndex]).Value);
                    item.Date = ddUTC;
                    item.Title = (string)labels[labelIndex];
                    double datum = data[labelIndex];
                    item.Value = NativeDataLayerUtility.ToDouble(datum);
                    if (!double.IsNaN(item.Value))
                    {
                        MinValueOfAllSeries = Math.Min(MinValueOfAllSeries, item.Value);
                    }

                    items.Add(item);
                }
            }
            return items;
        }
        /// <summary>
        /// Adds to the visualization, given data rows (most commonly seen as columns), a numeric axis location (where one must exist), a key, title, color, whether or not to animate, and highlight values.
        /// This method is called from ProcessColumnWithColor
        /// </summary>
        /// <param name="data">double[] The incoming data array to be visualized</param>
        /// <param name="additionalData">object[] Incoming values to be visualized</param>
        /// <param name="labels">Object[] The labels for each data value</param>
        /// <param name="numericAxisLocation">RVDataChartNumericAxisLocation Where to visualize the given numeric axis. Can be Top, Bottom, Left, or Right</param>
        /// <param name="key">String The key which can be used for color lookup</param>
        /// <param name="title">String The title for the series of data</param>
        /// <param name="color">int the color of the series</param>
        /// <param name="strokeColor">int The outline color of the filled item</param>
        /// <param name="strokeWidth">double The Outline width of the filled item</param>
        /// <param name="animate">boolean whether or not to animate in the new data</param>
        /// <param name="highlightedValues">double[] highlighted values to be transposed onto opacity and seen with a striping pattern</param>
        protected virtual void AddSeries(IDataTable table, double[] data, object[] additionalData, object[] labels, FormattingSpec formatting, RVDataChartNumericAxisLocation numericAxisLocation, string key, string title, int color, int strokeColor, double strokeWidth, bool animate, double[] highlightedValues)
        {
            if (!HasCreatedYAxisLeft)
            {
                NumericAxisLeft = null;
            }
        }
        /// <summary>
        /// Determines whether or not to include additional data
        /// </summary>
        /// <param name="data">The incoming data table</param>
        /// <returns>The additional data to include or null depending on the type of visualization</returns>
        protected virtual object[] ResolveAdditionalData(IDataTableResult data)
        {
            return null;
        }
        /// <summary>
        /// Retrieved the brush color based on the current theme and external brush offset.
        /// </summary>
        /// <param name="index"></param>
        /// <returns>integer</returns>
        protected virtual int ResolveBrushForSeriesIndex(int index)
        {
            return VisualizationHelper.ResolveBrushForIndex(Theme, BrushOffsetIndex, index);
        }
        /// <summary>
        /// Retrieves the data items of the plotted series located under the given point.
        /// </summary>
        /// <param name="point">the current point in which the mouse is located</param>
        /// <returns>CPList</returns>
        protected virtual CPList ResolveSeriesIndex(NativePoint point)
        {
            CPList items = new CPList();

            VisualizationType visType = WidgetWrapper.WidgetType;
            int seriesCount = DataChart.SeriesCount;
            for (int i = 0; i < seriesCount; i++)
            {
                object nativeSeries = DataChart.GetSeries(i);

                if (DataChart.IsSeriesAnnotationLayer(nativeSeries) || DataChart.IsRangeAreaSeries(nativeSeries) || DataChart.IsPointSeries(nativeSeries))
                {
                    continue;
                }

                RVDataChartSeries series = GetSeriesFromNativeObject(nativeSeries);
                if (series == null)
                {
                    return null;
                }
                if (series.IsStacked())
                {
                    int stackedCount = series.GetStackedSeriesCount();
                    for (int j = 0; j < stackedCount; j++)
                    {
                        object childSeriesObject = series.GetStackedSeries(j);
                        RVDataChartStackedFragmentSeries stackedSeries = new RVDataChartStackedFragmentSeries(ContextId, childSeriesObject);
                        DataVisualizationItemData data = stackedSeries.GetItemFromPoint(point);

                        if (!NativeDataLayerUtility.IsNull(data))
                        {
                            data.SeriesVisualizationType = DataChart.GetSeriesVisualizationType(nativeSeries);
                            data.DataItemType = GetTooltipSeriesType(data.SeriesVisualizationType);
                            data.ChartIndex = j;

                            data.HasHighlightedValues = stackedSeries.HasHighlightedValues();
                            if (data.HasHighlightedValues)
                            {
                                data.HighlightedValue = stackedSeries.GetHighlightedValueAtPosition(data.Index);
                            }
                        }
                        items.Add(data);
                    }
                }
                else
                {
                    DataVisualizationItemData data = series.GetItemFromPoint(point);

                    if (!NativeDataLayerUtility.IsNull(data))
                    {
                        data.SeriesVisualizationType = DataChart.GetSeriesVisualizationType(nativeSeries);
                        data.DataItemType = GetTooltipSeriesType(data.SeriesVisualizationType);
                        data.HasHighlightedValues = series.HasHighlightedValues();
                        if (data.HasHighlightedValues)
                        {
                            data.HighlightedValue = series.GetHighlightedValueAtPosition(data.Index);
                        }
                    }
                    items.Add(data);
                }
            }
            return items;
        }

        /// <summary>
        /// Completely hides the ScatterCrosshairLayer
        /// </summary>
        protected virtual void HideScatterCrosshairLayer()
        {
            if (ScatterCrosshairLayer == null)
            {
                // soft fail
                return;
            }
            int color = ColorUtility.CreateColor(0, 0, 0, 0); // fully transparent
            ScatterCrosshairLayer.SetAnnotationTextColor(color);
            ScatterCrosshairLayer.SetBrush(color);
            ScatterCrosshairLayer.SetXAxisAnnotationBackground(color);
            ScatterCrosshairLayer.SetYAxisAnnotationBackground(color);
            ScatterCrosshairLayer.SetVerticalLineStroke(color);
        }
        /// <summary>
        /// Shows the ScatterCrosshairLayer
        /// </summary>
        protected virtual void ShowScatterCrosshairLayer(IRVDataVisualizationNativeElement series, int color)
        {
            if (ScatterCrosshairLayer == null)
            {
                // soft fail
                return;
            }
            ScatterCrosshairLayer.SetAnnotationTextColor(Theme.WidgetBackgroundColor);
            ScatterCrosshairLayer.SetBrush(color);
            ScatterCrosshairLayer.SetXAxisAnnotationBackground(Theme.ForegroundColor);
            ScatterCrosshairLayer.SetYAxisAnnotationBackground(color);
            ScatterCrosshairLayer.SetVerticalLineStroke(Theme.ForegroundColor);
            ScatterCrosshairLayer.SetTargetSeries(series);
        }
        /// <summary>
        /// Adds a crosshair annotation layer to display when visualizations support it.
        /// </summary>
        /// <param name="series">the series to show a crosshair for</param>
        /// <param name="color">the color for the crosshair</param>
        protected virtual void ShowCrosshairsForSeries(IRVDataVisualizationNativeElement series, int color)
        {
            VisualizationType visType = WidgetWrapper.WidgetType;
            RVDataChartCrosshairLayer crosshairLayer = new RVDataChartCrosshairLayer();
            crosshairLayer.SetHorizontalLineVisibility(true);
            crosshairLayer.SetVerticalLineVisibility(true);
            crosshairLayer.SetUseInterpolation(false);
            crosshairLayer.SetIsAxisAnnotationEnabled(true);
            crosshairLayer.SetAnnotationPadding(3, 3, 3, 3);
            crosshairLayer.SetAnnotationTextColor(Theme.WidgetBackgroundColor);
            crosshairLayer.SetBrush(color);
            crosshairLayer.SetXAxisAnnotationBackground(Theme.ForegroundColor);
            crosshairLayer.SetYAxisAnnotationBackground(color);
            crosshairLayer.SetVerticalLineStroke(Theme.ForegroundColor);
            if (visType == VisualizationType.BubbleChart || visType == VisualizationType.ScatterChart)
            {
                // special case - not target a series, but the chart itself.
                DataChart.AddSeries(crosshairLayer);
                ScatterCrosshairLayer = crosshairLayer;
                HideScatterCrosshairLayer(); // the layer will defer to target a series if any series that require the layer is added.
            }
            else
            {
                crosshairLayer.SetTargetSeries(series);
                DataChart.AddSeries(crosshairLayer);
            }
        }
        /// <summary>
        /// Shows the chart legend.
        /// </summary>
        protected virtual void ShowLegend()
        {
            this._legend.SetForeground(ColorUtility.TransitionAlpha(Theme.ForegroundColor, DashboardTheme.OPACITY_90));
            this._legend.SetFont(CurrentTheme.RegularFont, CurrentTheme.FontSizeSecondary);
            DataChart.Legend = this._legend;
        }
        /// <summary>
        /// Refreshes the chart settings for the current chart visualization
        /// </summary>
        public override void RefreshSettings()
        {
            base.RefreshSettings();
            DataChart.ZoomChangedHandler = null;
            DataChart.WindowRect = new NativeRect(0, 0, (float)(Settings.ZoomScaleHorizontal), (float)(Settings.ZoomScaleVertical));
            DataChart.ZoomChangedHandler = _zoomChanged;
            TriggerSizeChanged();
        }
        /// <summary>
        /// Clears the selected series items
        /// </summary>
        protected override void ClearSelectedSeriesItems()
        {
            this._dataChart.ClearSelectedSeriesItems();
        }
        /// <summary>
        /// This method is called when a cross filter that was applied by the widget is deleted
        /// </summary>
        public override void CrossFilterDeleted()
        {
            ClearSelectedSeriesItems();
        }
        /// <summary>
        /// Updates the visualization to show selection based on cross filter values being updated in a different widget.
        /// </summary>
        /// <param name="selectedValues">the values sent for selection</param>
        public override void UpdateCrossFiltersSelectedItems(CPList selectedValues)
        {
            UpdateSelectedSeriesItems(selectedValues);
        }

        /// <summary>
        /// Reload the data
        /// </summary>
        protected override void ReloadData()
        {
            _dataChart.PlotAreaClickedHandler = null;
            _dataChart.PlotAreaOverHandler = null;
            _dataChart.PlotAreaLeaveHandler = null;
            _dataChart.ZoomChangedHandler = null;

            IDataTableResult data = WidgetWrapper.Data as IDataTableResult;
            IDataTableResult highlightedData = WidgetWrapper.HighlightedData;
            DataChart.RemoveAllSeriesAndAxes();
            ActiveMarkerSeries.Clear();
            NumericAxisFormattingSpecs.Clear();
            TotalSeries = 0;

            MinValueOfAllSeries = 0;
            MinValueOfXAxis = 0;
            MinValueOfYAxis = 0;
            MinValueOfYAxisRight = 0;
            MinValueOfYAxisLeft = 0;
            SetMaxValueOfYAxisLeftToZero = false;
            SetMaxValueOfYAxisRightToZero = false;
            DataItemsCount = 0;
            HeightOffset = 0;
            HasCreatedXAxis = false;
            HasCreatedYAxisLeft = false;
            HasCreatedYAxisRight = false;
            StackedParent = null;
            XAxisLabelSettings = null;
            YAxisLabelSettingsLeft = null;
            YAxisLabelSettingsRight = null;
            CategoryAxis = null;
            NumericAxisLeft = null;
            NumericAxisRight = null;
            NumericAxisLeftFormattingSpec = null;
            NumericAxisRightFormattingSpec = null;
            CalloutLayer = null;

            IsDisplayingSingleMarker = false;
            IsExporting = false;

            VisualizationType visType = WidgetWrapper.WidgetType;
            if (HasData())
            {
                DataChart.IsWindowSyncedToVisibleRange = false;
                if (WidgetWrapper.AlreadyLoaded)
                {
                    ProcessData(data, LabelColIndex, false, highlightedData);
                    IsExporting = !IsInEditorView;
                }
                else
                {
                    ProcessData(data, LabelColIndex, !IsInEditorView, highlightedData);
                }

                if (!(this is ScatterDataChartVisualization) && this.Settings.SyncAxisVisibleRange)
                {
                    DataChart.IsWindowSyncedToVisibleRange = true;
                }

                if (this is CategoryDataChartVisualization)
                {
                    DataChart.ShouldEnableLabelRotation = this.Settings.AutomaticLabelRotation;
                    
                }

                if (Settings.ShowLegends && visType != VisualizationType.OHLC_Chart && visType != VisualizationType.CandlestickChart)
                {
                    ShowLegend();
                }
                DataChart.PlotAreaClickedHandler = _plotAreaClicked;
                DataChart.PlotAreaOverHandler = _plotAreaOver;
                DataChart.PlotAreaLeaveHandler = _plotAreaLeave;
                DataChart.WindowRect = new NativeRect(0, 0, (float)(Settings.ZoomScaleHorizontal), (float)(Settings.ZoomScaleVertical));
                DataChart.ZoomChangedHandler = _zoomChanged;
                TriggerSizeChanged();
            }
            else
            {
                ToggleNoData(false);
            }
        }
        /// <summary>
        /// Notification method called when edit mode is entered.
        /// </summary>
        public override void EditModeEntered()
        {
            base.EditModeEntered();
            DataChart.IsInteractionEnabled = false;
            _dataChart.PlotAreaClickedHandler = null;
            _dataChart.PlotAreaOverHandler = null;
            _dataChart.PlotAreaLeaveHandler = null;
            _dataChart.ZoomChangedHandler = null;
        }
        /// <summary>
        /// Notification method called when edit mode is exited.
        /// </summary>
        public override void EditModeExited()
        {
            base.EditModeExited();
            DataChart.IsInteractionEnabled = true;
            _dataChart.PlotAreaClickedHandler = _plotAreaClicked;
            _dataChart.PlotAreaOverHandler = _plotAreaOver;
            _dataChart.PlotAreaLeaveHandler = _plotAreaLeave;
            _dataChart.ZoomChangedHandler = _zoomChanged;
        }
        /// <summary>
        /// Performs actions relevant to the size change of the containing element
        /// </summary>
        /// <param name="w">The width to resize to</param>
        /// <param name="h">The height to resize to</param>
        public override void SizeChanged(double w, double h)
        {
            if (VisualizationHelper.ShouldDisplayMarkersForSizeSpecification(VisualizationHelper.GetVisualizationSizeFormat(w), DataItemsCount))
            {
                // swap out for cicles
                for (int i = 0; i < ActiveMarkerSeries.Count; i++)
                {
                    
                    if (ActiveMarkerSeries[i] is RVDataChartStackedFragmentSeries)
                    {
                        ((RVDataChartStackedFragmentSeries)ActiveMarkerSeries[i]).SetMarkerType(RVDataChartMarkerShape.Circle);
                    }
                    else if (IsDisplayingSingleMarker || !(ActiveMarkerSeries[i] is RVDataChartStepAreaSeries) && !(ActiveMarkerSeries[i] is RVDataChartStepLineSeries))
                    {
                        ((RVDataChartMarkerSeries)ActiveMarkerSeries[i]).SetMarkerType(RVDataChartMarkerShape.Circle);
                    }
                }
            }
            else
            {
                // swap out for none
                for (int i = 0; i < ActiveMarkerSeries.Count; i++)
                {
                    if (ActiveMarkerSeries[i] is RVDataChartStackedFragmentSeries)
                    {
                        ((RVDataChartStackedFragmentSeries)ActiveMarkerSeries[i]).SetMarkerType(RVDataChartMarkerShape.None);
                    }
                    else
                    {
                        ((RVDataChartMarkerSeries)ActiveMarkerSeries[i]).SetMarkerType(RVDataChartMarkerShape.None);
                    }
                }
            }

            base.SizeChanged(w, h);

            HeightOffset = 0;

            if (Settings.ShowLegends && h > NativeUIUtility.Utility().Densify(125))
            {
                _legend.AddElementToView(this);
                NativeSize ms = new NativeSize(0, 0);
                if (_legend != null)
                {
                    ms = _legend.Measure(this, 0, 0, w, h / 3);
                }
                if (ms.Height == 0 && ms.Width == 0) // if you give a weird value to DataChart.Measure() the legend is default not shown
                {
                    _legend.RemoveElementFromView(this);
                }
                else
                {
                    double padding = (CurrentTheme.Padding5);
                    HeightOffset = ms.Height + padding;
                }
            }
            else
            {
                _legend.RemoveElementFromView(this);
            }

            MeasureView(DataChart, 0, HeightOffset, w, h - HeightOffset);

            //If the labels are cut off we tell the chart to measure and determine the margin expansion values.
            //This behavior is set in the ApplySettings method of the DataChart.
            if (Settings.AutomaticLabelRotation)
            {
                DataChart.CalculateMarginAutoExpansion();
            }
        }

        /// <summary>
        /// Checks whether or not the cp dictionary contains only one value
        /// </summary>
        /// <param name="dataItems">The dictionary of DataVisualizationItemData</param>
        /// <returns>Whether or not the collection contains only one value</returns>
        protected bool ContainsOnlyOneValue(CPList dataItems)
        {
            int count = 0;
            for (int i = 0; i < dataItems.Count; i++)
            {
                count = double.IsNaN(((DataVisualizationItemData)dataItems[i]).Value) ? count : count + 1;
            }
            if (dataItems.Count == 1 || count == 1)
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Toggles markers for a single series (or a single point in the series)
        /// </summary>
        /// <param name="series">The native series</param>
        /// <param name="color">The color of the markers</param>
        protected void ToggleMarkersForSeries(RVDataChartMarkerSeries series, int color)
        {
            IsDisplayingSingleMarker = true;
            series.SetMarkerType(RVDataChartMarkerShape.Circle);
            series.SetMarkerBrush(color);
            series.SetMarkerOutline(color);
        }
        /// <summary>
        /// Toggles markers for a single stacked series (or a single point in the stacked series)
        /// </summary>
        /// <param name="series">The native stacked series</param>
        /// <param name="color">The color of the markers</param>
        protected void ToggleMarkersForStackedSeries(RVDataChartStackedSeries series, int color)
        {
            IsDisplayingSingleMarker = true;
            series.SetMarkerType(RVDataChartMarkerShape.Circle);
            series.SetMarkerBrush(color);
            series.SetMarkerOutline(color);
        }

        /// <summary>
        /// Toggles whether or not to display 'No Data available' based on whether the chart has data or not
        /// </summary>
        /// <param name="hasData">Whether or not the chart has data</param>
        protected override void ToggleNoData(bool hasData)
        {
            base.ToggleNoData(hasData);
            DataChart.IsHidden = (hasData ? false : true);
        }
        /// <summary>
        /// Performs operations when the state of the widget has changed (e.g. from maximize to normal)
        /// </summary>
        public override void StateChanged()
        {
            if (DataChart.SeriesCount > 0)
            {
                StartClearInstantInteractionsTimer();
            }
            base.StateChanged();
        }

        /// <summary>
        /// Flushes the containing chart to free resources
        /// </summary>
        public override void Flush()
        {
            if (DataChart != null)
            {
                DataChart.Flush();
            }
        }

        /// <summary>
        /// Updates the zoom and scrolling settings on the data chart object.
        /// </summary>
        protected void UpdateChartZoomSettings()
        {
            if (DataChart == null)
            {
                return;
            }
            bool allowZoomFull = IsMaximized || IsInEditorView;
            bool allowZoomPartial = IsMaximized || IsInEditorView;
            DataChart.IsHorizontalZoomEnabled = allowZoomFull ? AllowHorizontalZoom : false;
            DataChart.IsVerticalZoomEnabled = allowZoomPartial ? AllowVerticalZoom : false;

            NativeRect rect = DataChart.WindowRect;
            if (rect.X == 0 && rect.Y == 0 && rect.Width == 1 && rect.Height == 1)
            {
                DataChart.HorizontalViewScrollbarMode = allowZoomFull && AllowHorizontalZoom ? RVDataChartScrollbarMode.Auto : RVDataChartScrollbarMode.None;
                DataChart.VerticalViewScrollbarMode = allowZoomPartial && AllowVerticalZoom ? RVDataChartScrollbarMode.Auto : RVDataChartScrollbarMode.None;
            }
            else
            {
                DataChart.HorizontalViewScrollbarMode = AllowHorizontalZoom ? RVDataChartScrollbarMode.Auto : RVDataChartScrollbarMode.None;
                DataChart.VerticalViewScrollbarMode = AllowVerticalZoom ? RVDataChartScrollbarMode.Auto : RVDataChartScrollbarMode.None;

            }

            DataChart.HorizontalViewScrollbarFill = ((CPThemeColor)CurrentTheme.ScrollBarThumbColor).Color;
            DataChart.VerticalViewScrollbarFill = ((CPThemeColor)CurrentTheme.ScrollBarThumbColor).Color;
        }
        /// <summary>
        /// Gets the chart relative point from plot area point.
        /// </summary>
        /// <returns>the point relative in coordinate space to the chart</returns>
        /// <param name="x">the x position relative to the plot area</param>
        /// <param name="y">the y position relative to the plot area</param>
        protected override NativePoint GetChartRelativePointFromPlotAreaPoint(float x, float y)
        {
            NativePoint plotAreaOrigin = this._dataChart.GetPlotAreaOrigin();
            return new NativePoint(plotAreaOrigin.X + x, plotAreaOrigin.Y + y);
        }
        /// <summary>
        /// Pins the crosshairs to a given point that will usally be passed from current pixel input pannel position, so that multi-tooltips can be shown
        /// </summary>
        /// <param name="p">the point (in this coordinate space) to pin the crosshairs to</param>
        protected override void PinCrosshairs(NativePoint p)
        {
            _dataChart.PinAnnotationLayerToPoint(p.X, p.Y);
        }
        /// <summary>
        /// Unpins the crosshairs.
        /// </summary>
        protected override void UnpinCrossharis()
        {
            _dataChart.UnpinAnnotationLayer();
        }
        /// <summary>
        /// Should the callout use dedicated lanes (ticket#52987)
        /// </summary>
        /// <param name="type">the current chart type</param>
        protected virtual bool CalloutLayerShouldUseDedicatedLanes(VisualizationType type) {
            return true;
        }
        #endregion
    }
}
