/*
 * Drives a geographic map view whose settings live in the inherited _lastSnapshot. Nearly all
 * public properties read and write fields of that snapshot, cast to MapSnapshot or
 * LegendSnapshotBase. Setup builds the native map, the geocoding timer, the address cache and a
 * hidden no-data error view. Markers whose geolocation has no position are resolved through the
 * cache or the map file store before they reach the native series code. Canvas pointer, touch-up
 * and mouse-leave events are forwarded to caller-registered handlers. The zoom interaction view is
 * shown only when the error view is hidden and interactions are allowed.
 */
namespace Infragistics
{
	using System;
	
	/// <summary>
	/// The snapshot-backed properties cast _lastSnapshot without checks, so it must hold a snapshot
	/// of the matching type before any of them is used; a null or foreign snapshot makes the access
	/// throw.
	/// </summary>
	public class CPGeographicMap : CPGeographicMapBase
	{
		public CPGeographicMap(string contextId) : base(contextId)
		{
		}
		
		#region LegendJSON properties
		/// <summary>
		/// UpdateLegendVisibility compares this value with its target to decide whether the legend
		/// layer must be re-applied.
		/// </summary>
		public LegendLocation LegendLocation
		{
			get
			{
				return ((LegendSnapshotBase)_lastSnapshot).legendLocation;
			}
			set
			{
				((LegendSnapshotBase)_lastSnapshot).legendLocation = value;
			}
		}
		public CPMKFormattingType ValueMKFormat
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).valueMKFormat;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).valueMKFormat = value;
			}
		}
		public FormatSettingsNumberType ValueFormatType
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).valueFormatType;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).valueFormatType = value;
			}
		}
		public string ValueCurrencySymbol
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).valueCurrencySymbol;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).valueCurrencySymbol = value;
			}
		}
		public FormatSettingsNegativeNumberMode ValueNegativeNumberMode
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).valueNegativeNumberMode;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).valueNegativeNumberMode = value;
			}
		}
		public bool ValueUseGroupingSeperator
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).valueUseGroupingSeperator;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).valueUseGroupingSeperator = value;
			}
		}
		public int ValueDecimalDigits
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).valueDecimalDigits;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).valueDecimalDigits = value;
			}
		}
		public string ValueFormatLocale
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).valueFormatLocale;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).valueFormatLocale = value;
			}
		}
		public string LegendTitle
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).legendTitle;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).legendTitle = value;
			}
		}
		
		/// <summary>
		/// The label colors share the snapshot's crosshairs annotation fields: inside uses the back
		/// color, and OutsideLabelColor uses the fore color.
		/// </summary>
		public int InsideLabelColor
		{
			get
			{
				return ((LegendSnapshotBase)_lastSnapshot).crosshairsAnnotationBackColor;
			}
			set
			{
				((LegendSnapshotBase)_lastSnapshot).crosshairsAnnotationBackColor = value;
			}
		}
		public int OutsideLabelColor
		{
			get
			{
				return ((LegendSnapshotBase)_lastSnapshot).crosshairsAnnotationForeColor;
			}
			set
			{
				((LegendSnapshotBase)_lastSnapshot).crosshairsAnnotationForeColor = value;
			}
		}
		public double MinRadiusValue
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).minRadiusValue;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).minRadiusValue = value;
			}
		}
		public double MaxRadiusValue
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).maxRadiusValue;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).maxRadiusValue = value;
			}
		}
		public FormatSettingsNumberType RadiusValueFormatType
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).radiusValueFormatType;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).radiusValueFormatType = value;
			}
		}
		public string RadiusValueCurrencySymbol
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).radiusValueCurrencySymbol;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).radiusValueCurrencySymbol = value;
			}
		}
		public FormatSettingsNegativeNumberMode RadiusValueNegativeNumberMode
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).radiusValueNegativeNumberMode;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).radiusValueNegativeNumberMode = value;
			}
		}
		public bool RadiusValueUseGroupingSeperator
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).radiusValueUseGroupingSeperator;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).radiusValueUseGroupingSeperator = value;
			}
		}
		public int RadiusValueDecimalDigits
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).radiusValueDecimalDigits;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).radiusValueDecimalDigits = value;
			}
		}
		public CPMKFormattingType RadiusValueMKFormat
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).radiusValueMKFormat;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).radiusValueMKFormat = value;
			}
		}
		public string RadiusValueLocale
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).radiusValueLocale;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).radiusValueLocale = value;
			}
		}
		public string LegendSizeScaleTitle
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).legendSizeScaleTitle;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).legendSizeScaleTitle = value;
			}
		}
		
		/// <summary>
		/// Supplies MapSnapshot as the snapshot type, which is what lets the MapSnapshot casts in
		/// the properties succeed; setDefaults passes through unchanged.
		/// </summary>
		protected override SnapshotBase CreateNewSnapshot(bool setDefaults)
		{
			return new MapSnapshot(this.ContextId, setDefaults);
		}
		
		public double MarkerMinValue
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).minValue;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).minValue = value;
			}
		}
		
		public double MarkerMaxValue
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).maxValue;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).maxValue = (float) value;
			}
		}
		
		public MapColorizationType ColorizationType
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).colorizationType;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).colorizationType = value;
			}
		}
		
		/// <summary>
		/// Getter and setter share the array reference held by the snapshot, so editing an element
		/// of the returned array changes the snapshot's colors.
		/// </summary>
		public int[] Colors
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).colors;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).colors = value;
			}
		}
		
		public int NoDataColor
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).noDataColor;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).noDataColor = value;
			}
		}
		
		public bool UseDifferentMarkerShapes
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).useDifferentMarkerShapes;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).useDifferentMarkerShapes = value;
			}
		}
		
		public bool DisplayTooltips
		{
			get
			{
				return ((LegendSnapshotBase)_lastSnapshot).displayTooltips;
			}
			set
			{
				((LegendSnapshotBase)_lastSnapshot).displayTooltips = value;
			}
		}
		
		/// <summary>
		/// Unlike the other properties, the setter goes through SetMapType instead of assigning the
		/// field; SetErrorVisibility reads this value to decide on the learn-more text.
		/// </summary>
		public MapType MapVisualizationType
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).mapType;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).SetMapType(value);
			}
		}
		#endregion
		private string _imageryApiKey;
		public CPList pendingRequestGeoLocations;
		public int geocodingRequestBatchCount = 25;
		public double geocodeRequestBatchDelay = 1.0;
		public CPJSONObject geolocationAddressCache;
		public MapLegendLayer _legendLayer;
		private MapErrorView _noDataErrorView;
		private double _longMin = double.MaxValue;
		private double _longMax = - double.MaxValue;
		private double _latMin = double.MaxValue;
		private double _latMax = - double.MaxValue;
		public double markerMinSize;
		public double markerMaxSize;
		private CPTimer _geocodeTimer;
		private SeriesContext _heatSeriesContext;
		private ObjectBlock _zoomAction;
		private MapInteractionView _interactionView;
		private PointBoolExecutionBlock _updateAdornments;
		private PointExecutionBlock _updateAdornmentsOnTouchUp;
		private PointBoolExecutionBlock _canvasMouseLeave;
		/// <summary>
		/// Remembers only non-tooltip interaction requests and is combined with the error view's
		/// visibility to show or hide the zoom buttons.
		/// </summary>
		private bool _allowInteractions;
		
		public override void Setup()
		{
			this.CreateNativeMap();
			base.Setup();
			_geocodeTimer = new CPTimer(this.ContextId);
			this.pendingRequestGeoLocations = new CPList();
			// Reusing the cache stored in the memory state manager lets addresses resolved earlier
			// in the same context skip another lookup; an empty object is used when nothing was
			// stored.
			this.geolocationAddressCache = CPMemoryStateManager.Manager(this.ContextId).GetJsonValue("GeolocationCache");
			if(this.geolocationAddressCache == null)
			{
				this.geolocationAddressCache = new CPJSONObject();
			}
			// Marker sizes default to a 10 to 50 range and the marker value range to 0..0; the
			// value setters write into _lastSnapshot, so a snapshot must already exist here.
			this.markerMinSize = 10.0;
			this.markerMaxSize = 50.0;
			this.MarkerMinValue = 0.0;
			this.MarkerMaxValue = 0.0;
			this._legendLayer = new MapLegendLayer();
			this._noDataErrorView = new MapErrorView(this.ContextId);
			// The error view starts hidden with the default theme; BringMapToFront later re-adds
			// it so it stays last in the subview order.
			this._noDataErrorView.IsHidden = true;
			this._noDataErrorView.SetTheme(DashboardThemeManager.Manager(this.ContextId).GetTheme(DashboardThemeManager.DefaultThemeId));
			this.AddSubview(this._noDataErrorView);
		}
		
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			MapSnapshot snap = _lastSnapshot as MapSnapshot;
			// The error view is pushed below the legend only when the canvas has any layer. For
			// example, h = 400 and legendTopOffset = 40 place it at y = 40 with height 360.
			double legendOffset = (canvas.Layers.Count > 0) ? snap.legendTopOffset : 0;
			this.MeasureView(_noDataErrorView, 0, legendOffset, w, h - legendOffset);
			if(_interactionView != null)
			{
				// Pins the interaction view to the bottom-right corner with a Padding5 gap. For
				// example, w = 800, width 40 and padding 5 give x = 755.
				double padding = this.CurrentTheme.Padding5;
				double width = _interactionView.GetCalculatedWidth();
				double height = _interactionView.GetCalculatedHeight();
				this.MeasureView(_interactionView, w - width - padding, h - height - padding, width, height);
			}
		}
		
		public override void Unload()
		{
			// Persists the geolocation cache so a later instance in the same context can restore
			// it in Setup.
			CPMemoryStateManager.Manager(this.ContextId).SetJsonValue("GeolocationCache", (CPJSONObject) this.geolocationAddressCache);
		}
		
		public override void OnMapReady(ExecutionBlock block)
		{
			this.OnReadyExecute = block;
			base.OnMapReady(block);
		}
		
		public override void SetApiKey(string key)
		{
			base.SetApiKey(key);
			this._imageryApiKey = key;
		}
		
		/// <summary>
		/// Only the most recently added heat series is remembered; UpdateMap redraws the heatmap
		/// from it.
		/// </summary>
		public void AddSeries(SeriesContext context)
		{
			this.AddSeriesContextNative(context);
			if(context.Type == MapSeriesType.Heat)
			{
				this._heatSeriesContext = context;
			}
		}
		
		public void AddGeoLocation(SeriesContext context, MapGeoLocation geolocation)
		{
			geolocation.SeriesName = context.Name;
			// If the address cannot be resolved, GetLatLngForAddress adds nothing, so the marker
			// is not shown.
			this.GetLatLngForAddress(context, geolocation);
		}
		
		public void AddMarkerToSeriesContext(SeriesContext context, MapMarker marker)
		{
			marker.SeriesName = context.Name;
			MapGeoLocation geolocation = marker as MapGeoLocation;
			if(geolocation != null)
			{
				// A geolocation without a position detours through geocoding, which sets Position
				// and calls back into this method. The second pass then skips this branch and
				// reaches the native add.
				if(geolocation.Position == null)
				{
					this.AddGeoLocation(context, geolocation);
					return;
				}
			}
			this.AddMarkerToSeriesContextNative(context, marker);
		}
		
		public void ShowHeatmap()
		{
			// Requires a heat series to have been added, since _heatSeriesContext is otherwise
			// null; UpdateMap guards for that.
			this.ShowHeatmapNative(this._heatSeriesContext.DataSource);
		}
		
		protected override void UpdateMap()
		{
			base.UpdateMap();
			if(_heatSeriesContext != null)
			{
				this.ShowHeatmap();
			}
		}
		
		private void GetLatLngForAddress(SeriesContext context, MapGeoLocation geolocation)
		{
			// A cache hit reads the "latitude" and "longitude" keys in the shape written by
			// LatLng.ToJSON.
			if(this.geolocationAddressCache.ContainsKey(geolocation.Address))
			{
				CPJSONObject latLngJson = this.geolocationAddressCache.ResolveJSONForKey(geolocation.Address);
				geolocation.Position = new LatLng(latLngJson.ResolveDoubleForKey("latitude"), latLngJson.ResolveDoubleForKey("longitude"));
				this.AddMarkerToSeriesContext(context, geolocation);
				return;
			}
			LatLng item = MapFileDataStore.Instance.GetCoordinate(geolocation.Address);
			if(item != null)
			{
				geolocation.Position = item;
				// A new coordinate is cached and persisted immediately, not only on Unload, so it
				// survives even if Unload never runs.
				this.geolocationAddressCache.SetJSONForKey(geolocation.Address, item.ToJSON());
				CPMemoryStateManager.Manager(this.ContextId).SetJsonValue("GeolocationCache", (CPJSONObject) this.geolocationAddressCache);
				this.AddMarkerToSeriesContext(context, geolocation);
			}
		}
		
		#region  Legend
		
		public float LegendFontSize
		{
			get
			{
				return ((MapSnapshot)_lastSnapshot).legendFontSize;
			}
			set
			{
				((MapSnapshot)_lastSnapshot).legendFontSize = value;
			}
		}

		public override void AddLegendItem(string caption, int colorIndex, bool alwaysInclude)
		{
			((MapSnapshot)_lastSnapshot).AddLegendItem(caption, colorIndex, alwaysInclude, false);
		}
		
		public void ClearLegendItems()
		{
			((MapSnapshot)_lastSnapshot).legendItems.Clear();
			// Clearing the legend also clears the series, so the legend items and the drawn series
			// reset together.
			this.ClearSeries();
		}
		
		#endregion
		
		public void AddUpdateAdornmentsHandler(PointBoolExecutionBlock action)
		{
			// Holds a single handler; a later registration replaces the earlier one, as with the
			// touch-up, mouse-leave and zoom registrations.
			this._updateAdornments = action;
		}
		
		/// <summary>
		/// Does nothing when no handler has been registered.
		/// </summary>
		protected override void UpdateAdornments(double x, double y, bool isTouch)
		{
			if(this._updateAdornments != null)
			{
				this._updateAdornments(x, y, isTouch);
			}
		}

		public void AddUpdateAdornmentsOnTouchUpHandler(PointExecutionBlock action)
		{
			this._updateAdornmentsOnTouchUp = action;
		}
		
		private void UpdateAdornmentsOnTouchUp(double x, double y)
		{
			if(this._updateAdornmentsOnTouchUp != null)
			{
				this._updateAdornmentsOnTouchUp(x, y);
			}
		}
		
		public void AddCanvasMouseLeaveHandler(PointBoolExecutionBlock action)
		{
			this._canvasMouseLeave = action;
		}
		
		private void OnCanvasMouseLeave(double x, double y, bool isTouch)
		{
			if(this._canvasMouseLeave != null)
			{
				this._canvasMouseLeave(x, y, isTouch);
			}
		}
		
		protected override void AttachCanvas(ChartCanvasView canvas)
		{
			// The delegates call this class's methods, which read the handler fields at event
			// time, so handlers registered after the canvas is attached still take effect.
			canvas.AddPointerActionHandler(delegate(double x, double y, bool isTouch)
			{
				this.UpdateAdornments(x, y, isTouch);
			});
			canvas.AddTouchUpActionHandler(delegate(double x, double y)
			{
				this.UpdateAdornmentsOnTouchUp(x, y);
			});
			canvas.AddMouseLeaveActionHandler(delegate(double x, double y, bool isTouch)
			{
				this.OnCanvasMouseLeave(x, y, isTouch);
			});
			base.AttachCanvas(canvas);
		}
		
		public override void SetLegendLayerVisibility(bool show)
		{
			base.SetLegendLayerVisibility(show);
			if(show)
			{
				// The Contains checks keep repeated calls from adding the legend layer twice or
				// removing it when it is absent.
				if(!this.canvas.Layers.Contains(this._legendLayer))
				{
					this.canvas.Layers.Add(this._legendLayer);
				}
			}
			else if(this.canvas.Layers.Contains(this._legendLayer))
			{
				this.canvas.Layers.Remove(this._legendLayer);
			}
			_noDataErrorView.TriggerSizeChanged();
			// A size change is forced because SizeChanged derives the error view's top offset from
			// the canvas layer count, which may have just changed.
			TriggerSizeChanged();
			this.canvas.Render(true);
		}
		
		public override void SetErrorVisibility(bool hide, bool isMapNotFound)
		{
			string shortMessage = (isMapNotFound) ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MapNotFoundErrorShort) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MapNoDataErrorShort);
			string longMessage = (isMapNotFound) ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MapNotFoundError) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MapNoDataError);
			// The learn-more link is offered only for no-data errors on choropleth maps.
			string learnMore = (isMapNotFound || this.MapVisualizationType != MapType.Choropleth) ? null : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LearnMore);
			this._noDataErrorView.SetText(longMessage, shortMessage, learnMore);
			this._noDataErrorView.IsHidden = hide;
			if(this._interactionView != null)
			{
				// The zoom buttons show only when the error view is hidden and interactions are
				// allowed. For example, hide = true with _allowInteractions = false keeps them
				// hidden.
				this._interactionView.IsHidden = !hide || !_allowInteractions;
			}
			base.SetErrorVisibility(hide, isMapNotFound);
		}

		public LegendIconShape GetIconShape(int index)
		{
			return ((MapSnapshot)_lastSnapshot).GetLegendIconShape(index);
		}

		#region Interactions
		
		public void CreateMapBackground(string region)
		{
			this.ClearBackgroundContent();
			this.CreateChoroplethNative(region, -1, 0, null, null);
		}
		
		public override void BringMapToFront(ExecutionBlock clickHandler)
		{
			base.BringMapToFront(clickHandler);
			if(this._interactionView == null)
			{
				// The interaction view is created once, wired to reset, zoom in (true) and zoom
				// out (false), and starts hidden until UpdateInteractionsState or
				// SetErrorVisibility reveals it.
				this._interactionView = new MapInteractionView(this.ContextId, delegate()
				{
					this.ResetZoom();
				}
				, delegate()
				{
					this.PerformZoom(true);
				}
				, delegate()
				{
					this.PerformZoom(false);
				}
				);
				this._interactionView.IsHidden = true;
				this.AddSubview(this._interactionView);
			}
			else
			{
				// Removing and re-adding moves an existing view to the end of the subview order.
				this.RemoveSubview(this._interactionView);
				this.AddSubview(this._interactionView);
			}
			// The error view is re-added last so it follows the interaction view.
			this.RemoveSubview(this._noDataErrorView);
			this.AddSubview(this._noDataErrorView);
		}
		
		public void RegisterZoomChanged(ObjectBlock action)
		{
			this._zoomAction = action;
		}
		
		public override void FireZoomChanged(Infragistics.ReportPlus.DashboardModel.DashboardRectangle zoomRect)
		{
			// The base handler runs first, then the single registered action receives the zoom
			// rectangle.
			base.FireZoomChanged(zoomRect);
			if(this._zoomAction != null)
			{
				this._zoomAction(zoomRect);
			}
		}
		
		public override void UpdateUIButtons(bool canReset, bool canZoomOut)
		{
			base.UpdateUIButtons(canReset, canZoomOut);
			this.UpdateInteractionsButtonState(canReset, canZoomOut);
		}
		
		public void UpdateLegendVisibility(bool show, bool forceRecalculation)
		{
			LegendLocation targetLegendLocation = (show) ? LegendLocation.Visible : LegendLocation.Hidden;
			// Example: if the legend is already visible and show is true, changedState is false,
			// so the layer is re-applied only when forceRecalculation is set. In that case the
			// legend size info is recomputed first.
			bool changedState = this.LegendLocation != targetLegendLocation;
			this.LegendLocation = targetLegendLocation;
			if(forceRecalculation)
			{
				((MapSnapshot)_lastSnapshot).CalculateLegendSizeInfo();
			}
			if(changedState || forceRecalculation)
			{
				this.SetLegendLayerVisibility(show);
			}
		}
		
		public void UpdateInteractionsState(bool val, bool isToolTip)
		{
			// Tooltip toggles change AllowInteractions but not the remembered flag, so button
			// visibility follows the last non-tooltip value.
			if(!isToolTip)
			{
				_allowInteractions = val;
			}
			this.AllowInteractions(val);
			if(_interactionView != null)
			{
				this._interactionView.IsHidden = !this._noDataErrorView.IsHidden || !_allowInteractions;
			}
		}
		
		private void UpdateInteractionsButtonState(bool canReset, bool canZoomOut)
		{
			if(_interactionView != null)
			{
				this._interactionView.UpdateStates(canReset, canZoomOut);
			}
		}
		
		#endregion
		
	}
	
}
