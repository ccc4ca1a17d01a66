/*
 * Keeps a chart's data pipeline and its data chart in step. The constructor builds two data series
 * adapters, a primary one and a highlighted one, and links the chart's sort, group, filter and
 * summary collections to each adapter's collections: the primary adapter through a single
 * SyncTarget, the highlighted adapter through one-way targets. Null-guarded helpers walk the
 * hosted XamDataChart's series, either all of them or a filtered subset. CheckHighlightedData
 * pairs highlighted adapter series with primary series by position, caches them by generated
 * series name, and copies highlighted data onto either the pending data series or the live chart
 * series. It then clears the cache.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Dynamic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Markup;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Core;
using Infragistics.Reveal.Controls.DataSource;
using Infragistics.Reveal.Controls.Charts.DataAdapters;
using Infragistics.Reveal.Controls.Toolbar;
using SortDescriptionCollection = Infragistics.Reveal.Controls.DataSource.SortDescriptionCollection;

namespace Infragistics.Reveal.Controls.Charts
{
	internal abstract partial class DomainChart : System.Runtime.CompilerServices.IWidgetInternalObject, INotifyPropertyChanged, IDataLegendTarget, IToolbarTarget
	{
        #region Fields
        /// <summary>
        /// Keyed by GetSeriesName. BuildHighlightedDataCache fills it, EnsureHighlightedData reads
        /// it and TeardownHighlightedDataCache empties it, so it only holds entries during a
        /// CheckHighlightedData call.
        /// </summary>
        private Dictionary<string, DataSeries> _highlightedDataSeriesCache = new Dictionary<string, DataSeries>();
        private List<ICommandStateChangedListener> _commandListeners = new List<ICommandStateChangedListener>();
        private double _dataToolTipPositionOffsetX = double.NaN;
        private double _dataToolTipPositionOffsetY = double.NaN;
        /// <summary>
        /// The default tooltip offset of 10 is passed through DeviceUtils.ToPixelUnits, as are the
        /// margin defaults below, so the values are in device pixel units rather than raw numbers.
        /// </summary>
        private double _dataToolTipDefaultPositionOffsetX = DeviceUtils.ToPixelUnits(10);
        private double _dataToolTipDefaultPositionOffsetY = DeviceUtils.ToPixelUnits(10);
        private bool _dataToolTipShouldUpdateWhenSeriesDataChanges = true;
        private int _dataToolTipValueFormatMaxFractions = -1;
        private int _dataToolTipValueFormatMinFractions = -1;
        private string _dataToolTipValueFormatCulture = string.Empty;
        private bool _dataToolTipValueFormatUseGrouping = true;
        private Thickness _dataToolTipValueRowMargin = new Thickness(DeviceUtils.ToPixelUnits(5));
        private bool _dataToolTipValueRowVisible = true;
        private string _dataToolTipValueTextWhenMissingData = "N/A";
        private Thickness _dataToolTipValueTextMargin = new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0));
        private string _dataToolTipHeaderFormatCulture = string.Empty;
        private Thickness _dataToolTipHeaderTextMargin = new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0));
        private Thickness _dataToolTipHeaderRowMargin = new Thickness(DeviceUtils.ToPixelUnits(5));
        private bool _dataToolTipHeaderRowVisible = true;
        private Thickness _dataToolTipGroupTextMargin = new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0));
        private Thickness _dataToolTipGroupRowMargin = new Thickness(DeviceUtils.ToPixelUnits(5));
        private Thickness _dataToolTipSummaryTitleTextMargin = new Thickness(DeviceUtils.ToPixelUnits(2), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0));
        private Thickness _dataToolTipSummaryRowMargin = new Thickness(DeviceUtils.ToPixelUnits(5));
        private Thickness _dataToolTipBadgeMargin = new Thickness(DeviceUtils.ToPixelUnits(0));
        private Thickness _dataToolTipUnitsTextMargin = new Thickness(DeviceUtils.ToPixelUnits(0));
        private Thickness _dataToolTipTitleTextMargin = new Thickness(DeviceUtils.ToPixelUnits(0));
        private Thickness _dataToolTipLabelTextMargin = new Thickness(DeviceUtils.ToPixelUnits(8), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0), DeviceUtils.ToPixelUnits(0));
        private Dictionary<string, object> _dataToolTipOverlays = new Dictionary<string, object>();
        private List<string> _dataToolTipOverlaysList = new List<string>();
        private ChartSelectedItemCollection _initialSelectedSeriesItems = new ChartSelectedItemCollection();
        private ChartSelectedItemCollection _initialFocusedSeriesItems = new ChartSelectedItemCollection();
        private bool _IsHorizontalZoomEnabled = true;
        private bool _IsVerticalZoomEnabled = true;
        private SeriesHighlightedValuesDisplayMode _HighlightedValuesDisplayMode = SeriesHighlightedValuesDisplayMode.Hidden;
        /// <summary>
        /// Starts as the rectangle from (0,0) with width and height 1.
        /// </summary>
        private Rect _WindowRect = new Rect(0, 0, 1, 1);
        private HorizontalAlignment _TitleAlignment = HorizontalAlignment.Center;
        private HorizontalAlignment _SubtitleAlignment = HorizontalAlignment.Center;
        private double _Resolution = double.NaN;
        private double _Thickness = double.NaN;
        private double _MarkerFillOpacity = double.NaN;
        private double _MarkerThickness = double.NaN;
        private MarkerAutomaticBehavior _MarkerAutomaticBehavior = MarkerAutomaticBehavior.Circle;
        /// <summary>
        /// Default cap of 400 markers.
        /// </summary>
        private int _MarkerMaxCount = 400;
        private double _AreaFillOpacity = double.NaN;
        private double _TrendLineThickness = DeviceUtils.ToPixelUnits(1.5);
        private Thickness _plotAreaMargin = new Thickness(double.NaN, double.NaN, double.NaN, double.NaN);
        /// <summary>
        /// Default trend line period of 7.
        /// </summary>
        private int _TrendLinePeriod = 7;
        private ToolTipType _ToolTipType = ToolTipType.Data;
        private double _CrosshairsLineThickness = double.NaN;
        private bool _CrosshairsAnnotationEnabled = true;
        private int _CrosshairsAnnotationXAxisPrecision = -1;
        private int _CrosshairsAnnotationYAxisPrecision = -1;
        private bool _ShouldPanOnMaximumZoom = true;
        private int _FinalValueAnnotationsPrecision = -1;
        private bool _UseValueForAutoCalloutLabels = true;
        private double _CalloutsStrokeThickness = double.NaN;
        private int _CalloutsAutoLabelPrecision = -1;
        private string _CalloutsLabelMemberPath = "CalloutLabel";
        private string _CalloutsContentMemberPath = "CalloutContent";
        private double _ValueLinesThickness = double.NaN;
        private double _HorizontalViewScrollbarStrokeThickness = double.NaN;
        private double _HorizontalViewScrollbarMaxOpacity = double.NaN;
        private double _HorizontalViewScrollbarCornerRadius = double.NaN;
        private double _HorizontalViewScrollbarHeight = double.NaN;
        private double _HorizontalViewScrollbarInset = double.NaN;
        private double _HorizontalViewScrollbarTrackStartInset = double.NaN;
        private double _HorizontalViewScrollbarTrackEndInset = double.NaN;
        private bool _HorizontalViewScrollbarShouldAddAutoTrackInsets = true;
        private double _VerticalViewScrollbarStrokeThickness = double.NaN;
        private double _VerticalViewScrollbarMaxOpacity = double.NaN;
        private double _VerticalViewScrollbarCornerRadius = double.NaN;
        private double _VerticalViewScrollbarWidth = double.NaN;
        private double _VerticalViewScrollbarInset = double.NaN;
        private double _VerticalViewScrollbarTrackStartInset = double.NaN;
        private double _VerticalViewScrollbarTrackEndInset = double.NaN;
        private bool _VerticalViewScrollbarShouldAddAutoTrackInsets = true;
        private double _WindowRectMinWidth = double.NaN;
        private double _WindowRectMinHeight = double.NaN;
        private double _WindowSizeMinWidth = double.NaN;
        private double _WindowSizeMinHeight = double.NaN;
        /// <summary>
        /// Transition in and out default to one second; selection, focus and highlighting
        /// transitions default to 300 milliseconds.
        /// </summary>
        private TimeSpan _TransitionInDuration = TimeSpan.FromSeconds(1);
        private TimeSpan _TransitionOutDuration = TimeSpan.FromSeconds(1);
        private TimeSpan _SelectionTransitionDuration = TimeSpan.FromMilliseconds(300);
        private TimeSpan _FocusTransitionDuration = TimeSpan.FromMilliseconds(300);
        private TimeSpan _HighlightingTransitionDuration = TimeSpan.FromMilliseconds(300);
        #endregion Fields

        #region Construction
        object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
        {
            get
            {
                // Returns the existing ExternalObject, or creates one when it is still null.
                return ExternalObject ?? CreateExternalObject();
            }
        }

        public DomainChart()
        {
            // QueuedActions is assigned before the adapters and axes are set up, so the list
            // already exists while the rest of the constructor runs.
            QueuedActions = new List<Action>();
            InitializeDataAdapter();
            CreateAxes();
        }

        /// <summary>
        /// Gets the data chart hosted by this chart.
        /// </summary>
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [WpfSuppressWidgetMemberAttribute]
        [TSSuppressWidgetMemberAttribute]
        [DontObfuscateAttribute]
        public XamDataChart DataChart
        {
            get
            {
                return _DataChart;
            }
            internal set
            {
                // Writes the field and calls OnPropertyUpdated with the old and new chart only
                // when the value differs, so setting the same chart again sends no notification.
                var oldValue = DataChart;
                if (oldValue != value)
                {
                    _DataChart = value;
                    OnPropertyUpdated(DataChartPropertyName, oldValue, DataChart);
                }
            }
        }

        /// <summary>
        /// The primary adapter. The chart's sort, group, filter and summary collections use its
        /// collections as their SyncTarget.
        /// </summary>
        [TSSuppressSynthesizedInitializerAttribute]
        internal DataAdapters.Implementation.DataSeriesAdapter DataAdapter
        {
            get;
            set;
        }

        /// <summary>
        /// The highlighted adapter. It receives the same descriptions through one-way targets, and
        /// its series are later compared with the primary adapter's series by
        /// HighlightedDataMatches.
        /// </summary>
        [TSSuppressSynthesizedInitializerAttribute]
        internal DataAdapters.Implementation.DataSeriesAdapter HighlightedDataAdapter
        {
            get;
            set;
        }

        /// <summary>
        /// Gets whether the chart is detached from the UI or destroyed.
        /// </summary>
        public bool IsDetached
        {
            get
            {
                // True if either flag is set, so a destroyed chart reports as detached even after
                // OnAttachedToUI clears _isDetached.
                return _isDetached || _isDestroyed;
            }
        }

        [DontObfuscateAttribute]
        internal virtual void OnDetachedFromUI()
        {
            // The flag is set even when there is no DataChart, because OnDataChart does nothing in
            // that case.
            _isDetached = true;
            OnDataChart(dc =>
            {
                dc.OnDetachedFromUI();
            });
        }

        [DontObfuscateAttribute]
        internal virtual void OnAttachedToUI()
        {
            // Clears only the detached flag; _isDestroyed still keeps IsDetached true.
            _isDetached = false;
            OnDataChart(dc =>
            {
                dc.OnAttachedToUI();
            });
        }
        #endregion Construction

		#region Data Source
		#region Initialization

        protected virtual void InitializeDataAdapter()
        {
            // The primary call must run first. The description collection fields and the initial
            // collections are only created when isPrimary is true, and the highlighted call then
            // attaches itself to those same instances. Each adapter's DataSeries collection is
            // hooked to its own change handler.
            DataAdapter = InitializeDataAdapterInternal(true);
            DataAdapter.DataSeries.CollectionChanged += OnDataSeriesChanged;
            HighlightedDataAdapter = InitializeDataAdapterInternal(false);
            HighlightedDataAdapter.DataSeries.CollectionChanged += OnHighlightedDataSeriesChanged;
        }

#pragma warning disable 1591
        /// <summary>
        /// A primary link sets SyncTarget, so there is one synchronized target per source. A
        /// secondary link adds a further one-way target, so the same descriptions also flow to the
        /// highlighted adapter.
        /// </summary>
        private void SetSortTarget(bool isPrimary, ChartSortDescriptionCollection from, SortDescriptionCollection to)
		{
			if (isPrimary)
			{
                from.SyncTarget = to;
			}
			else
			{
                from.AddOneWayTarget(to);
            }
		}

        private void SetFilterTarget(bool isPrimary, FilterExpressionCollection from, FilterExpressionCollection to)
		{
			if (isPrimary)
			{ 
				from.SyncTarget = to;
			}
			else
			{
                from.AddOneWayTarget(to);
            }
		}

        private void SetSummaryTarget(bool isPrimary, ChartSummaryDescriptionCollection from, SummaryDescriptionCollection to)
		{
			if (isPrimary)
			{
                from.SyncTarget = to;
			}
			else
			{
                from.AddOneWayTarget(to);
            }
		}
#pragma warning restore 1591

        /// <summary>
        /// Builds one adapter and links it to the chart's description collections, then to the
        /// initial collections when the matching public collection is empty. It then copies the
        /// included and excluded properties, the supported series types and the rules.
        /// SuggestedMarkerTypes is replaced with an empty list on every call, so the highlighted
        /// call resets it as well.
        /// </summary>
        internal DataAdapters.Implementation.DataSeriesAdapter InitializeDataAdapterInternal(bool isPrimary)
        {
            // SuggestedMarkerTypes
            this.SuggestedMarkerTypes = new List<MarkerType>();

            // DataAdapter
            var dataAdapter = new DataSeriesAdapter().Implementation;
            // New chart-level collections are created only for the primary adapter. The
            // highlighted adapter reuses them.
            if (isPrimary)
            {
                _sortDescriptions = new ChartSortDescriptionCollection();
                _groupSortDescriptions = new ChartSortDescriptionCollection();
                _groupDescriptions = new ChartSortDescriptionCollection();
                _summaryDescriptions = new ChartSummaryDescriptionCollection();
                _filterExpressions = new FilterExpressionCollection();
                _highlightFilterExpressions = new FilterExpressionCollection();
            }

            // GroupSortDescriptions feeds the adapter's PostSortDescriptions, not a collection of
            // the same name.
            SetSortTarget(isPrimary, SortDescriptions, dataAdapter.SortDescriptions);
            SetSortTarget(isPrimary, GroupDescriptions, dataAdapter.GroupDescriptions);
            SetFilterTarget(isPrimary, FilterExpressions, dataAdapter.FilterExpressions);
            SetFilterTarget(isPrimary, HighlightFilterExpressions, dataAdapter.HighlightFilterExpressions);            
            SetSummaryTarget(isPrimary, SummaryDescriptions, dataAdapter.SummaryDescriptions);
            SetSortTarget(isPrimary, GroupSortDescriptions, dataAdapter.PostSortDescriptions);

            // The initial collections are created with ShouldDetachOnTargetChange set, and only
            // once, during the primary call.
            if (isPrimary)
            {
                _sortGroupParser = new SortGroupParser();
                _summaryParser = new SummaryParser();

                _initialSortDescriptions = new ChartSortDescriptionCollection
                {
                    ShouldDetachOnTargetChange = true
                };
                _initialGroupSortDescriptions = new ChartSortDescriptionCollection
                {
                    ShouldDetachOnTargetChange = true
                };
                _initialGroupDescriptions = new ChartSortDescriptionCollection
                {
                    ShouldDetachOnTargetChange = true
                };
                _initialSummaryDescriptions = new ChartSummaryDescriptionCollection
                {
                    ShouldDetachOnTargetChange = true
                };
                _initialFilterExpressions = new FilterExpressionCollection
                {
                    ShouldDetachOnTargetChange = true
                };
                _initialHighlightFilterExpressions = new FilterExpressionCollection
                {
                    ShouldDetachOnTargetChange = true
                };
            }

            // An initial collection is linked only when the matching public collection is empty.
            // Example: if FilterExpressions has no entries on the highlighted call,
            // _initialFilterExpressions gains a one-way target to the highlighted adapter's
            // FilterExpressions.
            if (FilterExpressions.All.Count == 0)
            {
                SetFilterTarget(isPrimary, _initialFilterExpressions, dataAdapter.FilterExpressions);
            }

            if (HighlightFilterExpressions.All.Count == 0)
            {
                SetFilterTarget(isPrimary, _initialHighlightFilterExpressions, dataAdapter.HighlightFilterExpressions);
            }

            if (SortDescriptions.All.Count == 0)
            {
                SetSortTarget(isPrimary, _initialSortDescriptions, dataAdapter.SortDescriptions);
            }

            if (GroupSortDescriptions.All.Count == 0)
            {
                SetSortTarget(isPrimary, _initialGroupSortDescriptions, dataAdapter.PostSortDescriptions);
            }

            if (GroupDescriptions.All.Count == 0)
            {
                SetSortTarget(isPrimary, _initialGroupDescriptions, dataAdapter.GroupDescriptions);
            }
            
            if (SummaryDescriptions.All.Count == 0)
            {
                SetSummaryTarget(isPrimary, _initialSummaryDescriptions, dataAdapter.SummaryDescriptions);
            }

            // Included and excluded properties are copied only when set, so a null value leaves
            // the adapter's own setting in place.
            if (IncludedProperties != null)
            {
                dataAdapter.IncludedProperties = IncludedProperties;
            }
            if (ExcludedProperties != null)
            {
                dataAdapter.ExcludedProperties = ExcludedProperties;
            }
            // The supported types are copied into an array at this point, so later changes to
            // SupportedDataSeries do not reach this adapter.
            dataAdapter.SupportedSeriesTypes = SupportedDataSeries.ToArray();
            // Clearing the rules first means the adapter holds exactly the SupportedDataRules, in
            // their order.
            dataAdapter.Rules.Clear();
            foreach (var rule in SupportedDataRules)
            {
                dataAdapter.Rules.Add(rule);
            }
            var rules = new List<string>();
            foreach (var rule in dataAdapter.Rules)
            {
                rules.Add(rule.GetType().Name);
            }

            return dataAdapter;
        }

        #endregion Initialization

        /// <summary>
        /// Reset to a new empty list by each InitializeDataAdapterInternal call.
        /// </summary>
        protected List<MarkerType> SuggestedMarkerTypes
        {
            get;
            set;
        }

        /// <summary>
        /// Gets a value indicating if the data chart can understand a particular data type.
        /// </summary>
        /// <param name="seriesType">The data type.</param>
        protected virtual bool IsSupported(DataSeriesType seriesType)
        {
            // Unknown is rejected even if SupportedDataSeries contains it.
            return seriesType != DataSeriesType.Unknown && this.SupportedDataSeries.Contains(seriesType);
        }
		#endregion Data Source

		#region General
        /// <summary>
        /// This method notifies the chart that its size has changed.
        /// </summary>
        [XamSuppressWidgetMemberAttribute]
        [UwpSuppressWidgetMemberAttribute]
        [DontObfuscateAttribute]
        public virtual void NotifyResized()
        {
        }

        /// <summary>
        /// This method notifies the chart that future visual changes to the source code properties such as
        /// colors should actually update visually.
        /// </summary>
        public void NotifyVisualPropertiesChanged()
        {
            // Visits every series in the data chart, annotation layers included. Nothing happens
            // when there is no DataChart.
            OnDataChart(d =>
            {
                for (var i = 0; i < d.Series.Count; i++)
                {
                    d.Series[i].NotifyVisualPropertiesChanged();
                }
            });
        }

        /// <summary>
        /// This method initiates any queued actions such as adding or updating series.
        /// </summary>
        [XamSuppressWidgetMemberAttribute]
        [UwpSuppressWidgetMemberAttribute]
        public void Flush() 
        {
            // With no DataChart, the queued flag stays set, so the work is kept for a later Flush.
            if (DataChart == null)
            {
                return;
            }
            // A pending repopulation runs synchronously here, before DataChart.Flush, so the data
            // chart flushes the rebuilt series.
            if (IsRepopulatingSeries)
            {
                DoRepopulateSeriesFromDataAdapter();
            }
            DataChart.Flush();
        }

        /// <summary>
        /// Use the HideToolTip() method to hide the tooltip even if the mouse is currently hovering over the crosshairs trigger. NOTE: It will not hide the crosshairs values if they are displayed separately.
        /// </summary>
        public void HideToolTip()
        {
            // Does nothing when no data chart is hosted.
            if (DataChart == null)
            {
                return;
            }
            DataChart.HideToolTip();
        }
#pragma warning restore 1591
        #endregion General

        #region Property Change Notifications
        /// <summary>
        /// The event raised whenever one from the set of the local properties is updated.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Does nothing when there are no subscribers.
        /// </summary>
        protected void RaisePropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        #endregion Property Change Notifications

        #region Internal ("safe") helpers


        /// <summary>
        /// The index passed by the two-argument overload is dropped here.
        /// </summary>
        protected virtual void ForAllSeries([Unowned] Action<Series> action)
        {
            ForAllSeries((series, index) => action(series));
        }

        /// <summary>
        /// Runs the action for every series in DataChart.Series with its position. Nothing runs
        /// when DataChart is null.
        /// </summary>
        protected virtual void ForAllSeries([Unowned] Action<Series, int> action)
        {
            if (DataChart == null)
            {
                return;
            }
            for (var i = 0; i < DataChart.Series.Count; i++)
            {
                action(DataChart.Series[i], i);
            }
        }

        protected virtual void ForEachDataSeries([Unowned] Action<Series> action)
        {
            ForEachDataSeries((series, index) => action(series));
        }

        /// <summary>
        /// Skips annotation hover layers, but the index passed is still the position in the full
        /// Series list. Example: for the list [data, hover, data], the action receives indices 0
        /// and 2.
        /// </summary>
        protected virtual void ForEachDataSeries([Unowned] Action<Series, int> action)
        {
            if (DataChart == null)
            {
                return;
            }
            for (var i = 0; i < DataChart.Series.Count; i++)
            {
                var series = DataChart.Series[i];
                if (!series.IsAnnotationHoverLayer)
                {
                    action(series, i);
                }
            }
        }

        protected virtual void ForEachAnnotationLayer([Unowned] Action<Series> action)
        {
            ForEachAnnotationLayer((series, index) => action(series));
        }

        /// <summary>
        /// Selects series where IsAnnotationLayer is true. This flag is separate from the
        /// IsAnnotationHoverLayer flag that ForEachDataSeries filters on.
        /// </summary>
        protected virtual void ForEachAnnotationLayer([Unowned] Action<Series, int> action)
        {
            if (DataChart == null)
            {
                return;
            }
            for (var i = 0; i < DataChart.Series.Count; i++)
            {
                var series = DataChart.Series[i];
                if (series.IsAnnotationLayer)
                {
                    action(series, i);
                }
            }
        }

        /// <summary>
        /// Replays the transition on every series, annotation layers included.
        /// </summary>
        public virtual void ReplayTransitionIn()
        {
            ForAllSeries(series => 
            {
                series.ReplayTransitionIn();
            });
        }

        /// <summary>
        /// The shorter overloads fill in subCharts as true and propertyName as null. In this class,
        /// the three-argument form checks DataChart and then invokes the action once.
        /// </summary>
        protected virtual void OnDataChart([Unowned] Action<XamDataChart> action)
        {
            OnDataChart(action, true);
        }

        protected virtual void OnDataChart([Unowned] Action<XamDataChart> action, bool subCharts)
        {
            OnDataChart(action, subCharts, null);
        }

        protected virtual void OnDataChart([Unowned] Action<XamDataChart> action, bool subCharts, string propertyName)
        {
            if (DataChart == null)
            {
                return;
            }
            action(DataChart);
        }

        /// <summary>
        /// A data series is rejected when its suggested type is unsupported, including Unknown, or
        /// when its Data is null.
        /// </summary>
        protected virtual bool IsValid(DataSeries ds)
        {
            if (!IsSupported(ds.SuggestedSeries))
            {
                return false;
            }

            if ((IEnumerable)ds.Data == null)
            {
                return false;
            }

            return true;
        }

        protected virtual bool IsChartReady()
        {
            if (DataChart == null)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Callers that build the cache assign a positional Index before calling this. Example:
        /// Index 0 with suggested type Line gives "series_1_Line".
        /// </summary>
        protected virtual string GetSeriesName(DataSeries ds)
        {
            var chartTitle = ds.SuggestedSeries.ToString();
            // The first series are given the name 'series_1_<type>', the second 'series_2_<type>', etc.
            return string.Format("series_{0}_{1}", ds.Index + 1, chartTitle);
        }

        /// <summary>
        /// For skeleton-styled mock data, the title is 5 to 9 filler characters. For example,
        /// NextDouble 0.6 gives 0.6 × 4 = 2.4, which rounds to 2, so the title has 7 characters.
        /// Otherwise it uses the data series title, or the resolved type plus one more than the
        /// current series count. For example, Column with two series already present gives
        /// "Column3". The second branch reads DataChart.Series, so it needs a hosted chart.
        /// </summary>
        protected virtual string GetSeriesTitle(DataSeries ds, DataSeriesType resolvedSeries)
        {
            if (IsDisplayingMockData && ShouldUseSkeletonStyleForMockData)
            {
                var title = "";
                var nChars = 5 + Math.Round(_rand.NextDouble() * (9 - 5));
                for (var i = 0; i < nChars; i++)
                {
                    title = title + "█";
                }

                return title;
            }
            else
            {
                if (String.IsNullOrEmpty(ds.Title))
                {
                    return resolvedSeries.ToString() + (DataChart.Series.Count + 1);
                }
                return ds.Title;
            }
        }

        /// <summary>
        /// The base class returns an empty string.
        /// </summary>
        protected internal virtual string GetChartTypeName()
        {
            return String.Empty;
        }

        protected virtual void QueueRefresh()
        {
            // IsRepopulatingSeries is passed by reference. It is the same flag that Flush and
            // EnsureHighlightedData read to see whether a repopulation is pending.
            QueueWork(DoRepopulateSeriesFromDataAdapter, ref IsRepopulatingSeries);
        }

        protected virtual void CheckHighlightedData()
        {
            if (DataChart == null)
            {
                return;
            }

            // The highlighted repopulation flag is cleared on every call, whether or not any data
            // is applied.
            IsRepopulatingHighlightedSeries = false;
            bool shouldRepopulate = false;
            // The cache is built and used only when every highlighted series matches its primary
            // counterpart. It is cleared right after use, so no stale entries carry over to the
            // next call.
            if (HighlightedDataMatches())
            {
                shouldRepopulate = true;
                BuildHighlightedDataCache();
            }

            if (shouldRepopulate)
            {
                EnsureHighlightedData();
                TeardownHighlightedDataCache();
            }
        }

        private void TeardownHighlightedDataCache()
        {
            _highlightedDataSeriesCache.Clear();
        }

        /// <summary>
        /// Series with Index -1 are given their position, so their generated names line up with the
        /// primary series, which EnsureHighlightedData numbers the same way. If two series produce
        /// the same name, the later one replaces the earlier.
        /// </summary>
        private void BuildHighlightedDataCache()
        {
            var index = 0;
            foreach (var ds in HighlightedDataAdapter.DataSeries)
            {
                if (ds.Index == -1)
                {
                    ds.Index = index;
                }

                if (!String.IsNullOrEmpty(GetSeriesName(ds)))
                {
                    //Keep data series reference from data source highlighted data
                    _highlightedDataSeriesCache[GetSeriesName(ds)] = ds;
                }
                index++;
            }
        }

#pragma warning disable 1591
        /// <summary>
        /// Returns the data series' Data directly.
        /// </summary>
        protected IEnumerable GetDataSource(DataSeries ds)
        {
            return ds.Data;
        }

        /// <summary>
        /// Returns the HighlightedData that EnsureHighlightedData may have assigned.
        /// </summary>
        protected IEnumerable GetHighlightedDataSource(DataSeries ds)
        {
            return ds.HighlightedData;
        }

        /// <summary>
        /// Applies highlighted data in one of two ways. While a repopulation is pending, it copies
        /// each cached series' Data into the matching primary data series' HighlightedData, so the
        /// rebuild picks it up. Otherwise it sets HighlightedItemsSource on live chart series whose
        /// Name equals a cache key.
        /// </summary>
        private void EnsureHighlightedData()
        {
            if (IsRepopulatingSeries)
            {
                var index = 0;
                foreach (var ds in DataAdapter.DataSeries)
                {
                    if (ds.Index == -1)
                    {
                        ds.Index = index;
                    }

                    if (!String.IsNullOrEmpty(GetSeriesName(ds)))
                    {
                        if (_highlightedDataSeriesCache.ContainsKey(GetSeriesName(ds)))
                        {
                            DataSeries corresponding_ds = _highlightedDataSeriesCache[GetSeriesName(ds)];
                            ds.HighlightedData = corresponding_ds.Data;
                        }                         
                    }
                    index++;
                }
            }

            // Live series whose names are not in the cache keep their current
            // HighlightedItemsSource.
            if (!IsRepopulatingSeries && DataChart != null)
            {
                for (var i = 0; i < DataChart.Series.Count; i++)
                {
                    var series = DataChart.Series[i];
                    if (_highlightedDataSeriesCache.ContainsKey(series.Name))
                    {
                        series.HighlightedItemsSource = GetDataSource(_highlightedDataSeriesCache[series.Name]);
                    }
                }
            }
        }

        /// <summary>
        /// True only when a highlighted items source is set, both adapters have the same non-zero
        /// number of series, and each highlighted series IsMatch its primary series at the same
        /// position. Example: 3 and 3 series that all match gives true; 3 and 2 series gives false;
        /// 0 and 0 series gives false.
        /// </summary>
        private bool HighlightedDataMatches()
        {

            if (ActualHighlightedItemsSource == null)
            {
                return false;
            }

            if (HighlightedDataAdapter.DataSeries.Count != DataAdapter.DataSeries.Count)
            {
                return false;
            }

            if (HighlightedDataAdapter.DataSeries.Count == 0)
            {
                return false;
            }

            for (int i = 0; i < HighlightedDataAdapter.DataSeries.Count; i++)
            {
                if (!HighlightedDataAdapter.DataSeries[i].IsMatch(DataAdapter.DataSeries[i]))
                {
                    return false;
                }
            }
            return true;
        }

		#endregion Internal ("safe") helpers
	}
}
