using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Controls.Toolbar;
using Infragistics.Controls.Charts.DataAdapters.Implementation;
using Infragistics.Win.DataVisualization.DataAdapters;
using Infragistics.Win.DataVisualization.DataSource;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Controls;
using Infragistics.Portable;
using Infragistics.Portable.Components.UI;
using Infragistics.Portable.Runtime;
using System.ComponentModel;

namespace Infragistics.Controls.Charts
{
    abstract internal partial class DomainChart : IWidgetInternalObject, INotifyPropertyChanged, IDataLegendTarget, IToolbarTarget
    {
    #region Construction

    /// <summary>
    /// Initializes the chart, its data adapter and its axes.
    /// </summary>
    public DomainChart()
    {
        // The action queue is created before the adapter and axes are set up, so it already exists
        // during the rest of construction.
        QueuedActions = new List<Action>();
        // The data adapter and its synced collections are set up before CreateAxes runs.
        InitializeDataAdapter();
        CreateAxes();
    }

    #endregion //Construction

	#region Properties

    /// <summary>
    /// Allows initialization of a custom IAnnotationLayerProxy, which will handle auto/dynamic annotation layer creation depending on the result of UpdateAnnotationLayers().
    /// </summary>
    protected IAnnotationLayerProxy AnnotationLayerProxy
    {
        // The proxy is created lazily on first read, so this getter never returns null.
        get
        {
            if (_annotationLayerProxy == null)
            {
                _annotationLayerProxy = new AnnotationLayerProxy();
            }
            return _annotationLayerProxy;
        }
    }
    private bool HasAnnotationLayerProxy
    {
        get
        {
            return true;
        }
    }
    /// <summary>
    /// Determines if the series is an annotation layer by testing the type against the specific supported layer types for this area chart, such as the toolip and crosshair layer types.
    /// </summary>
    /// <param name="series">The series to test.</param>
    /// <returns>True if the series is considered an annotation layer.</returns>
    private bool IsAnnotationLayer(Series series)
    {
        // The proxy check always passes, so the answer comes from the proxy's type match alone.
        if (!HasAnnotationLayerProxy)
        {
            return false;
        }
        return this.AnnotationLayerProxy.MatchesType(series);
    }
    /// <summary>
    /// Gets the annotation layers and adds them to the series in the DataChart.
    /// </summary>
    private void UpdateAnnotationLayers()
    {
        // A null result means there are no layers to add. Any layers returned are appended after
        // the series already in the chart.
        List<Series> newLayers = GetAnnotationLayers("", true);
        if (newLayers != null)
        {
            for (int i = 0; i < newLayers.Count; i++)
            {
                this.DataChart.Series.Add(newLayers[i]);
            }
        }
    }

    /// <summary>
    /// Gets a value indicating whether the crosshair horizontal line should be visible.
    /// </summary>
    /// <returns>True if the crosshair horizontal line should be visible.</returns>
    protected virtual bool IsCrosshairHorizontalLineVisible()
    {
        // Auto counts as showing the horizontal line, the same as Both.
        return (this.CrosshairsDisplayMode == CrosshairsDisplayMode.Auto || this.CrosshairsDisplayMode == CrosshairsDisplayMode.Both || this.CrosshairsDisplayMode == CrosshairsDisplayMode.Horizontal) ? true : false;
    }

    /// <summary>
    /// Gets a value indicating whether the crosshair vertical line should be visible.
    /// </summary>
    /// <returns>True if the crosshair vertical line should be visible.</returns>
    protected virtual bool IsCrosshairVerticalLineVisible()
    {
        // Auto counts as showing the vertical line, the same as Both.
        return (this.CrosshairsDisplayMode == CrosshairsDisplayMode.Auto || this.CrosshairsDisplayMode == CrosshairsDisplayMode.Both || this.CrosshairsDisplayMode == CrosshairsDisplayMode.Vertical) ? true : false;
    }

    /// <summary>
    /// Gets a value indicating whether callouts are shown automatically.
    /// </summary>
    protected virtual bool IsAutoCalloutMode
    {
        get
        {
            return this.AutoCalloutsVisible;
        }
    }

    /// <summary>
    /// Initializes the data adapter.
    /// </summary>
    protected virtual void InitializeDataAdapter()
    {
        SuggestedMarkerTypes = new List<MarkerType>();

        // The adapter has to exist before any SyncTarget is assigned below, because each
        // assignment reads one of its collections.
        DataAdapter = new DataSeriesAdapter();
        _sortDescriptions = new ChartSortDescriptionCollection();
        _groupSortDescriptions = new ChartSortDescriptionCollection();
        _groupDescriptions = new ChartSortDescriptionCollection();
        _summaryDescriptions = new ChartSummaryDescriptionCollection();
        _filterExpressions = new FilterExpressionCollection();
        _highlightFilterExpressions = new FilterExpressionCollection();
        // Each public collection is bound to its adapter collection, so later edits flow through
        // to the adapter. The casts throw InvalidCastException if an adapter collection is not a
        // SyncableObservableCollection of the matching element type.
        this.SortDescriptions.SyncTarget = (SyncableObservableCollection<SortDescription>)DataAdapter.SortDescriptions;
        this.GroupDescriptions.SyncTarget = (SyncableObservableCollection<SortDescription>)DataAdapter.GroupDescriptions;
        this.FilterExpressions.SyncTarget = (SyncableObservableCollection<IFilterExpression>)DataAdapter.FilterExpressions;
        this.HighlightFilterExpressions.SyncTarget = (SyncableObservableCollection<IFilterExpression>)DataAdapter.HighlightFilterExpressions;
        this.SummaryDescriptions.SyncTarget = (SyncableObservableCollection<SummaryDescription>)DataAdapter.SummaryDescriptions;
        // Group sort descriptions are bound to the adapter's PostSortDescriptions, not to a
        // separate group-sort collection.
        this.GroupSortDescriptions.SyncTarget = (SyncableObservableCollection<SortDescription>)DataAdapter.PostSortDescriptions;

        _sortGroupParser = new SortGroupParser();
        _summaryParser = new SummaryParser();

        // The initial collections detach when their target changes. This lets them seed the
        // adapter without staying bound to it.
        _initialSortDescriptions = new ChartSortDescriptionCollection() { ShouldDetachOnTargetChange = true };
        _initialGroupSortDescriptions = new ChartSortDescriptionCollection() { ShouldDetachOnTargetChange = true };
        _initialGroupDescriptions = new ChartSortDescriptionCollection() { ShouldDetachOnTargetChange = true };
        _initialSummaryDescriptions = new ChartSummaryDescriptionCollection() { ShouldDetachOnTargetChange = true };
        this._initialFilterExpressions = new FilterExpressionCollection() { ShouldDetachOnTargetChange = true };
        this._initialHighlightFilterExpressions = new FilterExpressionCollection() { ShouldDetachOnTargetChange = true };

        // An initial collection is bound only when its public collection is still empty, so
        // explicit settings take precedence. The flag is cleared either way, so this seeding
        // happens at most once per instance.
        if (_shouldSyncInitialFilterExpressions) {
            if (this.FilterExpressions.All.Count == 0) {
                this._initialFilterExpressions.SyncTarget = (SyncableObservableCollection<IFilterExpression>)DataAdapter.FilterExpressions;
            }
            _shouldSyncInitialFilterExpressions = false;
        }

        if (_shouldSyncInitialHighlightFilterExpressions) {
            if (this.HighlightFilterExpressions.All.Count == 0) {
                this._initialHighlightFilterExpressions.SyncTarget = (SyncableObservableCollection<IFilterExpression>)DataAdapter.HighlightFilterExpressions;
            }
            _shouldSyncInitialHighlightFilterExpressions = false;
        }

        // One flag controls both the plain sort and the group sort initial collections, and each
        // is checked against its own public collection.
        if (_shouldSyncInitialSortDescriptions)
        {
            if (this.SortDescriptions.All.Count == 0)
            {
                this._initialSortDescriptions.SyncTarget = (SyncableObservableCollection<SortDescription>)DataAdapter.SortDescriptions;
            }
            if (this.GroupSortDescriptions.All.Count == 0)
            {
                this._initialGroupSortDescriptions.SyncTarget = (SyncableObservableCollection<SortDescription>)DataAdapter.PostSortDescriptions;
            }
            _shouldSyncInitialSortDescriptions = false;
        }

        if (_shouldSyncInitialGroupDescriptions)
        {
            if(this.GroupDescriptions.All.Count == 0)
            {
                this._initialGroupDescriptions.SyncTarget = (SyncableObservableCollection<SortDescription>)DataAdapter.GroupDescriptions;
            }
            _shouldSyncInitialGroupDescriptions = false;
        }

        if (_shouldSyncInitialSummaryDescriptions)
        {
            if (this.SummaryDescriptions.All.Count == 0)
            {
                this._initialSummaryDescriptions.SyncTarget = (SyncableObservableCollection<SummaryDescription>)DataAdapter.SummaryDescriptions;
            }
            _shouldSyncInitialSummaryDescriptions = false;
        }

        // A null list leaves the adapter's current included or excluded properties in place.
        if (this.IncludedProperties != null)
        {
            this.DataAdapter.IncludedProperties = this.IncludedProperties;
        }

        if (this.ExcludedProperties != null)
        {
            this.DataAdapter.ExcludedProperties = this.ExcludedProperties;
        }

        // The supported types are copied into an array at this point. Changes made to
        // SupportedDataSeries later are not seen by the adapter until this method runs again.
        this.DataAdapter.SupportedSeriesTypes = this.SupportedDataSeries.ToArray();

        // The rules are cleared before being re-added, so running this again does not duplicate
        // them.
        this.DataAdapter.Rules.Clear();
        foreach (IDataSeriesAdapterRule rule in SupportedDataRules)
        {
            this.DataAdapter.Rules.Add(rule);
        }

        this.DataAdapter.DataSeries.CollectionChanged += OnDataSeriesChanged;
    }

    /// <summary>
    /// Gets a value indicating whether the series type is supported.
    /// </summary>
    /// <param name="seriesType">The type to verify.</param>
    /// <returns>True if type is supported, false otherwise.</returns>
    protected virtual bool IsSupported(DataSeriesType seriesType)
    {
        // Unsupported is rejected outright, even if SupportedDataSeries happens to contain it.
        if (seriesType == DataSeriesType.Unsupported)
        {
            return false;
        }
        return this.SupportedDataSeries.Contains(seriesType);
    }

    /// <summary>
    /// Occurs when the container of the chart becomes resized.
    /// </summary>
    [Infragistics.Portable.Runtime.XamSuppressWidgetMember]
    [Infragistics.Portable.Runtime.UwpSuppressWidgetMember]
    [Infragistics.Portable.Runtime.DontObfuscate]
    public virtual void NotifyResized()
    {
        this.OnDataChart(d =>
        {
            d.NotifyContainerResized();
        });
    }

    /// <summary>
    /// Occurs when the visual properties of the chart have changed without resizing the container.
    /// </summary>
    public void NotifyVisualPropertiesChanged()
    {
        this.OnDataChart(d =>
        {
            for (int i = 0; i < d.Series.Count; i++)
            {
                d.Series[i].NotifyVisualPropertiesChanged();
            }
        });
    }

    /// <summary>
    /// Causes the chart to flush its current visual state, reloading data and re-rendering it to the screen. This method is best used after adding, updating, or removing styles or brushes.
    /// </summary>
    [Infragistics.Portable.Runtime.XamSuppressWidgetMember]
    [Infragistics.Portable.Runtime.UwpSuppressWidgetMember]
    #region public void Flush()
    public void Flush()
    {
        // Without an inner chart there is nothing to flush, and a pending repopulation stays
        // pending.
        if (this.DataChart == null)
        {
            return;
        }
        // A pending repopulation runs first, so the flush renders the rebuilt series rather than
        // stale ones.
        if (this.IsRepopulatingSeries)
        {
            this.RepopulateSeriesFromDataAdapter();
        }
        this.DataChart.Flush();
    }
    #endregion
    /// <summary>
    /// Makes the tooltip hidden.
    /// </summary>
    public void HideToolTip()
    {
        // The cast to object forces a reference null check and bypasses any overloaded ==
        // operator.
        if ((object)DataChart == null)
        {
            return;
        }
        this.DataChart.HideToolTip();
    }

    #endregion //Properties
    
    public event PropertyChangedEventHandler PropertyChanged;

    /// <param name="propertyName">Name of the property.</param>
    protected void RaisePropertyChanged(string propertyName)
    {
        if (this.PropertyChanged != null)
        {
            this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }
    }

    /// <summary>
    /// Configures all series of the `DataChart`, both annotation layers and data layers, to be transitioned in.
    /// </summary>
    public virtual void ReplayTransitionIn()
    {
        this.ForAllSeries(series =>
        {
            series.ReplayTransitionIn();
        });
    }

    #region IChartStrategy Members

    /// <summary>
    /// Gets the title of the series - usually applied to legend items.
    /// </summary>
    /// <param name="ds">The data series (which is default wrapper data container for each series of the chart) to work with.</param>
    /// <param name="resolvedSeries">The resolved data series type.</param>
    /// <returns>The title defined for the series.</returns>
    protected virtual string GetSeriesTitle(Infragistics.Win.DataVisualization.DataAdapters.DataSeries ds, DataSeriesType resolvedSeries)
    {
        // For skeleton mock data the title is a bar of 5 to 9 block characters. For example,
        // NextDouble() = 0.6 gives 5 + Round(2.4) = 7 characters.
        if (this.IsDisplayingMockData && this.ShouldUseSkeletonStyleForMockData) {
            string dummyTitle = "";
            double loadingTextLength = 5.0 + Math.Round(_rand.NextDouble() * 4.0);
            for (int i = 0; i < loadingTextLength; i++) {
                dummyTitle += "█";
            }
            return dummyTitle;
        }

        // The fallback title uses the current series count plus one. With two series already in
        // the chart, the new title is the type name followed by 3. This relies on series being
        // added one at a time after the title is computed.
        if (string.IsNullOrEmpty(ds.Title))
        {
            return resolvedSeries.ToString() + (this.DataChart.Series.Count + 1);
        }

        return ds.Title;
    }

    /// <summary>
    /// Many defaults start as NaN. NaN compares unequal to every value, including itself, so any
    /// test on these fields must use double.IsNaN.
    /// </summary>
    private double _pixelScalingRatio = double.NaN;
    private double _LeftMargin = double.NaN;
    private double _TopMargin = double.NaN;
    private double _RightMargin = double.NaN;
    private double _BottomMargin = double.NaN;
    List<ICommandStateChangedListener> _commandListeners = new List<ICommandStateChangedListener>();

    double _dataToolTipPositionOffsetX = double.NaN;
    double _dataToolTipPositionOffsetY = double.NaN;

    /// <summary>
    /// The tooltip's default offset is 10 units, converted to device pixels once when the instance
    /// is created.
    /// </summary>
    double _dataToolTipDefaultPositionOffsetX = DeviceUtils.ToPixelUnits(10);
    double _dataToolTipDefaultPositionOffsetY = DeviceUtils.ToPixelUnits(10);

    bool _dataToolTipShouldUpdateWhenSeriesDataChanges = true;
    
    int _dataToolTipValueFormatMaxFractions = -1;
    int _dataToolTipValueFormatMinFractions = -1;
    string _dataToolTipValueFormatCulture = string.Empty;
    bool _dataToolTipValueFormatUseGrouping = true;
    Thickness _dataToolTipValueRowMargin = new Thickness(DeviceUtils.ToPixelUnits(5));
    bool _dataToolTipValueRowVisible = true;
    string _dataToolTipValueTextWhenMissingData = "N/A";

    Thickness _dataToolTipValueTextMargin = new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0));
    
    
    string _dataToolTipHeaderFormatCulture = string.Empty;
    Thickness _dataToolTipHeaderTextMargin = new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0));
    Thickness _dataToolTipHeaderRowMargin = new Thickness(DeviceUtils.ToPixelUnits(5));
    bool _dataToolTipHeaderRowVisible = true;
    
    Thickness _dataToolTipSummaryTitleTextMargin = new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0));
    Thickness _dataToolTipSummaryRowMargin = new Thickness(DeviceUtils.ToPixelUnits(5));
    Thickness _dataToolTipBadgeMargin = new Thickness(DeviceUtils.ToPixelUnits(0));
    Thickness _dataToolTipUnitsTextMargin = new Thickness(DeviceUtils.ToPixelUnits(0));
    Thickness _dataToolTipTitleTextMargin = new Thickness(DeviceUtils.ToPixelUnits(0));
    Thickness _dataToolTipLabelTextMargin = new Thickness(DeviceUtils.ToPixelUnits(8), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0));

    
    Dictionary<string, object> _dataToolTipOverlays = new Dictionary<string, object>();
    List<string> _dataToolTipOverlaysList = new List<string>();
    bool _shouldSyncInitialSortDescriptions = true;

    bool _shouldSyncInitialGroupDescriptions = true;
    bool _shouldSyncInitialSummaryDescriptions = true;
    bool _shouldSyncInitialHighlightFilterExpressions = true;

    bool _shouldSyncInitialFilterExpressions  = true;
    bool _IsHorizontalZoomEnabled = true;
    bool _IsVerticalZoomEnabled = true;
    SeriesHighlightedValuesDisplayMode _HighlightedValuesDisplayMode = SeriesHighlightedValuesDisplayMode.Hidden;
    Rect _WindowRect = new Rect(0, 0, 1, 1);

    HorizontalAlignment _TitleAlignment = HorizontalAlignment.Center;
    HorizontalAlignment _SubtitleAlignment = HorizontalAlignment.Center;
    double _Resolution = double.NaN;
    double _Thickness = double.NaN;

    double _MarkerFillOpacity = double.NaN;

    double _MarkerThickness = double.NaN;

    MarkerAutomaticBehavior _MarkerAutomaticBehavior = MarkerAutomaticBehavior.Circle;
    int _MarkerMaxCount = 400;
    double _AreaFillOpacity = double.NaN;
    double _TrendLineThickness = DeviceUtils.ToPixelUnits(1.5);

    bool _AlignsGridLinesToPixels = true;
    private double _plotAreaMarginLeft = double.NaN;
    private double _plotAreaMarginTop = double.NaN;
    private double _plotAreaMarginRight = double.NaN;
    private double _plotAreaMarginBottom = double.NaN;

    private int _TrendLinePeriod = 7;
    ToolTipType _ToolTipType = ToolTipType.Data;
    double _CrosshairsLineThickness = double.NaN;

    bool _CrosshairsAnnotationEnabled = true;
    int _CrosshairsAnnotationXAxisPrecision = -1;
    int _CrosshairsAnnotationYAxisPrecision = -1;
    bool _ShouldPanOnMaximumZoom = true;
    int _FinalValueAnnotationsPrecision = -1;
    string _CalloutsLabelMemberPath = "CalloutLabel";
    string _CalloutsContentMemberPath = "CalloutContent";

    double _ValueLinesThickness = double.NaN;


    double _HorizontalViewScrollbarStrokeThickness = double.NaN;
    double _HorizontalViewScrollbarMaxOpacity = double.NaN;
    double _HorizontalViewScrollbarCornerRadius = double.NaN;
    double _HorizontalViewScrollbarHeight = double.NaN;
    double _HorizontalViewScrollbarInset = double.NaN;
    double _HorizontalViewScrollbarTrackStartInset = double.NaN;
    double _HorizontalViewScrollbarTrackEndInset = double.NaN;
    bool _HorizontalViewScrollbarShouldAddAutoTrackInsets = true;

    double _VerticalViewScrollbarStrokeThickness = double.NaN;
    double _VerticalViewScrollbarMaxOpacity = double.NaN;
    double _VerticalViewScrollbarCornerRadius = double.NaN;
    double _VerticalViewScrollbarWidth = double.NaN;
    double _VerticalViewScrollbarInset = double.NaN;
    double _VerticalViewScrollbarTrackStartInset = double.NaN;
    double _VerticalViewScrollbarTrackEndInset = double.NaN;
    bool _VerticalViewScrollbarShouldAddAutoTrackInsets = true;
    double _WindowRectMinWidth = double.NaN;

    double _WindowRectMinHeight = double.NaN;
    double _WindowSizeMinWidth = double.NaN;
    double _WindowSizeMinHeight = double.NaN;
    protected List<MarkerType> SuggestedMarkerTypes { get; set; }

    /// <summary>
    /// Applies the given action on the DataChart, if there is one.
    /// </summary>
    /// <param name="action">The action to invoke, which takes an XamDataChart as an argument.</param>
    protected virtual void OnDataChart(Action<XamDataChart> action)
    {
        OnDataChart(action, true);
    }

    /// <summary>
    /// Applies the given action on the DataChart, if there is one.
    /// </summary>
    /// <param name="action">The action to invoke, which takes an XamDataChart as an argument.</param>
    /// <param name="subCharts">Indicates whether sub charts should be included.</param>
    protected virtual void OnDataChart(Action<XamDataChart> action, bool subCharts)
    {
        OnDataChart(action, subCharts, null);
    }
    /// <summary>
    /// Applies the given action on the DataChart, if there is one.
    /// </summary>
    /// <param name="action">The action to invoke, which takes an XamDataChart as an argument.</param>
    /// <param name="subCharts">Indicates whether sub charts should be included.</param>
    /// <param name="propertyName">The name of the property the action relates to.</param>
    protected virtual void OnDataChart(Action<XamDataChart> action, bool subCharts, string propertyName)
    {
        // When there is no inner chart the action is silently skipped, so callers must not depend
        // on it running.
        if (this.DataChart == null)
        {
            return;
        }
        
        action(this.DataChart);

    }

    /// <summary>
    /// Gets a value indicating whether the data series is valid, that is of a proper type.
    /// </summary>
    /// <returns>True if the series is valid, false otherwise.</returns>
    protected virtual bool IsValid(Infragistics.Win.DataVisualization.DataAdapters.DataSeries ds)
    {
        // A series with a supported type is still rejected when it has no data.
        if (!this.IsSupported(ds.SuggestedSeries))
        {
            return false;
        }

        if (ds.Data == null)
        {
            return false;
        }

        return true;
    }

    /// <summary>
    /// Gets a value indicating whether the chart is ready to perform data binding operations.
    /// </summary>
    /// <returns>True if the chart is ready, false otherwise.</returns>
    protected virtual bool IsChartReady()
    {
        if (this.DataChart == null)
        {
            return false;
        }
        return true;
    }

    /// <summary>
    /// Gets the unique name for a series.
    /// </summary>
    /// <param name="ds">The data series(which is default wrapper data container for each series of the chart) to work with.</param>
    /// <returns>The name defined for the series.</returns>
    protected virtual string GetSeriesName(DataSeries ds)
    {
        // The number is the series count plus one at the time of the call. For example,
        // "series_3_" followed by the type name when two series exist. Names stay distinct only
        // while each series is added before the next name is requested.
        return "series_" + (this.DataChart.Series.Count + 1) + "_" + ds.SuggestedSeries.ToString();
    }

    /// <summary>
    /// Gets the name of the chart type.
    /// </summary>
    /// <returns>
    /// Returns the name of the chart.
    /// </returns>
    protected internal virtual string GetChartTypeName()
    {
        return string.Empty;
    }

    /// <summary>
    /// Refreshes and populates series based on the the data series adapter.
    /// </summary>
    protected virtual void RepopulateSeriesFromDataAdapter()
    {
        if (this.DataChart == null)
        {
            return;
        }

        // The pending flag is cleared before the reset, so a Flush during the rebuild does not
        // start another rebuild.
        this.IsRepopulatingSeries = false;
        //reset the chart to rule out redundant series.
        this.ResetChart();

        // The chart is reset before this check, so a missing items source leaves the chart empty
        // rather than showing old series.
        if (this.ActualItemsSource == null)
        {
            return;
        }

        // Marker types are collected for every adapter series, including invalid ones, so this
        // list follows adapter order rather than the valid-series index.
        List<MarkerType> suggestedMarkerTypes = new List<MarkerType>();
        foreach (var item in this.DataAdapter.DataSeries)
        {
            suggestedMarkerTypes.Add(this.GetMarkerType(item.SuggestedMarker));
        }
        this.SuggestedMarkerTypes = suggestedMarkerTypes;

        // index counts only valid series. An index the adapter series already holds (zero or more)
        // is kept, and only a negative one is replaced.
        int index = 0;
        foreach (Infragistics.Win.DataVisualization.DataAdapters.DataSeries ds in this.DataAdapter.DataSeries)
        {
            if (this.IsValid(ds))
            {
                if (ds.Index < 0)
                {
                    ds.Index = index;
                }

                // The axes for a series are built before the series itself, so the series can find
                // its axes.
                this.RepopulateAxisBasedOn(ds);
                this.RepopulateSeriesBasedOn(ds);
                index++;
            }
        }

        // Annotation layers are added after all data series, and InitializeSeries then runs over
        // both kinds.
        this.UpdateAnnotationLayers();

        this.ForAllSeries(this.InitializeSeries);
    }

    /// <summary>
    /// Gets a series of the specified type from an external chart; returns null here.
    /// </summary>
    /// <param name="seriesType_">The type of series to retrieve.</param>
    /// <returns>Always null.</returns>
    protected Series GetSeriesFromExternalChart(Infragistics.Win.DataVisualization.DataAdapters.DataSeriesType seriesType_)
    {
        // This always returns null.
        return null;
    }

    #region CreateLayer methods

    private Series CreateCalloutLayer()
    {
        return new CalloutLayer();
    }
    private Series CreateCrosshairLayer()
    {
        return new CrosshairLayer();
    }
    private Series CreateFinalValueLayer()
    {
        return new FinalValueLayer();
    }
    private Series CreateItemToolTipLayer()
    {
        return new ItemToolTipLayer();
    }
    private Series CreateCategoryToolTipLayer()
    {
        return new CategoryToolTipLayer();
    }
    private Series CreateDataToolTipLayer()
    {
        return new DataToolTipLayer();
    }
    private Series CreateValueLayer()
    {
        return new ValueLayer();
    }

    #endregion
    #endregion  // IChartStrategy Members

    /// <summary>
    /// Executes the given action for all series both annotation layers, and data series.
    /// </summary>
    /// <param name="action">The action to perform for all series.</param>
    protected virtual void ForAllSeries(Action<Series> action)
    {
        // The index passed to the action is the position in the chart's full series collection.
        this.ForAllSeries((series, index) => action(series));
    }

    /// <summary>
    /// Executes the given action for all series both annotation layers, and data series, also using the series' index into the chart's series collection as an argument to the action.
    /// </summary>
    /// <param name="action">The action to perform for all series.</param>
    protected virtual void ForAllSeries(Action<Series, int> action)
    {
        if (this.DataChart == null)
        {
            return;
        }

        for (int i = 0; i < this.DataChart.Series.Count; i++)
        {
            action(this.DataChart.Series[i], i);
        }
    }

    /// <summary>
    /// Executes the given action for all series that are not annotation hover layers.
    /// </summary>
    /// <param name="action">The action to perform for all applicable series.</param>
    protected virtual void ForEachDataSeries(Action<Series> action)
    {
        this.ForEachDataSeries((series, index) => action(series));
    }

    /// <summary>
    /// Executes the given action for all series that are not annotation hover layers, also using the series' index into the chart's series collection as an argument to the action.
    /// </summary>
    /// <param name="action">The action to perform for all applicable series.</param>
    protected virtual void ForEachDataSeries(Action<Series, int> action)
    {
        if (this.DataChart == null)
        {
            return;
        }

        for (int i = 0; i < this.DataChart.Series.Count; i++)
        {
            Series series = this.DataChart.Series[i];
            // Only hover annotation layers are skipped here. Any other annotation layer is still
            // treated as a data series.
            if (!series.IsAnnotationHoverLayer)
            {
                // The index is the series' position in the full collection, not a count of the
                // series that passed the filter, so gaps can occur.
                action(series, i);
            }
        }
    }

    /// <summary>
    /// Executes the given action for all series which are annotation layer series.
    /// </summary>
    /// <param name="action">The action to perform for all applicable series.</param>
    protected virtual void ForEachAnnotationLayer(Action<Series> action)
    {
        this.ForEachAnnotationLayer((series, index) => action(series));
    }

    /// <summary>
    /// Executes the given action for all series which are annotation layer series, also using the series' index into the chart's series collection as an argument to the action.
    /// </summary>
    /// <param name="action">The action to perform for all applicable series.</param>
    protected virtual void ForEachAnnotationLayer(Action<Series, int> action)
    {
        if (this.DataChart == null)
        {
            return;
        }

        for (int i = 0; i < this.DataChart.Series.Count; i++)
        {
            Series series = this.DataChart.Series[i];
            // This filters on IsAnnotationLayer, which is a different flag from the
            // IsAnnotationHoverLayer check in ForEachDataSeries. A series can therefore be visited
            // by both methods.
            if (series.IsAnnotationLayer)
            {
                // The index is the position in the full series collection, not a count of the
                // layers visited.
                action(series, i);
            }
        }
    }
}
}
