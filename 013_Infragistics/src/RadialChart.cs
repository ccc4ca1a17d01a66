using System.Windows.Media;
using Infragistics.Shared;

namespace Infragistics
{
	/// <summary>
	/// Polar chart whose series, stacks and trendlines live in a PolarSeriesSnapshot; every
	/// accessor casts _lastSnapshot, so CreateNewSnapshot must keep returning that type.
	/// </summary>
	public class RadialChart : ChartBase
    {
		public RadialChart(string contextId)
			: base(contextId)
		{}

		/// <summary>
		/// Stored as a user override on the snapshot rather than the resolved radiusAxisMin, which
		/// transitions copy separately.
		/// </summary>
		public float RadiusAxisMin { 
			get { return ((PolarSeriesSnapshot)_lastSnapshot).userRadiusAxisMin; }
			set { ((PolarSeriesSnapshot)_lastSnapshot).userRadiusAxisMin = value; }
		}

		public float RadiusAxisMax {
			get { return ((PolarSeriesSnapshot)_lastSnapshot).userRadiusAxisMax; }
			set { ((PolarSeriesSnapshot)_lastSnapshot).userRadiusAxisMax = value; }
		}

		/// <summary>
		/// The radius axis is numeric and the angle axis is categorical, and zooming is turned off
		/// for the polar layout.
		/// </summary>
		public override void Setup()
		{
			base.Setup();
			((PolarSeriesSnapshot)_lastSnapshot).mode = ChartAxisMode.NumericRadiusCategoryValue;
			SetZoomType(ZoomType.None);

			// Layers are added in drawing order: axis first, then series, markers, labels and
			// legend, with trendlines added last so they sit on top.
			canvas.Layers.Add(new PolarAxisLayer());
			canvas.Layers.Add(new RadialChartLayer());
			canvas.Layers.Add(new MarkerLayer());
			canvas.Layers.Add(new RadiusAxisLabelLayer());
			canvas.Layers.Add(new AngleAxisLabelLayer());
			canvas.Layers.Add(new LegendLayer());
			canvas.Layers.Add(new TrendlineLayer());
		}

		protected override SnapshotBase CreateNewSnapshot(bool setDefaults)
		{
			return new PolarSeriesSnapshot(ContextId, setDefaults);
		}

        /// <summary>
        /// Adds a series to the chart.
        /// </summary>
        /// <param name="data">The data to be graphed against the categories.  The collection items are model objects.</param>
        /// <param name="numberProperty">The name of the numberProperty to represent.  May be "Self".</param>
        /// <param name="labelProperty">The name of the labelProperty within the model object to represent.  May be "Self".</param>
        /// <param name="type">The data item type.</param>
        /// <param name="color">The 24 bit color for data lines and legend markers. The #AARRGGBB of the model's Color.</param>
        /// <param name="negativeColor">The 24 bit color for default negative items. The #AARRGGBB of the model's Color.</param>
        /// <param name="key">A string representing the data.  Store this string and reference it in UpdateItems and UnbindItems.</param>
        public void AddSeries(CPReadOnlyList data, string numberProperty, string labelProperty, CategoryDataItemType type, Color color, Color negativeColor, string key)
        {
			// Passes a null title so both overloads share one path.
			this.AddSeries(data, numberProperty, labelProperty, type, color, negativeColor, null, key);
		}

		/// <summary>
		/// Wraps the single number property in a list because AddSeriesHelper takes a list of
		/// property names.
		/// </summary>
		public void AddSeries(CPReadOnlyList data, string numberProperty, string labelProperty, CategoryDataItemType type, Color color, Color negativeColor, string title, string key)
		{
			CPList properties = new CPList();
			properties.Add(numberProperty);
			CombinedDataItemType combind = ChartsUtility.ConvertCategoryType(type);
			SeriesObject series = AddSeriesHelper(data, properties, labelProperty, null, combind, color, negativeColor, title, key);

			// A trendlinePeriod of -1 means no trendline; otherwise the trendline is recomputed
			// from the new first data column so it matches the rebound data.
			if (series.trendlinePeriod != -1) {
				series.trendlineData = TrendCalculators.ProcessTrendline((double[])series.data[0], series.trendlineType, series.trendlinePeriod);
			}
		}

        /// <summary>
        /// Adds a series to the chart.
        /// </summary>
        /// <param name="values">The y-values to be graphed against the x-values, or categories.</param>
        /// <param name="type">The category/data item type.</param>
        /// <param name="color">The 24 bit color for data lines and legend markers. The #AARRGGBB of the model's Color.</param>
        /// <param name="negativeColor">The 24 bit color for default negative items. The #AARRGGBB of the model's Color.</param>
        /// <param name="key">A string representing the data.  Store this string and reference it in UpdateItems and UnbindItems.</param>
        public void AddSeries(double[] values, object[] labels, CategoryDataItemType type, Color color, Color negativeColor, string title, string key)
		{
			CPList properties = new CPList();
			properties.Add("Values");

			CombinedDataItemType combind = ChartsUtility.ConvertCategoryType(type);

			// An empty label array is treated the same as no labels.
			if (labels != null && labels.Length == 0)
				labels = null;

			DataInfo data = DataInfo.CreateDataInfo(values, labels, _lastSnapshot.treatNullValuesAsZeroes);

            SeriesObject series = AddSeriesHelper(data, properties, combind, color, negativeColor, title, key);
			
			if (series.trendlinePeriod != -1) {
				series.trendlineData = TrendCalculators.ProcessTrendline((double[])series.data[0], series.trendlineType, series.trendlinePeriod);
			}
		}

		public void AddTrendline(string seriesKey, TrendlineType type, int period, Color color)
		{
			// A key that is missing or not a SeriesObject is ignored without error.
			SeriesObject series = ((PolarSeriesSnapshot)_lastSnapshot).seriesKeyLookup[seriesKey] as SeriesObject;

			if (series != null) {
				// Data is computed before type and period are stored, from the first data column
				// only.
				series.trendlineData = TrendCalculators.ProcessTrendline((double[])series.data[0], type, period);
				series.trendlineType = type;
				series.trendlinePeriod = period;
				series.trendlineColor = ColorUtility.ConvertToInt(color);
			}
		}

		public void AddTrendline(string seriesKey, TrendlineType type, Color color)
		{
			// Uses a default period of 7.
			AddTrendline(seriesKey, type, 7, color);
		}

		public void RemoveTrendline(string seriesKey)
		{
			SeriesObject series = ((PolarSeriesSnapshot)_lastSnapshot).seriesKeyLookup[seriesKey] as SeriesObject;

			RemoveTrendlineFromSeries(series);
		}

		public void RemoveAllTrendlines()
		{
			PolarSeriesSnapshot snapshot = (PolarSeriesSnapshot)_lastSnapshot;
			int len = snapshot.seriesList.Count;

			for (int i = 0; i < len; i++) {
				SeriesObject series = snapshot.seriesList[i] as SeriesObject;

				RemoveTrendlineFromSeries(series);
			}
		}

		/// <summary>
		/// Resets to the "no trendline" state: period -1 is the value AddSeries checks, colour -1,
		/// and empty data instead of null.
		/// </summary>
		void RemoveTrendlineFromSeries(SeriesObject series)
		{
			if (series != null) {
				series.trendlineColor = -1;
				series.trendlineData = new double[0];
				series.trendlinePeriod = -1;
			}
		}

		public void AddStackTo(string seriesKey, CPReadOnlyList data, string numberProperty, Color color, string stackKey)
		{
			AddStackTo(seriesKey, data, numberProperty, color, null, stackKey);
		}

		public void AddStackTo(string seriesKey, CPReadOnlyList data, string numberProperty, Color color, string title, string stackKey)
		{
			// Extracts only the number property; stack colour is passed again as the second colour
			// with a 0 final argument.
			DataInfo dataInfo = NativeUtility.Utility().SetData(data, numberProperty, null, null, null, null, null, null, null, _lastSnapshot.treatNullValuesAsZeroes, null);

			AddStackHelper(seriesKey, dataInfo, numberProperty, color, title, stackKey, color, 0);
		}

        /// <summary>
        /// Adds a new stack section to an existing stack series
        /// </summary>
        /// <param name="seriesKey">The existing series key.</param>
        /// <param name="stackKey">The stack key.</param>
        /// <param name="values">The y-values to be graphed against the x-values, or categories.</param>
        /// <param name="color">The 24 bit color for data lines and legend markers. The #AARRGGBB of the model's Color.</param>
        public void AddStackTo(string seriesKey, double[] values, Color color, string title, string stackKey)
		{
			AddStackHelper(seriesKey, DataInfo.CreateDataInfo(values, null, _lastSnapshot.treatNullValuesAsZeroes), "Values", color, title, stackKey, color, 0);
		}

        public void RemoveStack(string seriesKey, string stackKey)
		{
			RemoveStackHelper(seriesKey, stackKey);
		}

        public void ClearStacks(string seriesKey)
		{
			ClearStacksHelper(seriesKey);
		}

		/// <summary>
		/// Maps a point to a category slice. It returns -1 when the snapshot is null or the point
		/// lies outside the ring between innerExtent*radius and radius. For example, with radius
		/// 100 and innerExtent 0.5, only distances from 50 to 100 match.
		/// </summary>
		public override int ResolveCategoryIndex(NativePoint point)
		{
			int itemIndex = -1;
			PolarSeriesSnapshot snapshot = (PolarSeriesSnapshot)_lastSnapshot;

			if (snapshot != null) {
				float angle = ChartsUtility.GetAngleFromCenter(snapshot.centerX, snapshot.centerY, point.X, point.Y);
				float dist = ChartsUtility.DistanceBetweenPoints(snapshot.centerX, snapshot.centerY, point.X, point.Y);

				if (dist >= snapshot.innerExtent * snapshot.radius && dist <= snapshot.radius) {
					// The angle divided by the angular size of one category gives the slice. For
					// example, an angle of 95 with itemSize 30 gives slice 3.
					itemIndex = (int)(angle / snapshot.itemSize);
				}
			}

			return itemIndex;
		}

		/// <summary>
		/// Returns one tooltip item per data column of each series at the category under (x, y), or
		/// an empty list when no category is hit.
		/// </summary>
		public override CPList GetItemsAtPoint(float x, float y)
		{
			PolarSeriesSnapshot snapshot = (PolarSeriesSnapshot)_lastSnapshot;
			CPList items = new CPList();
			NativePoint point = new NativePoint(x, y);
            int itemIndex = ResolveCategoryIndex(point);

            if (itemIndex < 0)
                return items;

            // Formatting settings are read once, outside the loops, and every value uses the
            // primary axis value format.
            CPMKFormattingType valueFormatting = snapshot.primaryAxisValueFormatMKFormatting;
            FormatSettingsNegativeNumberMode negativeMode = snapshot.primaryAxisValueFormatNegativeMode;
            FormatSettingsNumberType numberType = snapshot.primaryAxisValueFormatType;
            int fractionDigits = snapshot.primaryAxisValueFormatFractionDigits;
            string currencySymbol = snapshot.primaryAxisValueFormatCurrencySymbol;
            bool showGroupingSeparator = snapshot.primaryAxisValueFormatShowGroupingSeparator;
            string valueLocale = snapshot.primaryAxisValueFormatLocale;

            int num = snapshot.seriesList.Count;
			for (int i = 0; i < num; i++) {
				SeriesObject series = (SeriesObject)snapshot.seriesList[i];
				int dataCount = series.data.Count;
				for (int j = 0; j < dataCount; j++) {
					TooltipItem item = new TooltipItem();

                    // Falls back to the first colour when a column has no colour of its own.
                    item.color = j < series.colors.Length ? series.colors[j] : series.colors[0];

                    item.value = snapshot.ValueForItem(itemIndex, i, j);

                    item.valueLabel = item.valueFormatted = ChartsUtility.LabelForValue(item.value, valueFormatting, negativeMode, numberType, fractionDigits, showGroupingSeparator, currencySymbol, valueLocale);
                    item.point = GetPointAt(itemIndex, j, series.key);
					item.bounds = GetItemBounds(itemIndex, series.key, j);
					item.seriesKey = series.key;
					item.propertyNames = ArrayUtility.CopyCPList(series.propertyNames);
					item.seriesType = series.type;
					item.index = itemIndex;
					item.numberOfStacks = 0;
					item.title = series.title;

					// Stack items are keyed by stack key and range or financial items by property
					// name, so the tooltip names the part rather than the whole series.
					if (series.IsStackSeries()) {
						item.seriesKey = (string)series.stackKeys[j];
						item.numberOfStacks = series.stackKeys.Count;
					}
					else if (series.IsFinancialSeries() || series.IsRangeSeries()) {
						item.seriesKey = (string)series.propertyNames[j];
					}

					items.Add(item);
				}
			}

			return items;
		}

		/// <summary>
		/// Tells the base class to convert NaN data.
		/// </summary>
		protected override bool ConvertNanData()
		{
			return true;
		}

        /// <summary>
        /// Starts the from-snapshot on the target axis ranges so that, when the chart had no
        /// series, the axes do not animate from stale or default bounds.
        /// </summary>
        protected override void InitializeTransitionFromEmptySeriesList(SeriesSnapshotBase fromSnapshot, SeriesSnapshotBase toSnapshot)
        {
            base.InitializeTransitionFromEmptySeriesList(fromSnapshot, toSnapshot);

            PolarSeriesSnapshot from = (PolarSeriesSnapshot)fromSnapshot;
            PolarSeriesSnapshot to = (PolarSeriesSnapshot)toSnapshot;

            from.radiusAxisMin = to.radiusAxisMin;
            from.radiusAxisMax = to.radiusAxisMax;
            from.angleAxisMin = to.angleAxisMin;
            from.angleAxisMax = to.angleAxisMax;
        }
	}
}
