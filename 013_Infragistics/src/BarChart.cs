using WColor = System.Windows.Media.Color;

namespace Infragistics
{
	/// <summary>
	/// A Category Y chart. This is the same as a bar chart if it were rotated. The top and bottom axes are numeric axes.
	/// </summary>
	public class BarChart : CategoryChartBase
	{
		/// <summary>
		/// Creates a new bar chart.
		/// </summary>
		/// <param name="contextId">The context id of the series.</param>
		public BarChart(string contextId):base(contextId){}

		/// <summary>
		/// Setup the chart
		/// </summary>
		public override void Setup()
		{
			base.Setup();

			((SeriesSnapshot) _lastSnapshot).mode = ChartAxisMode.CategoryYNumericX;
			SetZoomType(ZoomType.HorizontalScrollOnly);

			// Layers are drawn in the order added, so grid lines and axes sit under the bars, and
			// titles, markers and the legend sit on top.
			canvas.Layers.Add(new XMajorAxisLinesLayer());
			canvas.Layers.Add(new AxisLineLayer());
            canvas.Layers.Add(new CategoryYAxisLayer());
            
            canvas.Layers.Add(new NumericXAxisLayer(XAxisLocation.Top));
            canvas.Layers.Add(new NumericXAxisLayer(XAxisLocation.Bottom));
            canvas.Layers.Add(new BarChartLayer());
            canvas.Layers.Add(new TrendlineLayer());
            canvas.Layers.Add(new XAxisTitleLayer(XAxisLocation.Top));
            canvas.Layers.Add(new XAxisTitleLayer(XAxisLocation.Bottom));
            canvas.Layers.Add(new YAxisTitleLayer(YAxisLocation.Left));
            canvas.Layers.Add(new YAxisTitleLayer(YAxisLocation.Right));
            canvas.Layers.Add(new BarTextMarkerLayer());
            canvas.Layers.Add(new LegendLayer());
		}

		/// <summary>
		/// If not NaN, this overrides the minimum of the top axis.
		/// </summary>
		public double TopAxisMin
		{
			set => ((SeriesSnapshot) _lastSnapshot).userTopMin = value;
			get => ((SeriesSnapshot) _lastSnapshot).userTopMin;
		}

		/// <summary>
		/// If not NaN, this overrides the maximum of the top axis.
		/// </summary>
		public double TopAxisMax
		{
			set => ((SeriesSnapshot) _lastSnapshot).userTopMax = value;
			get => ((SeriesSnapshot) _lastSnapshot).userTopMax;
		}

		/// <summary>
		/// If not NaN, this overrides the minimum of the bottom axis.
		/// </summary>
		public double BottomAxisMin
		{
			set => ((SeriesSnapshot) _lastSnapshot).userBottomMin = value;
			get => ((SeriesSnapshot) _lastSnapshot).userBottomMin;
		}

		/// <summary>
		/// If not NaN, this overrides the maximum of the bottom axis.
		/// </summary>
		public double BottomAxisMax
		{
			set => ((SeriesSnapshot) _lastSnapshot).userBottomMax = value;
			get => ((SeriesSnapshot) _lastSnapshot).userBottomMax;
		}

		/// <summary>
		/// Gets or sets the TopXAxisIsLogarithmic, which if true, makes the main numeric axis a log axis.
		/// </summary>
		public bool TopXAxisIsLogarithmic
		{
			set => ((SeriesSnapshot) _lastSnapshot).xAxisTopIsLogarithmic = value;
			get => ((SeriesSnapshot) _lastSnapshot).xAxisTopIsLogarithmic;
		}

		/// <summary>
		/// Gets or sets the TopXAxisLogBase.
		/// </summary>
		/// <value>The TopXAxisLogBase.</value>
		public float TopXAxisLogBase
		{
			set
			{
				// Bases of 1 or less are ignored and the previous base is kept, because such a
				// base cannot define a log scale.
				if (value > 1)
				{
					((SeriesSnapshot) _lastSnapshot).xAxisTopLogBase = value;
				}
			}
			get => ((SeriesSnapshot) _lastSnapshot).xAxisTopLogBase;
		}

		/// <summary>
		/// Gets or sets the BottomXAxisIsLogarithmic, which if true, makes the main numeric axis a log axis.
		/// </summary>
		public bool BottomXAxisIsLogarithmic
		{
			set => ((SeriesSnapshot) _lastSnapshot).xAxisBottomIsLogarithmic = value;
			get => ((SeriesSnapshot) _lastSnapshot).xAxisBottomIsLogarithmic;
		}

		/// <summary>
		/// Gets or sets the BottomXAxisLogBase.
		/// </summary>
		/// <value>The BottomXAxisLogBase.</value>
		public float BottomXAxisLogBase
		{
			set
			{
				// Same rule as the top axis: bases of 1 or less are ignored.
				if (value > 1)
				{
					((SeriesSnapshot) _lastSnapshot).xAxisBottomLogBase = value;
				}
			}
			get => ((SeriesSnapshot) _lastSnapshot).xAxisBottomLogBase;
		}
		
		/// <summary>
		/// Gets or sets a value indicating the y-axis label horizontal alignment.
		/// </summary>
		/// <value>The Y-axis label horizontal alignment.</value>
		public TextHorizontalAlignment YAxisLabelHorizontalAlignment
		{
			set => ((SeriesSnapshot) _lastSnapshot).yAxisLabelHorizontalAlignment = value;
			get => ((SeriesSnapshot) _lastSnapshot).yAxisLabelHorizontalAlignment;
		}
 
        /// <summary>
        /// Given a position for a mouse or tap point, return the index of the category whose bounds that the point falls within.
        /// </summary>
        /// <param name="point">The point.</param>
        /// <returns>A category index where -1 is outside the limits of all categories.</returns>
        public override int ResolveCategoryIndex(NativePoint point)
        {
            var result = -1;
            var buddySnapshot = (SeriesSnapshot) _lastSnapshot;

            if (buddySnapshot != null)
            {
                var minX = buddySnapshot.canvasFrameX;
                var maxX = minX + buddySnapshot.canvasFrameWidth;

                var minY = buddySnapshot.canvasFrameY;
                var maxY = minY + buddySnapshot.canvasFrameHeight;

                // Points on the right or bottom edge are outside the frame, so those limits are
                // exclusive.
                if (point.X >= minX && point.X < maxX && point.Y >= minY && point.Y < maxY)
                {
                    // The distance is measured from the bottom of the frame, so categories are
                    // indexed upward from the bottom.
                    result = buddySnapshot.CalculateIndexForPosition(maxY - point.Y);
                }
            }

            return result;
        }

        /// <summary>
        /// Gets the bounds of the item at the given index in the given series.
        /// </summary>
        /// <param name="index">The category index of the item.</param>
        /// <param name="seriesKey">The key of the series.</param>
        /// <param name="stackIndex">The index within the stack.</param>
        /// <returns>The item bounds, or an empty rectangle when the item is not found.</returns>
        public override NativeRect GetItemBounds(int index, string seriesKey, int stackIndex)
        {
            var snapshot = (SeriesSnapshotBase) _lastSnapshot;
            if (snapshot != null)
            {
                var path = GetItemPath(index, seriesKey);
                // An unknown series index falls through to an empty rectangle.
                if (path.seriesIndex < ((System.Collections.Generic.List<object>)snapshot.seriesList).Count)
                {
                    var online = new ItemLayoutInfo();
                    // The index is adjusted for the value interval so that it points at the
                    // combined slot.
                    var   actualIndex           = snapshot.AdjustIndexForInterval(index);
                    // Clustered values are combined only when intervals group more than one value
                    // and combining is turned on.
                    bool combine = snapshot.valueInterval > 1 && snapshot.combineClusteredValues;
                    var seriesObject = (SeriesObject)((System.Collections.Generic.List<object>)snapshot.seriesList)[path.seriesIndex];
                    snapshot.CalculateCategoryValueBounds(online, actualIndex, path.seriesIndex, stackIndex,
                        path.sideBySideIndex, seriesObject, combine ? 1 : 0);
                    // Only Y is offset by the frame origin; X is used as calculated.
                    return new NativeRect(online.boundsX, snapshot.canvasFrameY + online.boundsY, online.boundsWidth, online.boundsHeight);
                }
            }

            return new NativeRect(0, 0, 0, 0);
        }

 		/// <summary>
		/// Adds a category series to the chart. 
		/// </summary>
		/// <param name="data">The data items for the series.</param>
		/// <param name="numberProperty">The property holding the value of each item.</param>
		/// <param name="labelProperty">The property holding the label of each item.</param>
		/// <param name="type">Type of display for the series.</param>
		/// <param name="color">Color of the series.</param>
		/// <param name="xLocation">Which x axis the series is attached to.</param>
		/// <param name="key">Key of the series for look up.</param>
		/// <exception cref="System.Exception">Thrown on inconsistent params.</exception>
		public void AddSeries(CPReadOnlyList data, string numberProperty, string labelProperty, CategoryDataItemType type,
			WColor color,
			XAxisLocation xLocation, string key)
		{
			// The same color is used for fill and stroke, and the series is always attached to the
			// left Y axis.
			AddCategorySeries(data, numberProperty, labelProperty, type, color, color, xLocation,
				YAxisLocation.Left, null, key);
		}

		/// <summary>
		/// Adds a category series to the chart. 
		/// </summary>
		/// <param name="data">The data items for the series.</param>
		/// <param name="numberProperty">The property holding the value of each item.</param>
		/// <param name="labelProperty">The property holding the label of each item.</param>
		/// <param name="type">Type of display for the series.</param>
		/// <param name="color">Color of the series.</param>
		/// <param name="xLocation">Which x axis the series is attached to.</param>
		/// <param name="title">The title.</param>
		/// <param name="key">Key of the series for look up.</param>
		/// <exception cref="System.Exception">Thrown on inconsistent params.</exception>
		public void AddSeries(CPReadOnlyList data, string numberProperty, string labelProperty, CategoryDataItemType type,
			WColor color,
			XAxisLocation xLocation, string title, string key)
		{
			AddCategorySeries(data, numberProperty, labelProperty, type, color, color, xLocation,
				YAxisLocation.Left, title, key);
		}

		/// <summary>
		/// Adds a category series to the chart. 
		/// </summary>
		/// <param name="data">The data for the series.</param>
		/// <param name="labels">Label for a given index.</param>
		/// <param name="type">Type of display for the series.</param>
		/// <param name="color">Color of the series.</param>
		/// <param name="yLocation">Which y axis the series is attached to.</param>
		/// <param name="title">The title.</param>
		/// <param name="key">Key of the series for look up.</param>
		/// <exception cref="System.Exception">Thrown on inconsistent params.</exception>
		public void AddSeries(double[] data, object[] labels, CategoryDataItemType type,
			WColor color, YAxisLocation yLocation, string title, string key)
		{
			// Markers are shown, the stroke color matches the fill, and the stroke width is zero.
			AddSeries(data, labels, type, color, yLocation, false, title, key, color, 0);
		}

		/// <summary>
		/// Adds a category series to the chart. Unlike other axis type series, Series that are attached to a category axis, does not know the positions of the categories ahead of time, so the framework is unable to validate that the data is correct.
		/// </summary>
		/// <param name="data">The data for the series.</param>
		/// <param name="labels">Label for a given index. (Some element types ignore this. e.g. scatter charts)</param>
		/// <param name="type">Type of display for the series.</param>
		/// <param name="color">Color of the series.</param>
		/// <param name="yLocation">Which y axis that the category series is attached to (must be a CategoryYAxis).</param>
		/// <param name="hideMarkers">Whether to hide markers where they show by default for a given category series type and mode. This flag has no effect for non-scatter charts.</param>
		/// <param name="title">Name of the series.</param>
		/// <param name="key">Key of the series for look up.</param>
		/// <param name="strokeColor">Stroke color of the series.</param>
		/// <param name="strokeWidth">Stroke width of the series.</param>
		/// <exception cref="System.Exception">Thrown on inconsistent params.</exception>
		public void AddSeries(double[] data, object[] labels, CategoryDataItemType type,
			WColor color, YAxisLocation yLocation, bool hideMarkers, string title, string key, WColor strokeColor,
			float strokeWidth)
		{
			var itemType = ChartsUtility.ConvertCategoryType(type);
			var schema = new CPList();
			schema.Add("Values");
			// An empty label array is treated as no labels at all.
			if (labels != null && labels.Length == 0)
			{
				labels = null;
			}

			var buddy = AddSeriesHelper(DataInfo.CreateDataInfo(data, labels, _lastSnapshot.treatNullValuesAsZeroes),
				schema, itemType, color, color, title, key);
			// This overload always attaches the series to the bottom X axis.
			buddy.xLocation = XAxisLocation.Bottom;
			buddy.yLocation = yLocation;

			// A trendline period of -1 means no trendline; any other value computes one from the
			// first data array.
			if (buddy.trendlinePeriod != -1)
			{
				buddy.trendlineData = TrendCalculators.ProcessTrendline(((double[]) buddy.data[0]), buddy.trendlineType,
					buddy.trendlinePeriod);
			}

			buddy.hideMarkers = hideMarkers;
			// Only the first stroke color is set; this overload's series has one value column.
			buddy.strokeColors[0] = ColorUtility.ConvertToInt(strokeColor);
			buddy.strokeWidth = strokeWidth;
		}
	}
}
