/*
 * Rebuilds the inner data chart from the data adapter's series and adds the annotation layers the
 * chart's settings ask for: callouts, crosshairs, final values, tooltips and value lines. A change
 * to the adapter's series or highlighted series queues one deferred rebuild; the rebuild resets
 * the chart, adds axes and series for each valid data series, then appends the annotation layers,
 * which must come after the series because per-series callouts read the chart's series. Palette
 * helpers map a series index to brushes and colors. Legend, zoom and toolbar calls pass through to
 * the inner chart when it exists, and toolbar command-state changes fan out to registered
 * listeners.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Charts.DataAdapters;
using Infragistics.Reveal.Controls.Charts.VisualData;
using Infragistics.Reveal.Controls.Toolbar;

namespace Infragistics.Reveal.Controls.Charts {
    /// <summary>
    /// Contains common logic constructing an entire Domain Chart out of a collection of DataAdapters.
    /// </summary>
	abstract partial class DomainChart : IWidgetInternalObject, INotifyPropertyChanged, IDataLegendTarget, IToolbarTarget {
        #region Protected methods

        // this method is responsible for building up the DataChart from the DataAdapters
        protected virtual void RepopulateSeriesFromDataAdapter() {
            // Without an inner chart there is nothing to build, and the queued-work flag is left
            // as it is.
            if (DataChart == null)
                return;

            // Clearing the flag first lets a collection change that arrives during or after this
            // rebuild queue a new one, because OnDataSeriesChanged only queues while the flag is
            // false.
            IsRepopulatingSeries = false;
            // The old series, axes and handlers are removed before the early return below, so a
            // null items source leaves an empty chart rather than stale series.
            ResetChart();

            if (ActualItemsSource == null)
                return;

            // This first pass covers every data series, valid or not, so SuggestedMarkerTypes
            // lines up by position with DataAdapter.DataSeries.
            List<MarkerType> suggestedMarkerTypes = new List<MarkerType>();

            foreach (DataSeries ds in DataAdapter.DataSeries) {
                suggestedMarkerTypes.Add(GetMarkerType(ds.SuggestedMarker));
            }

            SuggestedMarkerTypes = suggestedMarkerTypes;

            // This counter advances only for valid series. For example, if the first data series
            // is invalid and the second is valid with Index -1, the second gets Index 0.
            int index = 0;
            foreach (DataSeries ds in DataAdapter.DataSeries) {
                if (IsValid(ds)) {
                    // A non-negative Index already on the series is kept, so only unset indices
                    // take the running position.
                    if (ds.Index < 0) {
                        ds.Index = index;
                    }

                    RepopulateAxisBasedOn(ds);
                    RepopulateSeriesBasedOn(ds);

                    index++;
                }
            }

            // Annotation layers come after the series because per-series callout layers walk
            // DataChart.Series to find their targets.
            UpdateAnnotationLayers();

            // This runs last, so the annotation layers just added are already in the chart.
            ForAllSeries(InitializeSeries);
        }

        protected Series GetSeriesFromExternalChart(DataSeriesType seriesType_)
        {
            return null;
		}

		Series CreateCalloutLayer() {
			return new CalloutLayer();
		}
		Series CreateCrosshairLayer() {
			return new CrosshairLayer();
		}
		Series CreateFinalValueLayer() {
			return new FinalValueLayer();
		}
		Series CreateItemToolTipLayer() {
			return new ItemToolTipLayer();
		}
		Series CreateCategoryToolTipLayer() {
			return new CategoryToolTipLayer();
		}
		Series CreateDataToolTipLayer() {
			return new DataToolTipLayer();
		}
		Series CreateValueLayer() {
			return new ValueLayer();
		}

		/// <summary>
		/// The proxy is created on first use and then reused for every annotation-layer call on
		/// this chart.
		/// </summary>
		protected IAnnotationLayerProxy AnnotationLayerProxy {
			get {
				if (_annotationLayerProxy == null) {
					_annotationLayerProxy = new AnnotationLayerProxy();
                }
				return _annotationLayerProxy;
			}
		}

        private bool HasAnnotationLayerProxy {
            get { return true; }
        }

        /// <summary>
        /// A series counts as an annotation layer only when the proxy's type check matches it.
        /// </summary>
        protected bool IsAnnotationLayer(Series series) {
            if (!HasAnnotationLayerProxy) 
                return false;

			return AnnotationLayerProxy.MatchesType(series);
		}

		private void UpdateAnnotationLayers() {
			// The empty prefix leaves names as the type name plus an optional index. The list is
			// fully built before anything is added, so DataChart.Series is not changed while
			// GetAnnotationLayers enumerates it.
			List<Series> currentAnnotationLayers = GetAnnotationLayers("", true);
			if (currentAnnotationLayers != null) {
				for (int i = 0; i < currentAnnotationLayers.Count; i++) {
					DataChart.Series.Add(currentAnnotationLayers[i]);
				}
			}
		}

		/// <summary>
		/// Wrapper for the CrosshairsDisplayMode
		/// </summary>
		/// <returns>true if the horizontal line should be visible.</returns>
        protected virtual bool IsCrosshairHorizontalLineVisible() {
            // Auto shows the horizontal line, just as Both does.
            return (CrosshairsDisplayMode == CrosshairsDisplayMode.Auto || CrosshairsDisplayMode == CrosshairsDisplayMode.Both || CrosshairsDisplayMode == CrosshairsDisplayMode.Horizontal);
        }

		/// <summary>
		/// Wrapper for the CrosshairsDisplayMode
		/// </summary>
		/// <returns>true if the vertical line should be visible.</returns>
        protected virtual bool IsCrosshairVerticalLineVisible() {
            // Auto shows the vertical line too, so Auto and Both give the same crosshair.
            return (CrosshairsDisplayMode == CrosshairsDisplayMode.Auto || CrosshairsDisplayMode == CrosshairsDisplayMode.Both || CrosshairsDisplayMode == CrosshairsDisplayMode.Vertical);
        }

		/// <summary>
		/// Wrapper for the AutoCalloutsVisible
		/// </summary>
		/// <returns>Returns True if the chart should not show any custom callouts and should auto-generate them if possible instead.</returns>
        protected virtual bool IsAutoCalloutMode {
            get {
                return AutoCalloutsVisible;
            }
        }

        /// <summary>
        /// Returns a fresh list of unattached layers. Layers that depend on series or tooltips are
        /// built only when includeSecondaryLayers is true, while crosshair, final-value and
        /// value-line layers are always considered.
        /// </summary>
        protected virtual List<Series> GetAnnotationLayers(string namePrefix, bool includeSecondaryLayers) {
            // don't create annotation layers if proxy is not available
            if (!HasAnnotationLayerProxy) 
                return null;
			List<Series> layers = new List<Series>();
            // calculate individual series and then auto callout layers if specified
            if (includeSecondaryLayers)
            {
                // The index is 1-based for layer names, and index - 1 picks the matching
                // DataAdapter.DataSeries entry.
                int index = 1;
                if (_CalloutsVisible) {
                    // With no shared callout source, each chart series gets its own callout layer
                    // fed from that series' items, but only if at least one callout member path is
                    // set.
                    if (_CalloutsItemsSource == null) {
                        // we have to create individual callout layers for each underlying series and hook them up
                        if (_CalloutsXMemberPath != null || _CalloutsYMemberPath != null || _CalloutsLabelMemberPath != null || _CalloutsContentMemberPath != null) {
                            // This pairs chart series with data series by position, which assumes
                            // the chart's series are in DataAdapter.DataSeries order. With two
                            // series the names are "CalloutLayer1" and "CalloutLayer2", and index
                            // ends at 3.
                            foreach (Series series in DataChart.Series) {
                                Series layer = CreateCalloutLayer();
                                AnnotationLayerProxy.SetTargetSeries(layer, series);
                                AnnotationLayerProxy.SetCollisionChannel(layer, "MainChartCollisionChannel");
                                SetCalloutMemberPaths(layer, series, DataAdapter.DataSeries[index - 1]);
                                layer.Name = namePrefix + layer.GetType().Name + index.ToString();
                                layers.Add(layer);
                                index++;
                            }
                        }
                    }
                    else {
                        // With a shared source, a single callout layer is created with no target
                        // series, and index is not advanced.
                        Series layer = CreateCalloutLayer();
                        SetCalloutMemberPaths(layer, null, DataAdapter.DataSeries[index - 1]);
                        layer.Name = namePrefix + layer.GetType().Name + index.ToString();
                        // The collision channel is set only when manual and auto callouts are both
                        // on, so both kinds of layer negotiate space on one channel.
                        if (_CalloutsVisible && _autoCalloutsVisible) { AnnotationLayerProxy.SetCollisionChannel(layer, "MainChartCollisionChannel"); }
                        layers.Add(layer);
                    }
                }
            
                // After two per-series callouts, the auto layer is named "CalloutLayer3"; in the
                // shared-source case it uses index 1.
                if (_autoCalloutsVisible) {
                    Series layer = CreateCalloutLayer();
                    ConfigureAutoCalloutLayer(layer, ShouldUseDedicatedLanesForCallouts);
                    layer.Name = namePrefix + layer.GetType().Name + index.ToString();
                    if (_CalloutsVisible && _autoCalloutsVisible) { AnnotationLayerProxy.SetCollisionChannel(layer, "MainChartCollisionChannel"); }
                    layers.Add(layer);
                }
            }
        
            // Each of the four listed modes adds one crosshair layer, and line visibility is then
            // chosen per mode. Any other mode value adds no crosshair layer.
            switch (_CrosshairsDisplayMode) {
                case CrosshairsDisplayMode.Auto:
                case CrosshairsDisplayMode.Horizontal:
                case CrosshairsDisplayMode.Vertical:
                case CrosshairsDisplayMode.Both:
					{
						Series layer = CreateCrosshairLayer();
						AnnotationLayerProxy.SetCrosshairThickness(layer, _CrosshairsLineThickness);
						// Interpolation is the inverse of snapping: snap-to-data off means the
						// crosshair follows the pointer between data points.
						AnnotationLayerProxy.SetCrosshairUseInterpolation(layer, !_CrosshairsSnapToData);
						AnnotationLayerProxy.SetCrosshairHorizontalLineVisibility(layer, IsCrosshairHorizontalLineVisible() ? Visibility.Visible : Visibility.Collapsed);
						AnnotationLayerProxy.SetCrosshairHorizontalLineStroke(layer, _CrosshairsLineHorizontalStroke);
						AnnotationLayerProxy.SetCrosshairVerticalLineVisibility(layer, IsCrosshairVerticalLineVisible() ? Visibility.Visible : Visibility.Collapsed);
						AnnotationLayerProxy.SetCrosshairVerticalLineStroke(layer, _CrosshairsLineVerticalStroke);
						AnnotationLayerProxy.SetCrosshairOnAxesEnabled(layer, _CrosshairsAnnotationEnabled);
						AnnotationLayerProxy.SetCrosshairXAxisBackground(layer, _CrosshairsAnnotationXAxisBackground);
						AnnotationLayerProxy.SetCrosshairXAxisForeground(layer, _CrosshairsAnnotationXAxisTextColor);
						AnnotationLayerProxy.SetCrosshairYAxisBackground(layer, _CrosshairsAnnotationYAxisBackground);
						AnnotationLayerProxy.SetCrosshairYAxisForeground(layer, _CrosshairsAnnotationYAxisTextColor);
						AnnotationLayerProxy.SetCrosshairXAxisPrecision(layer, _CrosshairsAnnotationXAxisPrecision);
						AnnotationLayerProxy.SetCrosshairYAxisPrecision(layer, _CrosshairsAnnotationYAxisPrecision);
						layers.Add(layer);
                    }
                    break;
            }

			// Adds at most one final-value layer, carrying its colors and precision.
			if (_FinalValueAnnotationsVisible) {
				Series layer = CreateFinalValueLayer();
				AnnotationLayerProxy.SetFinalValueBackground(layer, _FinalValueAnnotationsBackground);
				AnnotationLayerProxy.SetFinalValueForeground(layer, _FinalValueAnnotationsTextColor);
				AnnotationLayerProxy.SetFinalValuePrecision(layer, _FinalValueAnnotationsPrecision);
				layers.Add(layer);
			}

			if (includeSecondaryLayers)
			{
				// Setup the annotation tooltip layer based on Tooltip Type
				switch (_ToolTipType)
				{
					case ToolTipType.Item:
						{
							Series layer = CreateItemToolTipLayer();
							layers.Add(layer);
							break;
						}
					case ToolTipType.Category:
						{
							Series layer = CreateCategoryToolTipLayer();
							layers.Add(layer);
							break;
						}
					case ToolTipType.Data:
						{
							Series layer = CreateDataToolTipLayer();
							layers.Add(layer);
							break;
						}
					case ToolTipType.None:
						{
							ForAllSeries(delegate(Series series)
							{
								series.ShowDefaultTooltip = false;
							});
							break;
						}
					case ToolTipType.Default:
						{
							ForAllSeries(delegate(Series series)
							{
								series.ShowDefaultTooltip = true;
							});
							break;
						}
				}
			}

			// Adds one value layer per ValueLines entry. Brushes are paired by index, so three
			// value lines with two brushes leave the third layer on its default brush.
			if (ValueLines != null && ValueLines.Count > 0)
			{
				for (int i = 0; i < ValueLines.Count; i++)
				{
					Series layer = CreateValueLayer();
					AnnotationLayerProxy.SetValueMode(layer, ValueLines[i]);
					AnnotationLayerProxy.SetValueAxisAnnotationEnabled(layer, true);
					if (ValueLinesBrushes != null && i < ValueLinesBrushes.Count)
					{
						AnnotationLayerProxy.SetBrush(layer, ValueLinesBrushes[i]);
					}
					layers.Add(layer);
				}
			}

			// Layers not named above get the prefix plus their type name, for example
			// "CrosshairLayer" when the prefix is empty.
			foreach (Series series in layers)
			{
				if (String.IsNullOrEmpty(series.Name))
				{
					series.Name = namePrefix + series.GetType().Name;
				}
			}
            return layers;
        }

		/// <summary>
		/// Configures the auto callout layer as needed to support the element.
		/// </summary>
		/// <param name="callout">The callout.</param>
		protected virtual void ConfigureAutoCalloutLayer(Series callout, bool useDedicatedLanes) {
            // The layer is always switched to auto-callout behavior. Greedy collision is applied
            // only in Auto collision mode, and the dedicated-lanes setting is passed through as
            // given.
            AnnotationLayerProxy.SetIsAutoCalloutBehaviorEnabled(callout, true);
            if (CalloutCollisionMode == CalloutCollisionMode.Auto) AnnotationLayerProxy.SetGreedyCollisionMode(callout, true);
            AnnotationLayerProxy.SetUseDedicatedLanes(callout, useDedicatedLanes);
        }

		// fill in member paths based on series we are creating the callouts for
		protected virtual void SetCalloutMemberPaths(Series callout, Series targetSeries, DataSeries dataSeries) {
		    // A shared callout source wins over the target series' items. targetSeries is null
		    // only when the shared source is set, so it is not dereferenced in that case.
		    callout.ItemsSource = _CalloutsItemsSource != null ? _CalloutsItemsSource : targetSeries.ItemsSource;
            AnnotationLayerProxy.SetXMemberPath(callout, _CalloutsXMemberPath);
            AnnotationLayerProxy.SetYMemberPath(callout, _CalloutsYMemberPath);
            AnnotationLayerProxy.SetLabelMemberPath(callout, _CalloutsLabelMemberPath);
            AnnotationLayerProxy.SetContentMemberPath(callout, _CalloutsContentMemberPath);
            // Allowed positions are applied only when set, so a null leaves the layer's own
            // default.
            if (_CalloutsAllowedPositions != null) {
                AnnotationLayerProxy.SetCalloutsAllowedPositions(callout, _CalloutsAllowedPositions);
            }
		}

		/// <summary>
		/// This method remove all series from the chart.
		/// </summary>
		protected virtual void ResetChart() {
			// Resets the current inner chart: its axes, handlers and every series.
			ResetChart(DataChart);
        }

        private void ResetChart(XamDataChart chart) {
            // Axes are reset only for the chart this instance owns, and before the empty-series
            // return, so a chart with no series still loses its axes.
            if (chart != null && chart == DataChart)
                ResetAxes();

            if (chart == null || chart.Series.Count == 0)
                return;

            // For each series, the callout style handlers are detached from callout layers and
            // removal listeners are notified before the collection is cleared.
            ForAllSeries(delegate (Series series) {
				if (IsAnnotationLayer(series)) {
					if (AnnotationLayerProxy.IsCalloutLayer(series)) {
						AnnotationLayerProxy.RemoveCalloutStyleUpdating(series, RaiseCalloutStyleUpdating);
					}
				}
				if (IsAnnotationLayer(series))
				{
					if (AnnotationLayerProxy.IsCalloutLayer(series))
					{
						AnnotationLayerProxy.RemoveCalloutRenderStyleUpdating(series, RaiseCalloutRenderStyleUpdating);
					}
				}
				RaiseSeriesRemoved(series);
            });

			// Each series is detached from its data, legend and axes before removal, then the
			// collection is emptied in one step.
			foreach (Series series in chart.Series) {
				ResetSeries(series);
			}
			chart.Series.Clear();
       }

		/// <summary>
		/// Resets a given series.
		/// </summary>
		/// <param name="series">The series.</param>
		protected virtual void ResetSeries(Series series) {
			// Dropping the items source, legend and axes lets a removed series stop referencing
			// chart-level objects.
			series.ItemsSource = null;
			series.Legend = null;
			series.ClearAxes();
		}
		#endregion
		#region Private methods
		[Unowned]
        void OnDataSeriesChanged(object sender, NotifyCollectionChangedEventArgs e) {
            if (DataChart == null)
                return;

            if (e.OldItems != null) {
                e.OldItems.Count.ToString();
            }
            if (e.NewItems != null) {
                e.NewItems.Count.ToString();
            }

            // While a rebuild is already queued, further changes return here, so a burst of
            // changes leads to one rebuild; the flag is passed by reference to QueueWork.
            if (IsRepopulatingSeries)
                return;

            QueueWork(DoRepopulateSeriesFromDataAdapter, ref IsRepopulatingSeries);
        }
		[Unowned]
        void OnHighlightedDataSeriesChanged(object sender, NotifyCollectionChangedEventArgs e) {
            if (DataChart == null)
                return;

            if (e.OldItems != null) {
                e.OldItems.Count.ToString();
            }
            if (e.NewItems != null) {
                e.NewItems.Count.ToString();
            }

            // This uses its own flag, separate from the series rebuild, so highlight checks are
            // queued independently.
            if (IsRepopulatingHighlightedSeries)
                return;

            QueueWork(DoCheckHighlightedData, ref IsRepopulatingHighlightedSeries);
        }


		[Weak]
		protected void DoCheckHighlightedData()
        {
            CheckHighlightedData();
        }

		[Weak]
        protected void DoRepopulateSeriesFromDataAdapter()
        {
			// The highlighted-data cache exists only for the span of the rebuild: it is built
			// before and torn down after, and only when HighlightedDataMatches reports a match.
			bool hasHighlightedData = false;
			if (HighlightedDataMatches())
			{
				hasHighlightedData = true;
				BuildHighlightedDataCache();
				EnsureHighlightedData();
			}
			RepopulateSeriesFromDataAdapter();
			if (hasHighlightedData)
			{
				TeardownHighlightedDataCache();
			}
		}

		#endregion

        #region Protected methods for palettes
		[EditorBrowsable(EditorBrowsableState.Never)]
        protected Brush GetBrushByIndex(int index) {
            // Brush lookup by series index goes through ArrayUtil.GetModulus on the active brush
            // set. The outline and marker getters below do the same with their own collections.
            return ArrayUtil.GetModulus(ActualBrushes, index);
        }

		[EditorBrowsable(EditorBrowsableState.Never)]
        protected Brush GetOutlineByIndex(int index) {
            return ArrayUtil.GetModulus(ActualOutlines, index);
        }

		[EditorBrowsable(EditorBrowsableState.Never)]
		protected Brush GetMarkerBrushByIndex(int index) {
			return ArrayUtil.GetModulus(MarkerBrushes, index);
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		protected Brush GetMarkerOutlineByIndex(int index) {
            return ArrayUtil.GetModulus(MarkerOutlines, index);
        }

		/// <summary>
		/// Falls back to the default palette color at the same index when there are no brushes or
		/// the selected brush is null. Otherwise the brush is converted to a color.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		protected Color GetPaletteColor(int index) {
            if (ActualBrushes == null || ActualBrushes.Count == 0)
                return ArrayUtil.GetModulus(DefaultPaletteColors, index);

			Brush brush = ArrayUtil.GetModulus(ActualBrushes, index);
			if (brush == null)
				return ArrayUtil.GetModulus(DefaultPaletteColors, index);

			return ColorUtil.FromBrush(brush);
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		protected ObservableCollection<Color> GetPaletteColors(Color lastColor) {
            // Builds a two-step ramp: the color lightened by 0.5 first, then the color itself.
            return new ObservableCollection<Color> {
				ColorUtil.GetLightened(lastColor, 0.5), 
				lastColor
			};
        }

		[EditorBrowsable(EditorBrowsableState.Never)]
		protected BrushCollection GetPaletteBrushes(Color lastColor) {
            // Gives the same two-color ramp as GetPaletteColors, as a brush collection.
            return BrushCollectionUtil.From(GetPaletteColors(lastColor));
        }

		[EditorBrowsable(EditorBrowsableState.Never)]
        protected List<Color> DefaultPaletteColors {
            get {
                // The ten fixed colors are built on first access and cached, so every caller
                // shares one list.
                if (_defaultPaletteColors != null)
                    return _defaultPaletteColors;

				_defaultPaletteColors = new List<Color>();
				_defaultPaletteColors.Add(ColorUtil.FromString("#8BDC5C"));
				_defaultPaletteColors.Add(ColorUtil.FromString("#8961A9"));
				_defaultPaletteColors.Add(ColorUtil.FromString("#6DB1FF"));
				_defaultPaletteColors.Add(ColorUtil.FromString("#82E9D9"));
				_defaultPaletteColors.Add(ColorUtil.FromString("#EA3C63"));
				_defaultPaletteColors.Add(ColorUtil.FromString("#735656"));
				_defaultPaletteColors.Add(ColorUtil.FromString("#F8CE4F"));
				_defaultPaletteColors.Add(ColorUtil.FromString("#A8A8B7"));
				_defaultPaletteColors.Add(ColorUtil.FromString("#E051A9"));
				_defaultPaletteColors.Add(ColorUtil.FromString("#FF903B"));

                return _defaultPaletteColors;
            }
        }

		protected virtual bool ShouldUseDedicatedLanesForCallouts {
			// False here; GetAnnotationLayers passes this value to ConfigureAutoCalloutLayer.
			get { return false; }
		}
		#endregion

		#region Virtual methods

        #region ExportVisualData
		/// <summary>
		/// Returns the ExportVisualData for the main XamDataChart of this domain chart
		/// </summary>
		[TSSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		[SwiftSuppressWidgetMember]
		public virtual ChartVisualData ExportVisualData()
		{
			// Returns null when no inner chart exists; otherwise the inner chart's export is
			// returned unchanged.
			if (DataChart == null)
				return null;

			return DataChart.ExportVisualData();
		}
		#endregion

		#endregion

		#region Private methods
		/// <summary>
		/// The bodies are empty, and because of Conditional("DEBUG"), calls are kept only where the
		/// DEBUG symbol is defined.
		/// </summary>
		[Conditional("DEBUG")]
		internal virtual void Log(string source, string message) {
        }

		[Conditional("DEBUG")]
		internal virtual void Log(string source, string message, Series series) {
        }
		#endregion
		#region Internal


		/// <summary>
		/// Converts a DataSeriesMarker to a MarkerType
		/// </summary>
		internal protected MarkerType GetMarkerType(DataSeriesMarker markerType)
		{
			// Each named marker maps to the MarkerType of the same name. Any value not listed,
			// Automatic included, falls through to MarkerType.Automatic.
			if (markerType == DataSeriesMarker.Circle)
				return MarkerType.Circle;

			if (markerType == DataSeriesMarker.Hidden)
				return MarkerType.Hidden;

			if (markerType == DataSeriesMarker.Diamond)
				return MarkerType.Diamond;

			if (markerType == DataSeriesMarker.Hexagon)
				return MarkerType.Hexagon;

			if (markerType == DataSeriesMarker.Hexagram)
				return MarkerType.Hexagram;

			if (markerType == DataSeriesMarker.None)
				return MarkerType.None;

			if (markerType == DataSeriesMarker.Pentagon)
				return MarkerType.Pentagon;

			if (markerType == DataSeriesMarker.Pentagram)
				return MarkerType.Pentagram;

			if (markerType == DataSeriesMarker.Pyramid)
				return MarkerType.Pyramid;

			if (markerType == DataSeriesMarker.Square)
				return MarkerType.Square;

			if (markerType == DataSeriesMarker.Tetragram)
				return MarkerType.Tetragram;

			if (markerType == DataSeriesMarker.Triangle)
				return MarkerType.Triangle;

			if (markerType == DataSeriesMarker.Unset)
				return MarkerType.Unset;

			return MarkerType.Automatic;
		}
		#endregion
		#region IDataLegendTarget

		void IDataLegendTarget.AttachDataLegend(IDataLegend legend) {
            AttachDataLegendOverride(legend);
		}

		protected virtual void AttachDataLegendOverride(IDataLegend legend) {
			// The legend is always stored, but it is forwarded to the inner chart only once while
			// _isLegendAttached is false, so repeated attaches do not re-register it.
			_attachedLegend = legend;
			if (DataChart != null && !_isLegendAttached) {
				_isLegendAttached = true;
				((IDataLegendTarget)DataChart).AttachDataLegend(legend);
			}
		}

		void IDataLegendTarget.DetachDataLegend(IDataLegend legend) {
            DetachDataLegendOverride(legend);
		}

		protected virtual void DetachDataLegendOverride(IDataLegend legend) {
			// The flag is reset and the detach forwarded only when a chart exists. The stored
			// legend is cleared in every case.
			if (DataChart != null) {
				_isLegendAttached = false;
				((IDataLegendTarget)DataChart).DetachDataLegend(legend);
			}
			_attachedLegend = null;
		}

		IDataLegendSeries[] IDataLegendTarget.GetDataLegendSeries() {
            return GetDataLegendSeriesOverride();
        }

		protected virtual IDataLegendSeries[] GetDataLegendSeriesOverride() {
            // Without an inner chart an empty array is returned rather than null, so callers can
            // enumerate the result safely.
            if (DataChart != null)
                return ((IDataLegendTarget)DataChart).GetDataLegendSeries();
            return new IDataLegendSeries[] { };
        }


		/// <summary>
		/// Perfoms a zoom in of the domain chart based on a data center
		/// </summary>
		/// <param name="percentage">0-100 based percentage scale factor for zooming</param>
		public void ZoomIn([SwiftMutableParameter] double percentage)
		{
			// Zoom, zoom-out and reset calls do nothing until the inner chart exists.
			if (DataChart != null)
				DataChart.ZoomIn(percentage);
		}

		/// <summary>
		/// Performs a zoom out of the domain chart based on a data center.
		/// </summary>
		/// <param name="percentage">0-100 based percentage scale factor for zooming</param>
		public void ZoomOut(double percentage)
		{
			if (DataChart != null)
				DataChart.ZoomOut(percentage);
		}

		/// <summary>
		/// Performs a reset on zooming on a domain chart, restoring the actual min/max of the x-axis
		/// </summary>
		public void ResetZoom()
		{
			if (DataChart != null)
				DataChart.ResetZoom();
		}

		#endregion
		#region IToolbarTarget

		internal virtual bool IsToolbarProviderLoaded
		{
			// False here, which makes the toolbar members below return null or Handled without
			// creating the provider.
			get { return false; }
		}

		internal IDomainChartToolbarProvider DomainChartToolbarProvider
		{
			get
			{
				// The provider is resolved once through DVContainer. The lambda supplies the
				// message used if the toolbar module is absent. Its CommandChanged is wired once,
				// so provider state changes reach this chart's listeners.
				if (_domainChartToolbarProvider == null)
				{
					_domainChartToolbarProvider =
						(IDomainChartToolbarProvider)DVContainer.Instance.CreateInstance(typeof(IDomainChartToolbarProvider),
							() => "Domain chart toolbar module is not loaded.");

					_domainChartToolbarProvider.CommandChanged = OnToolbarActionValueChanged;
				}
				return _domainChartToolbarProvider;
			}
		}

		[Unowned]
		private void OnToolbarActionValueChanged(ToolCommandStateChanged state)
		{
			// Each command state change is forwarded, with command id, state type and state, to
			// every listener in registration order.
			foreach (var listener in _commandListeners)
			{
				listener.OnCommandStateChanged(
					state.CommandId,
					state.StateType,
					state.State);
			}
		}


		[BlazorSuppressWidgetMember]
		[SwiftSuppressWidgetMember]
		[DartSuppressWidgetMember]
		public virtual ToolActionInfo[] GetDesiredToolbarActions()
		{
			// Returns null when there is no provider or no inner chart. Otherwise the inner
			// chart's actions are handed to the provider, which returns the action list used.
			if (!IsToolbarProviderLoaded)
				return null;
			if (DataChart != null)
			{
				ToolActionInfo[] xdcActions = ((IToolbarTarget)DataChart).GetDesiredToolbarActions();
				xdcActions = DomainChartToolbarProvider.GetDesiredToolbarActions(this, xdcActions);
				return xdcActions;
			}
			return null;
		}

		[BlazorSuppressWidgetMember]
		[TSSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		public virtual ToolCommandExecutionState OnToolCommandExecuting(ToolCommand command)
		{
			// Without a provider, commands are reported as handled so they go no further.
			if (!IsToolbarProviderLoaded)
				return ToolCommandExecutionState.Handled;
			return DomainChartToolbarProvider.OnToolCommandExecuting(this, command);
		}

		[BlazorSuppressWidgetMember]
		[TSSuppressWidgetMember]
		[SwiftSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		public Action<ToolCommand> CommandCompleted { get; set; }


		[BlazorSuppressWidgetMember]
		[TSSuppressWidgetMember]
		[SwiftSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		public Action InvalidateActions { get; set; }

		private void InvalidateToolbarActions()
		{
			// The callback is optional; with none assigned, invalidating does nothing.
			if (InvalidateActions != null)
				InvalidateActions();
		}

		[BlazorSuppressWidgetMember]
		public void AddCommandAvailabilityListener(ICommandAvailabilityListener listener)
		{
		}

		[BlazorSuppressWidgetMember]
		public void RemoveCommandAvailabilityListener(ICommandAvailabilityListener listener)
		{
		}

		[BlazorSuppressWidgetMember]
		public void AddCommandStateChangedListener(ICommandStateChangedListener listener)
		{
			// The Contains check keeps a listener from being registered twice, so it gets each
			// notification once.
			if (!_commandListeners.Contains(listener))
				_commandListeners.Add(listener);
		}

		[BlazorSuppressWidgetMember]
		public void RemoveCommandStateChangedListener(ICommandStateChangedListener listener)
		{
			// Removing a listener that was never added does nothing.
			if (_commandListeners.Contains(listener))
				_commandListeners.Remove(listener);
		}

		#endregion
		#region DataToolTipGroupingMode
		[WidgetDefaultString("auto")]
		public DataToolTipLayerGroupingMode DataToolTipGroupingMode
		{
			get
			{
				return _dataToolTipGroupingMode;
			}
			set
			{
				// The update is raised only when the value really changes. Setting the same mode
				// again is silent.
				var oldValue = _dataToolTipGroupingMode;
				_dataToolTipGroupingMode = value;
				if (oldValue != _dataToolTipGroupingMode)
				{
					OnPropertyUpdated(
						DataToolTipGroupingModePropertyName,
						oldValue,
						_dataToolTipGroupingMode);
				}
			}
		}
		#endregion
    }
}
