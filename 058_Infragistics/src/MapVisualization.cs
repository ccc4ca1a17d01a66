/*
 * Plots the rows of a widget's data table as markers and/or heat points on a geographic map
 * control. Setup creates the map and registers a ready callback, ApplySettings reads the widget's
 * map settings, and ReloadData then runs ProcessData. ProcessData resolves column indexes from
 * those settings, builds up to two series from the rows and adds them to the map. Two flags tie
 * the asynchronous map readiness to data processing, so whichever of the two finishes second calls
 * Map.Update. Tooltip hover and touch handlers are attached only once the map reports it is ready.
 */
namespace Infragistics
{
	public class MapVisualization : BaseVisualization
	{
		/// <summary>
		/// Passed to SetApiKey both in ApplySettings and again inside the map-ready callback.
		/// </summary>
		const string BingKey = "YOUR_BING_MAPS_KEY";
		protected CPGeographicMap Map;
		public Infragistics.ReportPlus.DashboardModel.MapBaseVisualizationSettings settings;
		public CPList markers;
		public Infragistics.ReportPlus.DashboardModel.DashboardMapLocationType locationType;
		public Infragistics.ReportPlus.DashboardModel.DashboardMapVisualizationType mapType;
		public string geoLocationColumnName;
		/// <summary>
		/// Column indexes use -1 to mean unresolved, and the row loop in ProcessData skips any
		/// location mode whose indexes are still -1.
		/// </summary>
		public int geoLocationColumnIndex;
		public int latLngSingleFieldColumnIndex;
		public int latColumnIndex;
		public int lngColumnIndex;
		public int labelColumnIndex;
		public int valueColumnIndex;
		public bool isHeatMap;
		public bool heatMapWithMarkers;
		/// <summary>
		/// Set once ProcessData has finished adding series, so the ready callback knows there is
		/// data to push to the map.
		/// </summary>
		bool _dataProcessed = false;
		/// <summary>
		/// Set at the end of the ready callback, so a later ProcessData can call Update directly.
		/// </summary>
		bool _browserReady = false;

		public MapVisualization(string contextId) : base(contextId) { }

		public override void Setup()
		{
			base.Setup();
			Map = new CPGeographicMap(ContextId);
			markers = new CPList();
			_browserReady = false;
			// Resets every index to -1 so that columns not named in the settings stay unresolved.
			geoLocationColumnIndex = latLngSingleFieldColumnIndex = latColumnIndex = lngColumnIndex = -1;
			labelColumnIndex = valueColumnIndex = -1;
			// Runs asynchronously. If data was processed before the map became ready, this is the
			// only place that calls Update for it.
			Map.OnMapReady( new ExecutionBlock( () => {
				Map.SetApiKey(BingKey);
				if (_dataProcessed) {
					Map.Update();
				}
				HookupAdornerEvents(Map);
				_browserReady = true;
			}));
			this.AddSubview(Map);
		}

		public override void ApplySettings()
		{
			base.ApplySettings();
			Map.SetApiKey(BingKey);
			Map.LegendFontSize = CurrentTheme.FontSizeBody;
			Map.markerMinSize = 10f;
			Map.markerMaxSize = 50f;
			// ProcessData dereferences settings, so this assignment has to happen before
			// ReloadData runs.
			settings = (Infragistics.ReportPlus.DashboardModel.MapBaseVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings;
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			MeasureView(Map, 0, 0, w, h);
		}

        protected override void ReloadData()
        {
			base.ReloadData();
			// Cleared so that a ready callback firing mid-load does not call Update until
			// ProcessData sets the flag again.
			_dataProcessed = false;
			Infragistics.ReportPlus.DataLayer.DataTableResult dataResult = ((Infragistics.ReportPlus.DataLayer.DataTableResult)WidgetWrapper.Data);

			ProcessData(dataResult);
		}

		protected virtual void ProcessData(Infragistics.ReportPlus.DataLayer.DataTableResult data)
		{
			Map.ClearLegendItems();

			// Background creation waits until the map file store reports it is ready.
			MapFileDataStore.WhenReady("", new ExecutionBlock(() => {
				Map.CreateMapBackground("WorldCountries");
			}));

			isHeatMap = settings is Infragistics.ReportPlus.DashboardModel.HeatMapVisualizationSettings;
			if (isHeatMap)
			{
				Infragistics.ReportPlus.DashboardModel.HeatMapVisualizationSettings settingsH = (Infragistics.ReportPlus.DashboardModel.HeatMapVisualizationSettings)settings;
				// Heat-map settings distinguish only the single-field form. Any other value
				// becomes LatLng, so a heat map never reaches the GeoLocation branch.
				locationType = settingsH.LocationType == Infragistics.ReportPlus.DashboardModel.DashboardHeatMapLocationType.LatLngSingleField ? Infragistics.ReportPlus.DashboardModel.DashboardMapLocationType.LatLngSingleField : Infragistics.ReportPlus.DashboardModel.DashboardMapLocationType.LatLng;
				heatMapWithMarkers = settingsH.Layers.PinsLayerEnabled == true;
			}
			else
			{
				locationType = ((Infragistics.ReportPlus.DashboardModel.MapVisualizationSettings)settings).LocationType;
			}
			if (locationType == Infragistics.ReportPlus.DashboardModel.DashboardMapLocationType.GeoLocation)
            {
				// Reached only for non-heat maps, because only that path can yield GeoLocation, so
				// this cast matches the one above.
				geoLocationColumnName = ((Infragistics.ReportPlus.DashboardModel.MapVisualizationSettings)settings).GeolocationColumnName;
			}
			// determine name, lat, and long column indexes
			if (geoLocationColumnName != null)
            {
				geoLocationColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, geoLocationColumnName);
			}

			if (settings.LatitudeLongitudeColumnName != null)
            {
				latLngSingleFieldColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, settings.LatitudeLongitudeColumnName);
			}
			if (settings.LongitudeColumnName != null && settings.LatitudeColumnName != null)
			{
				latColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, settings.LatitudeColumnName);
				lngColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, settings.LongitudeColumnName);
			}
			string seriesKeyBase = "series";
			if (settings.DisplayColumnName != null)
			{
				// For example, DisplayColumnName "Store Name" gives "series_Store_Name", to which
				// "_heat" or "_marker" is appended below.
				seriesKeyBase += "_" + settings.DisplayColumnName.Replace(" ", "_");
				labelColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, settings.DisplayColumnName);
			}

			if (settings.DisplayValueColumnName != null)
			{
				valueColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(data, settings.DisplayValueColumnName);

                //find the min and max values for marker size
                MinMaxRange valueRange = DataTableResultHelper.FindMinMax(data, valueColumnIndex, false);
				// When no range is found, the map's marker value bounds keep their previous
				// values.
				if (valueRange != null)
				{
					Map.MarkerMinValue = valueRange.Min;
					Map.MarkerMaxValue = valueRange.Max;
				}
			}

			// A heat series is built only for heat maps. A marker series is built for ordinary
			// maps, and for heat maps only when the pins layer is enabled.
			SeriesContext seriesL = isHeatMap ? new SeriesContext(seriesKeyBase + "_heat", MapSeriesType.Heat) : null;
			SeriesContext seriesM = !isHeatMap || heatMapWithMarkers == true ? new SeriesContext(seriesKeyBase + "_marker", MapSeriesType.Symbol) : null;

			// For example, "47.6;-122.3" or "47.6,-122.3" splits into latitude 47.6 and longitude
			// -122.3.
			string[] chr = new string[] { ",", ";" };
			for (int i = 0; i < data.Table.RowCount; i++)
			{
				string label = null;
				if (labelColumnIndex != -1)
				{
					label = data.Table.GetCell(i, labelColumnIndex).FormattedValue;
				}
				// Stays NaN when there is no value column or the cell is null, and the marker then
				// carries NaN as its value.
				double v = double.NaN;
				if (valueColumnIndex != -1)
				{
					object value = data.Table.GetCell(i, valueColumnIndex).Value;
					if (value != null)
					{
						v = (double)value;
					}
				}

				// Rows in GeoLocation mode are deliberately skipped, so no series receives any
				// points for them.
				if (geoLocationColumnIndex != -1 && locationType == Infragistics.ReportPlus.DashboardModel.DashboardMapLocationType.GeoLocation)
				{
					// geolocated rows are not plotted
				}
				else if (latLngSingleFieldColumnIndex != -1 && locationType == Infragistics.ReportPlus.DashboardModel.DashboardMapLocationType.LatLngSingleField)
				{
					string latAndLng = (string)data.Table.GetCell(i, latLngSingleFieldColumnIndex).Value;
					if (latAndLng != null)
					{
						string[] arr = CPStringUtility.SplitString(latAndLng, chr);

						// Values with fewer than two parts are skipped, and parts beyond the
						// second are ignored.
						if (arr.Length >= 2)
						{
							double latitude = NativeStringUtility.ConvertToDouble(arr[0]);
							double longitude = NativeStringUtility.ConvertToDouble(arr[1]);
							if (seriesM != null)
							{
								MapMarker marker = new MapMarker();
								marker.Title = label;
								marker.Subtitle = settings.DisplayValueColumnName;
								marker.Position = new LatLng(latitude, longitude);
								marker.MarkerValue = v;
								Map.AddMarkerToSeriesContext(seriesM, marker);
							}
							if (seriesL != null)
							{
								Map.AddHeatPointToSeriesContext(seriesL, new LatLng(latitude, longitude));
							}
						}
					}
				}
				else if (latColumnIndex != -1 && lngColumnIndex != -1 && locationType == Infragistics.ReportPlus.DashboardModel.DashboardMapLocationType.LatLng)
				{
					object latitude = data.Table.GetCell(i, latColumnIndex).Value;
					object longitude = data.Table.GetCell(i, lngColumnIndex).Value;
					if (latitude != null && longitude != null)
					{
						var lat = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.ToDouble(latitude);
						var lng = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility.ToDouble(longitude);
						// Rows whose coordinates do not convert to numbers are dropped rather than
						// plotted at a default position.
						if (!double.IsNaN(lat) && !double.IsNaN(lng))
						{
							if (seriesM != null)
							{
								MapMarker marker = new MapMarker();
								marker.Title = label;
								marker.Subtitle = settings.DisplayValueColumnName;
								marker.Position = new LatLng(lat, lng);
								marker.MarkerValue = v;
								Map.AddMarkerToSeriesContext(seriesM, marker);
							}
							if (seriesL != null)
							{
								Map.AddHeatPointToSeriesContext(seriesL, new LatLng(lat, lng));
							}
						}
					}
				}
			}
			
			// The heat series is added before the marker series.
			if (seriesL != null)
			{
				Map.AddSeries(seriesL);
			}
			if (seriesM != null)
			{
				Map.AddSeries(seriesM);
			}

			// When the map is not ready yet, the ready callback calls Update later, because
			// _dataProcessed is set on the next line.
			if (_browserReady)
			{
				Map.Update();
			}
			_dataProcessed = true;
		}

		public void HookupAdornerEvents(CPGeographicMap map)
		{
			// Forwards pointer positions so hover tooltips follow the cursor.
			map.AddUpdateAdornmentsHandler(new PointBoolExecutionBlock((double x, double y, bool isTouch) => {
				ShowHoverAdorners(x, y, isTouch);
			}));

			map.AddCanvasMouseLeaveHandler(new PointBoolExecutionBlock((double x, double y, bool isTouch) => {
				// Tooltips opened by a click stay visible. Only hover tooltips are scheduled for
				// clearing when the pointer leaves the canvas.
				if (_isClickTooltip == false)
				{
					StartClearInstantInteractionsTimer();
				}
			}));

			// on touch, we only do instant tooltips on touch up
			map.AddUpdateAdornmentsOnTouchUpHandler(new PointExecutionBlock((double x, double y) => {
				// Touch-up tooltips appear only in instant-hover mode, and null items are removed
				// before the adorners are built.
				if (_useInstantHoverInteractions == true)
				{
					CPList allTooltipItems = GetTooltipItemsAtPoint(x, y);
					RemoveNullTooltipObjects(allTooltipItems);
					CreateAndDisplayAdorners(allTooltipItems, x, y, true, true);
				}
			}));


		}

		/// <summary>
		/// Delegates unchanged to the base implementation.
		/// </summary>
		protected override CPList ExtractToolTipInfo(object tooltipsObject)
		{
			return base.ExtractToolTipInfo(tooltipsObject);
		}

		protected override CPList GetTooltipItemsAtPoint(double x, double y)
		{
			return base.GetTooltipItemsAtPoint(x, y);
		}
	}
}
