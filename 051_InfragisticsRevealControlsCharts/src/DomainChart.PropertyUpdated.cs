/*
 * Reacts to each property change of the DomainChart wrapper and pushes the new value to where it
 * takes effect: the hosted XamDataChart, its series and axes, the data adapters, or the data
 * tooltip annotation layers. OnPropertyUpdated first raises PropertyChanged, then dispatches on
 * the property name, and then hands the change to two override hooks and, when it is loaded, to
 * the toolbar provider. Raw inputs such as ItemsSource, Brushes and Outlines are first resolved
 * into their Actual counterparts, and the Actual cases forward those values on. Data tooltip
 * settings are kept in an ordered name-to-value store, and the whole store is replayed onto every
 * data tooltip layer whenever one setting changes. Two observable collections are watched, so that
 * editing them in place also reapplies markers or repopulates the series.
 */
#region Using directives


using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Charts.Utilities;
using Infragistics.Reveal.Controls.Shims;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Controls.Charts;
using Infragistics.Controls.Primitives;
using Infragistics.JsonApi;
using Infragistics.Reveal.Controls.Catalog;
using Infragistics.Reveal.Controls.Extensibility.ExpressHandler;
using Infragistics.Reveal.Controls.Charts.Metadata.Internal;
using Infragistics.Reveal.Controls.Displayers.Internal;
using Infragistics.Reveal.Controls.Displayers.Toolbar.Charts;

#endregion // Using directives

namespace Infragistics.Reveal.Controls.Charts
{
    internal abstract partial class DomainChart : IDataLegendTarget, INotifyPropertyChanged, IWidgetInternalObject, IToolbarTarget
    {

        #region PropertiesAPIOnly


        #region SortDescriptions
        /// <summary>
        /// Has no setter, so code outside the class can only edit the contents of the collection
        /// held in the backing field, never swap the instance.
        /// </summary>
        [WidgetDependencyProperty(alwaysSendValue: false)]
        [JsonAPITreatAsCollection]
        public ChartSortDescriptionCollection SortDescriptions
        {
            get
            {
                return _sortDescriptions;
            }
        }
        #endregion // SortDescriptions

        #region GroupSortDescriptions
        /// <summary>
        /// Exposes _groupSortDescriptions with the same attributes and the same getter-only shape
        /// as SortDescriptions.
        /// </summary>
        [WidgetDependencyProperty(alwaysSendValue: false)]
        [JsonAPITreatAsCollection]
        public ChartSortDescriptionCollection GroupSortDescriptions
        {
            get
            {
                return _groupSortDescriptions;
            }
        }
        #endregion // GroupSortDescriptions

        #region GroupDescriptions
        /// <summary>
        /// Typed as ChartSortDescriptionCollection like the two sort properties, and like them
        /// readable but not assignable from outside the class.
        /// </summary>
        [WidgetDependencyProperty(alwaysSendValue: false)]
        [JsonAPITreatAsCollection]
        public ChartSortDescriptionCollection GroupDescriptions
        {
            get
            {
                return _groupDescriptions;
            }
        }
        #endregion // GroupDescriptions
        #endregion // PropertiesAPIOnly

        /// <summary>
        /// Central dispatcher for property changes. Only the DataChart, MarkerTypes, ValueLines and
        /// data tooltip cases read oldValue or newValue directly. Every other case rereads the
        /// current property from this object, so the method must run after the new value has been
        /// stored.
        /// </summary>
        protected virtual void OnPropertyUpdated(string propertyName, object oldValue, object newValue)
        {
            // Listeners are notified before any of the propagation below, so a handler that
            // inspects the chart or its series at this point still sees the previous value there.
            if (this.PropertyChanged != null)
                this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));

            switch (propertyName)
            {
                // The old chart is released before the new one is set up. The as casts turn null,
                // or a value that is not a XamDataChart, into null for these calls.
                case DataChartPropertyName:
                    ReleaseChart(oldValue as XamDataChart);
                    InitializeChart(newValue as XamDataChart);
                    break;
                // Both flags change what the three resolvers produce, so items, brushes and
                // outlines are recomputed together, in that order.
                case ShouldUseSkeletonStyleForMockDataPropertyName:
                case ShouldDisplayMockDataPropertyName:
                    // trigger computation of ActualBrushes and ActualItemsSource collections
                    this.ActualItemsSource = this.ResolveItemsSource();
                    this.ActualBrushes = this.ResolveBrushCollection(this.Brushes);
                    this.ActualOutlines = this.ResolveBrushCollection(this.Outlines);
                    break;
                case ActualBrushesPropertyName:
                    // Unlike most chart forwards here, this one passes true together with the
                    // property name. The outlines case below uses the same form.
                    OnDataChart((chart) => chart.Brushes = this.ActualBrushes, true, propertyName);
                    break;
                case ActualOutlinesPropertyName:
                    OnDataChart((chart) => chart.Outlines = this.ActualOutlines, true, propertyName);
                    break;
                case ActualItemsSourcePropertyName:
                    if (this.ShouldDisplayMockData)
                    {
                        // we need to reset the brushes since the necessary number have already been exhausted
                        this.ActualBrushes = this.ResolveBrushCollection(this.Brushes);
                        this.ActualOutlines = this.ResolveBrushCollection(this.Outlines);
                    }
                    // The adapter always receives the resolved collection, never ItemsSource
                    // itself. Toolbar actions are invalidated only after the adapter already holds
                    // the new items.
                    this.DataAdapter.ItemsSource = this.ActualItemsSource;
                    this.InvalidateToolbarActions();
                    break;
                case ActualHighlightedItemsSourcePropertyName:
                    // Highlighted data goes to its own adapter, which is kept separate from
                    // DataAdapter.
                    this.HighlightedDataAdapter.ItemsSource = this.ActualHighlightedItemsSource;
                    break;
                // Raw ItemsSource is not handed to the adapter here. It is resolved and stored in
                // ActualItemsSource, and the ActualItemsSource case above does the forwarding; the
                // highlighted source follows the same two-step pattern.
                case ItemsSourcePropertyName:
                    this.ActualItemsSource = this.ResolveItemsSource();
                    break;
                case HighlightedItemsSourcePropertyName:
                    this.ActualHighlightedItemsSource = this.ResolveHighlightedItemsSource();
                    break;
                // Included and excluded property filters go straight to the adapter, without any
                // resolution step.
                case IncludedPropertiesPropertyName:
                    this.DataAdapter.IncludedProperties = this.IncludedProperties;
                    break;
                case ExcludedPropertiesPropertyName:
                    this.DataAdapter.ExcludedProperties = this.ExcludedProperties;
                    break;
                // Brushes and Outlines pass through ResolveBrushCollection, so the chart is only
                // ever given ActualBrushes and ActualOutlines.
                case BrushesPropertyName:
                    this.ActualBrushes = this.ResolveBrushCollection(this.Brushes);
                    break;
                case OutlinesPropertyName:
                    this.ActualOutlines = this.ResolveBrushCollection(this.Outlines);
                    break;
                case LegendPropertyName:
                    // Legend and the plain chart settings that follow copy this object's current
                    // value rather than newValue.
                    OnDataChart((chart) => chart.Legend = this.Legend);
                    break;
                case HighlightingModePropertyName:
                    OnDataChart((chart) => chart.HighlightingMode = this.HighlightingMode);
                    break;
                case HighlightingBehaviorPropertyName:
                    OnDataChart((chart) => chart.HighlightingBehavior = this.HighlightingBehavior);
                    break;
                case LegendHighlightingModePropertyName:
                    OnDataChart((chart) => chart.LegendHighlightingMode = this.LegendHighlightingMode);
                    break;
                case LegendItemBadgeShapePropertyName:
                    OnDataChart((chart) => chart.LegendItemBadgeShape = this.LegendItemBadgeShape);
                    break;
                case LegendItemBadgeModePropertyName:
                    OnDataChart((chart) => chart.LegendItemBadgeMode = this.LegendItemBadgeMode);
                    break;
                case PlotAreaMarginPropertyName:
                    OnDataChart((chart) => chart.PlotAreaMargin = this.PlotAreaMargin);
                    break;
                case ComputedPlotAreaMarginModePropertyName:
                    // Unlike its neighbours, this case does not copy a property as it is; it asks
                    // ResolveComputedPlotAreaMarginMode for the value to set.
                    OnDataChart((chart) => chart.ComputedPlotAreaMarginMode = this.ResolveComputedPlotAreaMarginMode());
                    break;
                case IsHorizontalZoomEnabledPropertyName:
                    OnDataChart((chart) => chart.IsHorizontalZoomEnabled = this.IsHorizontalZoomEnabled);
                    break;
                case IsVerticalZoomEnabledPropertyName:
                    OnDataChart((chart) => chart.IsVerticalZoomEnabled = this.IsVerticalZoomEnabled);
                    break;
                case WindowRectPropertyName:
                    // The window rect and window size limits pass false to OnDataChart. Title,
                    // Subtitle and the selection and focus settings further down do the same,
                    // unlike the one-argument calls around them.
                    this.OnDataChart((chart) => chart.WindowRect = this.WindowRect, false);
                    break;
                case WindowRectMinWidthPropertyName:
                    this.OnDataChart((chart) => chart.WindowRectMinWidth = this.WindowRectMinWidth, false);
                    break;
                case WindowRectMinHeightPropertyName:
                    this.OnDataChart((chart) => chart.WindowRectMinHeight = this.WindowRectMinHeight, false);
                    break;
                case WindowSizeMinWidthPropertyName:
                    this.OnDataChart((chart) => chart.WindowSizeMinWidth = this.WindowSizeMinWidth, false);
                    break;
                case WindowSizeMinHeightPropertyName:
                    this.OnDataChart((chart) => chart.WindowSizeMinHeight = this.WindowSizeMinHeight, false);
                    break;
                case TitlePropertyName:
                    this.OnDataChart((chart) => chart.Title = this.Title, false);
                    break;
                case SubtitlePropertyName:
                    this.OnDataChart((chart) => chart.Subtitle = this.Subtitle, false);
                    break;
                case TitleAlignmentPropertyName:
                    OnDataChart((chart) => chart.TitleHorizontalAlignment = this.TitleAlignment);
                    break;
                case SubtitleAlignmentPropertyName:
                    OnDataChart((chart) => chart.SubtitleHorizontalAlignment = this.SubtitleAlignment);
                    break;
                case UnknownValuePlottingPropertyName:
                    // Only series that implement IUnknownValuePlotting receive the setting; every
                    // other series is skipped without error.
                    ForAllSeries((series) =>
                    {
                        if (series is IUnknownValuePlotting)
                            ((IUnknownValuePlotting)series).UnknownValuePlotting = this.UnknownValuePlotting;
                    });
                    break;
                case IsSeriesHighlightingEnabledPropertyName:
                    // Highlight enabling and legend visibility go through ForAllSeries, while
                    // HighlightedValuesDisplayMode and the thickness and marker settings below go
                    // through ForEachDataSeries.
                    ForAllSeries((series) => series.IsHighlightingEnabled = this.IsSeriesHighlightingEnabled);
                    break;
                case HighlightedLegendItemVisibilityPropertyName:
                    ForAllSeries((series) => series.HighlightedLegendItemVisibility = this.HighlightedLegendItemVisibility);
                    break;
                case HighlightedValuesDisplayModePropertyName:
                    ForEachDataSeries((series) => series.HighlightedValuesDisplayMode = this.HighlightedValuesDisplayMode);
                    break;
                case ThicknessPropertyName:
                    // NaN is treated as no value, so the series keep their own thickness. For
                    // example, a Thickness of 2.0 sets 2.0 on each data series, while NaN leaves
                    // every series untouched.
                    if (!double.IsNaN(this.Thickness))
                        ForEachDataSeries((series) => series.Thickness = this.Thickness);
                    break;
                case OutlineModePropertyName:
                    ForEachDataSeries((series) => series.OutlineMode = this.OutlineMode);
                    break;
                case MarkerFillOpacityPropertyName:
                    ForEachDataSeries((series) => series.MarkerFillOpacity = this.MarkerFillOpacity);
                    break;
                case MarkerThicknessPropertyName:
                    if (!double.IsNaN(this.MarkerThickness))
                        ForEachDataSeries((series) => series.UpdateMarkerThickness(this.MarkerThickness));
                    break;
                case MarkerOutlineModePropertyName:
                    ForEachDataSeries((series) => series.UpdateMarkerOutlineMode(this.MarkerOutlineMode));
                    break;
                case MarkerFillModePropertyName:
                    ForEachDataSeries((series) => series.UpdateMarkerFillMode(this.MarkerFillMode));
                    break;
                case ResolutionPropertyName:
                    // Resolution and AreaFillOpacity use the same NaN guard, but they reach every
                    // series through ForAllSeries.
                    if (!double.IsNaN(this.Resolution))
                        ForAllSeries((series) => series.Resolution = this.Resolution);
                    break;
                case AreaFillOpacityPropertyName:
                    if (!double.IsNaN(this.AreaFillOpacity))
                        ForAllSeries((series) => series.AreaFillOpacity = this.AreaFillOpacity);
                    break;
                case ShouldAvoidAxisAnnotationCollisionsPropertyName:
                    ForAllAxes((axis) =>
                    {
                        // One flag drives two axis properties. Turning collision avoidance on also
                        // keeps annotations in view, and turning it off clears both.
                        axis.ShouldAvoidAnnotationCollisions = this.ShouldAvoidAxisAnnotationCollisions;
                        axis.ShouldKeepAnnotationsInView = this.ShouldAvoidAxisAnnotationCollisions;
                    }, true);
                    break;
                case ShouldPanOnMaximumZoomPropertyName:
                    OnDataChart((chart) => chart.ShouldPanOnMaximumZoom = this.ShouldPanOnMaximumZoom);
                    break;
                case TrendLineBrushesPropertyName:
                case TrendLineTypePropertyName:
                case TrendLineThicknessPropertyName:
                case TrendLinePeriodPropertyName:
                    // Any of the four trend line settings reruns ApplyTrendLines for every series
                    // with its index, instead of setting one property.
                    ForAllSeries((series, i) => ApplyTrendLines(series, i));
                    break;
                case MarkerMaxCountPropertyName:
                    // Reapplies markers to every data series with its index, the same work that
                    // the MarkerTypes and MarkerAutomaticBehavior cases end with.
                    ForEachDataSeries((series, i) => ApplyMarkers(series, i));
                    break;
                case MarkerTypesPropertyName:
                    // The handler moves from the old collection to the new one. In-place edits of
                    // the current collection then reapply markers, while a replaced collection
                    // stops triggering them. Values that are null or not an
                    // ObservableCollection<MarkerType> are skipped on either side.
                    ObservableCollection<MarkerType> oldInvalidationProvider = oldValue as ObservableCollection<MarkerType>;
                    if (oldInvalidationProvider != null)
                    {
                        oldInvalidationProvider.CollectionChanged -= OnMarkerTypesCollectionChanged;
                    }
                    ObservableCollection<MarkerType> newInvalidationProvider = newValue as ObservableCollection<MarkerType>;
                    if (newInvalidationProvider != null)
                    {
                        newInvalidationProvider.CollectionChanged += OnMarkerTypesCollectionChanged;
                    }
                    ForEachDataSeries((series, i) => ApplyMarkers(series, i));
                    break;
                case MarkerAutomaticBehaviorPropertyName:
                    // The chart receives the behavior first, and only then are markers reapplied
                    // to each data series.
                    OnDataChart((chart) => chart.MarkerAutomaticBehavior = this.MarkerAutomaticBehavior);
                    ForEachDataSeries((series, i) => ApplyMarkers(series, i));
                    break;
                case MarkerBrushesPropertyName:
                    // Marker brushes and outlines are passed to the chart as they are, without the
                    // ResolveBrushCollection step that series Brushes and Outlines go through.
                    OnDataChart((chart) => chart.MarkerBrushes = this.MarkerBrushes);
                    break;
                case MarkerOutlinesPropertyName:
                    OnDataChart((chart) => chart.MarkerOutlines = this.MarkerOutlines);
                    break;
                case AlignsGridLinesToPixelsPropertyName:
                    OnDataChart((chart) => chart.AlignsGridLinesToPixels = this.AlignsGridLinesToPixels);
                    break;
                case AnimateSeriesWhenAxisRangeChangesPropertyName:
                    OnDataChart((chart) => chart.AnimateSeriesWhenAxisRangeChanges = this.AnimateSeriesWhenAxisRangeChanges);
                    break;
                case ToolTipTypePropertyName:
                case CrosshairsDisplayModePropertyName:
                case CrosshairsSnapToDataPropertyName:
                case CrosshairsLineVerticalStrokePropertyName:
                case CrosshairsLineHorizontalStrokePropertyName:
                case CrosshairsLineThicknessPropertyName:
                case CrosshairsAnnotationXAxisBackgroundPropertyName:
                case CrosshairsAnnotationXAxisTextColorPropertyName:
                case CrosshairsAnnotationYAxisBackgroundPropertyName:
                case CrosshairsAnnotationYAxisTextColorPropertyName:
                case CrosshairsAnnotationEnabledPropertyName:
                case CrosshairsAnnotationXAxisPrecisionPropertyName:
                case CrosshairsAnnotationYAxisPrecisionPropertyName:
                case FinalValueAnnotationsVisiblePropertyName:
                case FinalValueAnnotationsPrecisionPropertyName:
                case FinalValueAnnotationsTextColorPropertyName:
                case FinalValueAnnotationsBackgroundPropertyName:
                case CalloutsVisiblePropertyName:
                case AutoCalloutsVisiblePropertyName:
                case CalloutsAllowedPositionsPropertyName:
                case CalloutsItemsSourcePropertyName:
                case CalloutsXMemberPathPropertyName:
                case CalloutsYMemberPathPropertyName:
                case CalloutsLabelMemberPathPropertyName:
                case CalloutsContentMemberPathPropertyName:
                case CalloutsUseItemColorForFillPropertyName:
                case CalloutsBackgroundPropertyName:
                case CalloutsStrokeThicknessPropertyName:
                case CalloutsUseItemColorForOutlinePropertyName:
                case CalloutsUseAutoContrastingLabelColorsPropertyName:
                case CalloutCollisionModePropertyName:
                    // Tooltip type, crosshair, final value and callout settings are not forwarded
                    // one by one; each of them queues a full repopulation of the series from the
                    // data adapter. IsRepopulatingSeries is passed by ref, so QueueWork can both
                    // read and update the field.
                    QueueWork(DoRepopulateSeriesFromDataAdapter, ref this.IsRepopulatingSeries);
                    break;
                case DataToolTipGroupingModePropertyName:
                case DataToolTipPositionOffsetXPropertyName:
                case DataToolTipPositionOffsetYPropertyName:
                case DataToolTipDefaultPositionOffsetXPropertyName:
                case DataToolTipDefaultPositionOffsetYPropertyName:
                case DataToolTipGroupedPositionModeXPropertyName:
                case DataToolTipGroupedPositionModeYPropertyName:
                case DataToolTipShouldUpdateWhenSeriesDataChangesPropertyName:
                case DataToolTipIncludedSeriesPropertyName:
                case DataToolTipExcludedSeriesPropertyName:
                case DataToolTipIncludedColumnsPropertyName:
                case DataToolTipExcludedColumnsPropertyName:
                case DataToolTipValueFormatAbbreviationPropertyName:
                case DataToolTipValueFormatMaxFractionsPropertyName:
                case DataToolTipValueFormatMinFractionsPropertyName:
                case DataToolTipValueFormatModePropertyName:
                case DataToolTipValueFormatCulturePropertyName:
                case DataToolTipValueFormatUseGroupingPropertyName:
                case DataToolTipValueFormatStringPropertyName:
                case DataToolTipValueFormatSpecifiersPropertyName:
                case DataToolTipValueRowMarginPropertyName:
                case DataToolTipValueRowVisiblePropertyName:
                case DataToolTipValueTextWhenMissingDataPropertyName:
                case DataToolTipValueTextUseSeriesColorsPropertyName:
                case DataToolTipValueTextMarginPropertyName:
                case DataToolTipValueTextColorPropertyName:
                case DataToolTipValueTextStylePropertyName:
                case DataToolTipHeaderFormatStringPropertyName:
                case DataToolTipHeaderFormatSpecifiersPropertyName:
                case DataToolTipHeaderFormatCulturePropertyName:
                case DataToolTipHeaderFormatDatePropertyName:
                case DataToolTipHeaderFormatTimePropertyName:
                case DataToolTipHeaderTextPropertyName:
                case DataToolTipHeaderTextColorPropertyName:
                case DataToolTipHeaderTextMarginPropertyName:
                case DataToolTipHeaderRowMarginPropertyName:
                case DataToolTipHeaderRowVisiblePropertyName:
                case DataToolTipHeaderTextStylePropertyName:
                case DataToolTipGroupTextColorPropertyName:
                case DataToolTipGroupTextMarginPropertyName:
                case DataToolTipGroupRowMarginPropertyName:
                case DataToolTipGroupRowVisiblePropertyName:
                case DataToolTipGroupTextStylePropertyName:
                case DataToolTipSummaryTitleTextColorPropertyName:
                case DataToolTipSummaryTitleTextStylePropertyName:
                case DataToolTipSummaryTypePropertyName:
                case DataToolTipSummaryTitleTextPropertyName:
                case DataToolTipSummaryTitleTextMarginPropertyName:
                case DataToolTipSummaryRowMarginPropertyName:
                case DataToolTipSummaryValueTextColorPropertyName:
                case DataToolTipSummaryValueTextStylePropertyName:
                case DataToolTipSummaryLabelTextPropertyName:
                case DataToolTipSummaryLabelTextColorPropertyName:
                case DataToolTipSummaryLabelTextStylePropertyName:
                case DataToolTipSummaryUnitsTextPropertyName:
                case DataToolTipSummaryUnitsTextColorPropertyName:
                case DataToolTipSummaryUnitsTextStylePropertyName:
                case DataToolTipBadgeMarginPropertyName:
                case DataToolTipBadgeShapePropertyName:
                case DataToolTipUnitsDisplayModePropertyName:
                case DataToolTipUnitsTextPropertyName:
                case DataToolTipUnitsTextColorPropertyName:
                case DataToolTipUnitsTextMarginPropertyName:
                case DataToolTipUnitsTextStylePropertyName:
                case DataToolTipTitleTextMarginPropertyName:
                case DataToolTipTitleTextColorPropertyName:
                case DataToolTipTitleTextStylePropertyName:
                case DataToolTipLabelDisplayModePropertyName:
                case DataToolTipLabelTextColorPropertyName:
                case DataToolTipLabelTextMarginPropertyName:
                case DataToolTipLabelTextStylePropertyName:
                    // All data tooltip settings share one path that stores each value by name and
                    // replays the store onto the tooltip layers.
                    this.OnDataToolTipPropertyChanged(propertyName, oldValue, newValue);
                    break;
                case SelectionModePropertyName:
                    this.OnDataChart((chart) => chart.SelectionMode = this.SelectionMode, false);
                    break;
                case FocusModePropertyName:
                    this.OnDataChart((chart) => chart.FocusMode = this.FocusMode, false);
                    break;
                case SelectionBehaviorPropertyName:
                    this.OnDataChart((chart) => chart.SelectionBehavior = this.SelectionBehavior, false);
                    break;
                case SelectionBrushPropertyName:
                    this.OnDataChart((chart) => chart.SelectionBrush = this.SelectionBrush, false);
                    break;
                case FocusBrushPropertyName:
                    this.OnDataChart((chart) => chart.FocusBrush = this.FocusBrush, false);
                    break;
                case HorizontalViewScrollbarModePropertyName:
                    // Scrollbar settings are copied one for one to the chart, with horizontal and
                    // vertical each on their own property.
                    OnDataChart((chart) => chart.HorizontalViewScrollbarMode = this.HorizontalViewScrollbarMode);
                    break;
                case VerticalViewScrollbarModePropertyName:
                    OnDataChart((chart) => chart.VerticalViewScrollbarMode = this.VerticalViewScrollbarMode);
                    break;
                case HorizontalViewScrollbarCornerRadiusPropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarCornerRadius = this.HorizontalViewScrollbarCornerRadius);
                    break;
                case HorizontalViewScrollbarFillPropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarFill = this.HorizontalViewScrollbarFill);
                    break;
                case HorizontalViewScrollbarMaxOpacityPropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarMaxOpacity = this.HorizontalViewScrollbarMaxOpacity);
                    break;
                case HorizontalViewScrollbarOutlinePropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarOutline = this.HorizontalViewScrollbarOutline);
                    break;
                case HorizontalViewScrollbarStrokeThicknessPropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarStrokeThickness = this.HorizontalViewScrollbarStrokeThickness);
                    break;
                case VerticalViewScrollbarCornerRadiusPropertyName:
                    OnDataChart((chart) => chart.VerticalViewScrollbarCornerRadius = this.VerticalViewScrollbarCornerRadius);
                    break;
                case VerticalViewScrollbarFillPropertyName:
                    OnDataChart((chart) => chart.VerticalViewScrollbarFill = this.VerticalViewScrollbarFill);
                    break;
                case VerticalViewScrollbarMaxOpacityPropertyName:
                    OnDataChart((chart) => chart.VerticalViewScrollbarMaxOpacity = this.VerticalViewScrollbarMaxOpacity);
                    break;
                case VerticalViewScrollbarOutlinePropertyName:
                    OnDataChart((chart) => chart.VerticalViewScrollbarOutline = this.VerticalViewScrollbarOutline);
                    break;
                case VerticalViewScrollbarStrokeThicknessPropertyName:
                    OnDataChart((chart) => chart.VerticalViewScrollbarStrokeThickness = this.VerticalViewScrollbarStrokeThickness);
                    break;
                case HorizontalViewScrollbarHeightPropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarHeight = this.HorizontalViewScrollbarHeight);
                    break;
                case HorizontalViewScrollbarInsetPropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarInset = this.HorizontalViewScrollbarInset);
                    break;
                case HorizontalViewScrollbarShouldAddAutoTrackInsetsPropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarShouldAddAutoTrackInsets = this.HorizontalViewScrollbarShouldAddAutoTrackInsets);
                    break;
                case HorizontalViewScrollbarTrackStartInsetPropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarTrackStartInset = this.HorizontalViewScrollbarTrackStartInset);
                    break;
                case HorizontalViewScrollbarTrackEndInsetPropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarTrackEndInset = this.HorizontalViewScrollbarTrackEndInset);
                    break;
                case VerticalViewScrollbarPositionPropertyName:
                    OnDataChart((chart) => chart.VerticalViewScrollbarPosition = VerticalViewScrollbarPosition);
                    break;
                case HorizontalViewScrollbarPositionPropertyName:
                    OnDataChart((chart) => chart.HorizontalViewScrollbarPosition = HorizontalViewScrollbarPosition);
                    break;
                case ValueLinesPropertyName:
                    // Same rewiring as for MarkerTypes, except that edits to the value mode
                    // collection repopulate the series instead of reapplying markers.
                    ObservableCollection<ValueLayerValueMode> oldValueModeCollection = oldValue as ObservableCollection<ValueLayerValueMode>;
                    if (oldValueModeCollection != null)
                        oldValueModeCollection.CollectionChanged -= OnValueModesCollectionChanged;

                    ObservableCollection<ValueLayerValueMode> newValueModeCollection = newValue as ObservableCollection<ValueLayerValueMode>;
                    if (newValueModeCollection != null)
                        newValueModeCollection.CollectionChanged += OnValueModesCollectionChanged;

                    QueueWork(DoRepopulateSeriesFromDataAdapter, ref this.IsRepopulatingSeries);
                    break;
            }

            // The hooks run after the shared handling, so subclass and platform code see the chart
            // and series already updated. They run for every property name, including names that
            // no case matches.
            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
            this.PropertyUpdatedOverridePlatform(propertyName, oldValue, newValue);

            // The toolbar provider is told only while IsToolbarProviderLoaded is true, so changes
            // made before that are not reported to it.
            if (this.IsToolbarProviderLoaded)
                this.DomainChartToolbarProvider.OnTargetPropertyChanged(this, propertyName, oldValue, newValue);
        }

        /// <summary>
        /// A style property arrives as one FontInfo and is split into four font settings; any other
        /// value is stored unchanged. For example, DataToolTipHeaderTextStyle yields
        /// DataToolTipHeaderTextFontSize, DataToolTipHeaderTextFontStyle,
        /// DataToolTipHeaderTextFontFamily and DataToolTipHeaderTextFontWeight.
        /// </summary>
        private void OnDataToolTipPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            if (propertyName.EndsWith("TextStyle"))
            {
                FontInfo fnt = newValue as FontInfo;
                // A null or non-FontInfo value applies nothing, so the font overlays stored for an
                // earlier style stay in place.
                if (fnt != null)
                {
                    double fontSize = FontUtil.GetFontSize(fnt);
                    // Verdana, normal weight and normal style are handed to FontUtil as the
                    // default arguments.
                    FontFamily fontFamily = FontUtil.GetFontFamily(fnt, "Verdana");
                    FontWeight fontWeight = FontUtil.GetFontWeight(fnt, FontWeights.Normal);
                    FontStyle fontStyle = FontUtil.GetFontStyle(fnt, FontStyles.Normal);

                    // Replacing the suffix turns the style name into a Text prefix for the four
                    // font keys, for example DataToolTipValueTextStyle becomes
                    // DataToolTipValueText.
                    string newName = propertyName.Replace("TextStyle", "Text");
                    this.ApplyDataTooltipProperty(newName + "FontSize", fontSize);
                    this.ApplyDataTooltipProperty(newName + "FontStyle", fontStyle);
                    this.ApplyDataTooltipProperty(newName + "FontFamily", fontFamily);
                    this.ApplyDataTooltipProperty(newName + "FontWeight", fontWeight);
                }
            }
            else
            {
                this.ApplyDataTooltipProperty(propertyName, newValue);
            }
        }

        /// <summary>
        /// Keeps a dictionary for lookup and a list for order. A name is appended to the list only
        /// the first time it is seen, so a later update changes its value but keeps its original
        /// position and never duplicates it.
        /// </summary>
        private void ApplyDataTooltipProperty(string propertyName, object propValue)
        {
            if (!this._dataToolTipOverlays.ContainsKey(propertyName))
            {
                this._dataToolTipOverlaysList.Add(propertyName);
                this._dataToolTipOverlays.Add(propertyName, propValue);
            }
            else
                this._dataToolTipOverlays[propertyName] = propValue;

            // Every stored overlay is replayed, not just this one, onto each annotation layer that
            // the proxy reports as a data tooltip layer.
            this.ForEachAnnotationLayer((l) =>
            {
                if (this.AnnotationLayerProxy.IsDataToolTipLayer(l))
                    this.ApplyDataTooltipOverlays(l);
            });
        }

        private void ApplyDataTooltipOverlays(Series l)
        {
            // Walks the list rather than the dictionary, so overlays reach the layer in the order
            // their names were first stored.
            for (int i = 0; i < this._dataToolTipOverlaysList.Count; i++)
            {
                string propertyName = this._dataToolTipOverlaysList[i];
                object propValue = this._dataToolTipOverlays[propertyName];
                // Strips the DataToolTip prefix before the proxy call. For example,
                // DataToolTipGroupingMode becomes GroupingMode and DataToolTipHeaderTextFontSize
                // becomes HeaderTextFontSize; names without the prefix pass through unchanged.
                if (propertyName.StartsWith("DataToolTip"))
                    propertyName = propertyName.Substring("DataToolTip".Length);

                this.AnnotationLayerProxy.UpdateDataToolTipPropertyByName(l, propertyName, propValue);
            }

        }

        /// <summary>
        /// Any change to the watched MarkerTypes collection, whatever its action, reapplies markers
        /// to all data series; the event arguments are not inspected.
        /// </summary>
        [Unowned]
        private void OnMarkerTypesCollectionChanged(
          object sender,
          NotifyCollectionChangedEventArgs e)
        {
            this.ForEachDataSeries((series, i) => ApplyMarkers(series, i));
        }

        /// <summary>
        /// Any edit of the watched value mode collection queues the same series repopulation as the
        /// ValueLines case, sharing the IsRepopulatingSeries field.
        /// </summary>
        [Unowned]
        private void OnValueModesCollectionChanged(
          object sender,
          NotifyCollectionChangedEventArgs e)
        {
            this.QueueWork(DoRepopulateSeriesFromDataAdapter, ref this.IsRepopulatingSeries);
        }
    }
}
