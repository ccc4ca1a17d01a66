/*
 * Plots series of numeric X against numeric Y as plain points, points joined by lines, or bubbles
 * sized by a radius value. Every property reads or writes a field on `_lastSnapshot`, cast to
 * `ScatterSeriesSnapshot` or `SeriesSnapshot`, so all chart settings live in that snapshot.
 * `Setup` fixes the axis mode and zoom type and builds the canvas layer stack. The `AddSeries`
 * overloads narrow down to two full forms, one for a bound list with named properties and one for
 * raw double arrays, and both hand off to `AddSeriesHelper`. `GetItemsAtPoint` relies on
 * `FindClosestItem`, which scans every point of every series in screen coordinates.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using Infragistics.Shared;
using Infragistics;

namespace Infragistics
{		
	public class ScatterChart : CartesianChartBase
	{
		/// <summary>
		/// Smallest hit radius used by `GetItemsAtPoint`, in the same units as the positions from
		/// `CalculateHorizontalValuePosition`; a marker with radius 5 can still be hit from 44
		/// away.
		/// </summary>
		public const float HIT_TEST_MIN_RADIUS = 44.0f;

		public ScatterChart(string contextId) : base(contextId)
		{
		}

		/// <summary>
		/// When true, `FindClosestItem` maps each raw radius value from the snapshot's min/max
		/// radius values onto the `MinBubbleRadius`..`MaxBubbleRadius` range; when false, the raw
		/// value is used directly as the outline radius.
		/// </summary>
		public bool UseRadiusScale
		{
			get
			{
				// `CreateNewSnapshot` builds a `ScatterSeriesSnapshot`, which this cast needs; any
				// other snapshot type throws `InvalidCastException`.
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				return snapshot.useRadiusScale;
			}
			set
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				snapshot.useRadiusScale = value;
			}
		}

		public float MinBubbleRadius
		{
			get
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				return snapshot.minBubbleRadius;
			}
			set
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				snapshot.minBubbleRadius = value;
			}
		}

		public float MaxBubbleRadius
		{
			get
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				return snapshot.maxBubbleRadius;
			}
			set
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				snapshot.maxBubbleRadius = value;
			}
		}

		/// <summary>
		/// The X axis properties read and write only the bottom-axis fields of the snapshot; the
		/// top axis has no setting here.
		/// </summary>
		public bool XAxisIsLogarithmic
		{
			get
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				return snapshot.xAxisBottomIsLogarithmic;
			}
			set
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				snapshot.xAxisBottomIsLogarithmic = value;
			}
		}

		public float XAxisLogBase
		{
			get
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				return snapshot.xAxisBottomLogBase;
			}
			set
			{
				// A base of 1 or less has no usable logarithm, so such values are dropped
				// silently, with no exception, and the previous base is kept.
				if (value > 1.0f)
				{
					SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
					snapshot.xAxisBottomLogBase = value;
				}
			}
		}

		public bool YAxisIsLogarithmic
		{
			get
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				return snapshot.yAxisLeftIsLogarithmic;
			}
			set
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				snapshot.yAxisLeftIsLogarithmic = value;
			}
		}

		public float YAxisLogBase
		{
			get
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				return snapshot.yAxisLeftLogBase;
			}
			set
			{
				// Same rule as `XAxisLogBase`: a base of 1 or less is ignored without error.
				if (value > 1.0f)
				{
					SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
					snapshot.yAxisLeftLogBase = value;
				}
			}
		}

		/// <summary>
		/// User-set axis bounds are only stored here; how they combine with the data range is
		/// decided by the snapshot.
		/// </summary>
		public double XAxisMax
		{
			get
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				return snapshot.userBottomMax;
			}
			set
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				snapshot.userBottomMax = value;
			}
		}

		public double XAxisMin
		{
			get
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				return snapshot.userBottomMin;
			}
			set
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				snapshot.userBottomMin = value;
			}
		}

		public double YAxisMax
		{
			get
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				return snapshot.userLeftMax;
			}
			set
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				snapshot.userLeftMax = value;
			}
		}

		public double YAxisMin
		{
			get
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				return snapshot.userLeftMin;
			}
			set
			{
				SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
				snapshot.userLeftMin = value;
			}
		}

		/// <summary>
		/// The four radius format settings are stored on the snapshot for whatever code formats
		/// bubble radius values.
		/// </summary>
		public Infragistics.FormatSettingsNumberType RadiusValueFormatType
		{
			get
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				return snapshot.radiusValueFormatType;
			}
			set
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				snapshot.radiusValueFormatType = value;
			}
		}

		public string RadiusValueCurrencySymbol
		{
			get
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				return snapshot.radiusValueCurrencySymbol;
			}
			set
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				snapshot.radiusValueCurrencySymbol = value;
			}
		}

		public Infragistics.FormatSettingsNegativeNumberMode RadiusValueNegativeNumberMode
		{
			get
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				return snapshot.radiusValueNegativeNumberMode;
			}
			set
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				snapshot.radiusValueNegativeNumberMode = value;
			}
		}

		public string RadiusValueFormatLocale
		{
			get
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				return snapshot.radiusValueFormatLocale;
			}
			set
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				snapshot.radiusValueFormatLocale = value;
			}
		}

		/// <summary>
		/// Legend titles are stored on the scatter snapshot and are only passed through here.
		/// </summary>
		public string LegendItemsTitle
		{
			get
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				return snapshot.legendItemsTitle;
			}
			set
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				snapshot.legendItemsTitle = value;
			}
		}

		public string LegendSizeScaleTitle
		{
			get
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				return snapshot.legendSizeScaleTitle;
			}
			set
			{
				ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
				snapshot.legendSizeScaleTitle = value;
			}
		}

		#region Methods

		/// <summary>
		/// `base.Setup` runs first, so `_lastSnapshot` and `canvas` set up there can be used by the
		/// lines below.
		/// </summary>
		public override void Setup()
		{
			base.Setup();

			// Scatter charts use numeric values on both axes
			((ScatterSeriesSnapshot)_lastSnapshot).mode = ChartAxisMode.NumericYNumericX;

			// Software & hardware zooming are both enabled for scatter charts
			SetZoomType(ZoomType.SoftwareAndHardwareZoom);

			// Prepare the layers for this chart.
			canvas.Layers.Add(new YMajorAxisLinesLayer());
			// Layers go into `canvas.Layers` in this sequence: grid lines, axis line, axis labels
			// on all four sides, plotted points, titles, legend, crosshairs, annotations. Moving
			// an `Add` changes its position in that list.
			canvas.Layers.Add(new XMajorAxisLinesLayer());
			canvas.Layers.Add(new AxisLineLayer());
			canvas.Layers.Add(new NumericXAxisLayer(XAxisLocation.Top));
			canvas.Layers.Add(new NumericXAxisLayer(XAxisLocation.Bottom));
			canvas.Layers.Add(new NumericYAxisLayer(YAxisLocation.Left));
			canvas.Layers.Add(new NumericYAxisLayer(YAxisLocation.Right));
			canvas.Layers.Add(new ScatterChartLayer());
			canvas.Layers.Add(new XAxisTitleLayer(XAxisLocation.Top));
			canvas.Layers.Add(new XAxisTitleLayer(XAxisLocation.Bottom));
			canvas.Layers.Add(new YAxisTitleLayer(YAxisLocation.Left));
			canvas.Layers.Add(new YAxisTitleLayer(YAxisLocation.Right));
			canvas.Layers.Add(new ScatterLegendLayer());
			canvas.Layers.Add(new CrosshairsAdornment());
			canvas.Layers.Add(new AxisAnnotationsLayer());

			// setup the zoom controls
			SetScrollViewMaximum(25.0f);
			SetAlwaysBounceVertical(false);
		}

		/// <summary>
		/// Every snapshot cast in this class relies on this override returning a
		/// `ScatterSeriesSnapshot`.
		/// </summary>
		protected override SnapshotBase CreateNewSnapshot(bool setDefaults)
		{
			ScatterSeriesSnapshot snapshot = new ScatterSeriesSnapshot(ContextId, setDefaults);
			return snapshot;
		}

		/// <summary>
		/// `connectWithLines` picks `ScatterLine` or `Scatter`; there is no radius or label
		/// property, axes default to bottom and left, and the title is null.
		/// </summary>
		public void AddSeries(CPReadOnlyList data, string xValueProperty, string yValueProperty, bool connectWithLines, Color color, string key)
		{
			ScatterDataItemType type = connectWithLines ? ScatterDataItemType.ScatterLine : ScatterDataItemType.Scatter;
			this.AddSeries(data, xValueProperty, yValueProperty, null, null, type, color, XAxisLocation.Bottom, YAxisLocation.Left, null, key);
		}

		public void AddSeries(CPReadOnlyList data, string xValueProperty, string yValueProperty, bool connectWithLines, Color color, string title, string key)
		{
			ScatterDataItemType type = connectWithLines ? ScatterDataItemType.ScatterLine : ScatterDataItemType.Scatter;
			this.AddSeries(data, xValueProperty, yValueProperty, null, null, type, color, XAxisLocation.Bottom, YAxisLocation.Left, title, key);
		}

		/// <summary>
		/// Passing a radius property name makes the series a `Bubble` series on the bottom and left
		/// axes.
		/// </summary>
		public void AddSeries(CPReadOnlyList data, string xValueProperty, string yValueProperty, string radiusValueProperty, Color color, string key)
		{
			this.AddSeries(data, xValueProperty, yValueProperty, radiusValueProperty, null, ScatterDataItemType.Bubble, color, XAxisLocation.Bottom, YAxisLocation.Left, null, key);
		}

		public void AddSeries(CPReadOnlyList data, string xValueProperty, string yValueProperty, string radiusValueProperty, Color color, string title, string key)
		{
			this.AddSeries(data, xValueProperty, yValueProperty, radiusValueProperty, null, ScatterDataItemType.Bubble, color, XAxisLocation.Bottom, YAxisLocation.Left, title, key);
		}

		public void AddSeries(CPReadOnlyList data, string xValueProperty, string yValueProperty, string radiusValueProperty, string labelProperty, ScatterDataItemType type, Color color, XAxisLocation xLocation, YAxisLocation yLocation, string key)
		{
			this.AddSeries(data, xValueProperty, yValueProperty, radiusValueProperty, labelProperty, type, color, xLocation, yLocation, null, key);
		}

		/// <summary>
		/// A null radius property gives the names X, Y; any other value adds the radius as a third.
		/// `FindClosestItem` reads `series.data` by index 0, 1, 2 in that same order.
		/// </summary>
		public void AddSeries(CPReadOnlyList data, string xValueProperty, string yValueProperty, string radiusValueProperty, string labelProperty, ScatterDataItemType type, Color color, XAxisLocation xLocation, YAxisLocation yLocation, string title, string key)
		{
			int numProperties = radiusValueProperty != null ? 3 : 2;
				CPList propertyNames = new CPList();
				propertyNames.Add(xValueProperty);
				propertyNames.Add(yValueProperty);
				if (numProperties == 3)
				{
					propertyNames.Add(radiusValueProperty);
				}
				CombinedDataItemType combinedType = ChartsUtility.ConvertScatterType(type);
				Color labelsColor = ColorUtility.ConvertToNative(0x00000000); // transparent
				SeriesObject series;
				series = this.AddSeriesHelper(data, propertyNames, labelProperty, null, combinedType, color, labelsColor, title, key);
				// Axis locations are set on the `SeriesObject` returned by the helper, after it
				// has been created.
				series.yLocation = yLocation;
				series.xLocation = xLocation;
		}

		/// <summary>
		/// The empty radius array makes the full overload treat the series as having only X and Y.
		/// </summary>
		public void AddSeries(double[] xValues, double[] yValues, bool connectWithLines, Color color, string title, string key)
		{
			double[] radiusValues = new double[0];
			object[] labels = new object[0];
			ScatterDataItemType type = connectWithLines ? ScatterDataItemType.ScatterLine : ScatterDataItemType.Scatter;
			this.AddSeries(xValues, yValues, radiusValues, labels, type, color, XAxisLocation.Bottom, YAxisLocation.Left, title, key);
		}

		public void AddSeries(double[] xValues, double[] yValues, double[] radiusValues, Color color, string title, string key)
		{
			object[] labels = new object[0];
			this.AddSeries(xValues, yValues, radiusValues, labels, ScatterDataItemType.Bubble, color, XAxisLocation.Bottom, YAxisLocation.Left, title, key);
		}

		public void AddSeries(double[] xValues, double[] yValues, double[] radiusValues, object[] labels, ScatterDataItemType type, Color color, XAxisLocation xLocation, YAxisLocation yLocation, string title, string key)
		{
			this.AddSeries(xValues, yValues, radiusValues, labels, type, color, xLocation, yLocation, false, title, key);
		}

		public void AddSeries(double[] xValues, double[] yValues, double[] radiusValues, object[] labels, ScatterDataItemType type, Color color, XAxisLocation xLocation, YAxisLocation yLocation, bool hideMarkers, string title, string key)
		{
			// Whether a radius array exists is decided by its length alone; an empty array gives
			// two property names. A null array throws `NullReferenceException` when `Length` is
			// read.
			int numProperties = radiusValues.Length != 0 ? 3 : 2;
				CPList propertyNames = new CPList();
				propertyNames.Add("X");
				propertyNames.Add("Y");
				if (numProperties == 3)
				{
					propertyNames.Add("Radius");
				}
				CombinedDataItemType combinedType = ChartsUtility.ConvertScatterType(type);
				Color labelsColor = ColorUtility.ConvertToNative(0x00000000); // transparent
				SeriesObject series;
				// The arrays are packed into a `DataInfo` under the fixed property names,
				// honouring the snapshot's `treatNullValuesAsZeroes` setting.
				series = this.AddSeriesHelper(DataInfo.CreateDataInfo(xValues, yValues, radiusValues, labels, _lastSnapshot.treatNullValuesAsZeroes), propertyNames, combinedType, color, labelsColor, title, key);
				series.yLocation = yLocation;
				series.xLocation = xLocation;
				// `hideMarkers` is set only on this array path; the list-based path leaves it
				// unchanged.
				series.hideMarkers = hideMarkers;
		}

		/// <summary>
		/// The result holds zero or one item: the best hit found within `HIT_TEST_MIN_RADIUS`.
		/// </summary>
		public override CPList GetItemsAtPoint(float x, float y)
		{
			CPList result = new CPList();
			TooltipItem nearestItem = FindClosestItem(x, y, HIT_TEST_MIN_RADIUS);
			if (nearestItem != null)
				result.Add(nearestItem);
			return result;
		}


		/// <summary>
		/// Walks every point of every series and keeps a single best hit. A point counts if the
		/// touch is within the larger of its drawn radius and `minRadius`. Points actually under
		/// their outline beat nearer points that only fall in the wider ring. Returns null when
		/// nothing is in range.
		/// </summary>
		public TooltipItem FindClosestItem(float x, float y, float minRadius)
		{
			ScatterSeriesSnapshot snapshot = (ScatterSeriesSnapshot)_lastSnapshot;
			int seriesCount = snapshot.seriesList.Count;
			double minInHitRadiusDist = double.PositiveInfinity;
			bool hitABubble = false;
			TooltipItem closestPoint = null;
			for (int i = 0; i < seriesCount; i++)
			{
				SeriesObject series = (SeriesObject)snapshot.seriesList[i];
				double[] xValues = (double[])series.data[0];
				double[] yValues = (double[])series.data[1];
				// Only bubble series carry a radius array at `data[2]`; for other types it stays
				// null and is never indexed.
				double[] radiusValues = series.type == CombinedDataItemType.Bubble ? (double[])series.data[2] : null;
				for (int j = 0; j < xValues.Length; j++)
				{
					// Data values are turned into screen positions using the axis each series is
					// bound to, so the touch point and the points are compared in the same space.
					double xPos = snapshot.CalculateHorizontalValuePosition(xValues[j], series.xLocation);
					double yPos = snapshot.CalculateVerticalValuePosition(yValues[j], series.yLocation);
					double outlineRadius = 0.0;
					// `tooltipRadius` stays NaN for non-bubble points. For bubbles it keeps the
					// raw data value even when `outlineRadius` is rescaled below.
					double tooltipRadius = double.NaN;
					if (series.type == CombinedDataItemType.Bubble)
					{					
						outlineRadius = tooltipRadius = radiusValues[j];
						//Checking if useRadiusScale bool is set to true if it is we calculate the linear size to be set as a the radius
						if (snapshot.useRadiusScale)
						{
							outlineRadius = CPMathUtility.GetLinearSize(snapshot.minRadiusValue, snapshot.maxRadiusValue, snapshot.minBubbleRadius, snapshot.maxBubbleRadius, outlineRadius);
						}
					}
					else
					{
						outlineRadius = snapshot.markerRadius;
					}
					// Squared distance is used against squared radii, which avoids a square root.
					// A touch 3 across and 4 down gives delta 25.
					double delta = (x - xPos) * (x - xPos) + (y - yPos) * (y - yPos);
					// With marker radius 6 and `minRadius` 44 the hit ring is 44; a bubble drawn
					// at radius 60 uses 60.
					double minRadiusDelta = Math.Max(outlineRadius, minRadius);
					if (delta <= minRadiusDelta * minRadiusDelta)
					{
						bool inOutlineRadius = (delta <= outlineRadius * outlineRadius);
						// After any point has been hit inside its outline, points reached only
						// through the wider `minRadius` ring are skipped.
						if (!hitABubble || inOutlineRadius)
						{
							// A candidate replaces the current best if it is the first hit inside
							// an outline, or is closer, or ties on distance with a smaller
							// outline. Example: a marker 30 away (delta 900, outline 5) loses to a
							// bubble of radius 40 that is 35 away (delta 1225), because only the
							// bubble's outline contains the touch.
							if ((!hitABubble && inOutlineRadius)
								|| (delta < minInHitRadiusDist)
								|| ((delta == minInHitRadiusDist) && 
									((closestPoint == null)
									 || (outlineRadius < closestPoint.radius))))
							{
								closestPoint = new TooltipItem();
								closestPoint.index = j;
								closestPoint.x = xValues[j];
								closestPoint.y = yValues[j];
								closestPoint.radius = tooltipRadius;
								// The tooltip colour is the first entry in the series colour list.
								closestPoint.color = series.colors[0];
								closestPoint.point = new NativePoint((float)xPos, (float)yPos);
								// Bounds form a square centred on the point, with side 2 ×
								// `outlineRadius`; it is empty for a zero radius.
								closestPoint.bounds = new NativeRect((float)(xPos - outlineRadius), (float)(yPos - outlineRadius), (float)outlineRadius * 2, (float)outlineRadius * 2);
								closestPoint.seriesKey = series.key;
								// The tooltip gets its own copy of the property name list rather
								// than a reference to the series list.
								closestPoint.propertyNames = ArrayUtility.CopyCPList(series.propertyNames);
								closestPoint.seriesType = series.type;
								closestPoint.seriesIndex = i;
								// Recording whether this hit was inside its outline controls which
								// later points may still replace it.
								hitABubble = inOutlineRadius;
								minInHitRadiusDist = delta;
							}
						}
					}
				}
			}
			return closestPoint;
		}

		/// <summary>
		/// After the base transition setup, scatter-specific starting data is prepared for series
		/// in the from snapshot.
		/// </summary>
		public override void InitializeSnapshotTransition(SnapshotBase fromSnapshot, SnapshotBase toSnapshot)
		{
			base.InitializeSnapshotTransition(fromSnapshot, toSnapshot);
			ScatterSeriesSnapshot fromScatterSnapshot = (ScatterSeriesSnapshot)fromSnapshot;
			ScatterSeriesSnapshot toScatterSnapshot = (ScatterSeriesSnapshot)toSnapshot;

			// if there is no series in the current (from) snapshot and there are series in the toSnapshot
			if (fromScatterSnapshot.seriesList.Count == 0 && toScatterSnapshot.seriesList.Count > 0)
			{
				// then create empty series using the snapshot data
				for (int i = 0; i < fromScatterSnapshot.seriesList.Count; i++)
				{
					// Series are paired by index, so `fromScatterSnapshot` and `toScatterSnapshot`
					// must list series in the same order.
					SeriesObject fromSeries = (SeriesObject)fromScatterSnapshot.seriesList[i];
					SeriesObject toSeries = (SeriesObject)toScatterSnapshot.seriesList[i];

					if (fromSeries.type == CombinedDataItemType.Bubble)
					{
						// The from series takes on the to series' standard properties; its data
						// arrays are then adjusted below.
						toSeries.CopyTo(fromSeries); // copy all the standard series properties

						// then deal with the data for bubble series
						double[] items = (double[])fromSeries.data[2];
						// Only the old array's length is used; a new all-zero array of that length
						// becomes the starting radius values.
						items = ArrayUtility.CreateZeroedDoubleArray(items.Length);
						fromSeries.data[2] = items;
					}

					// For point and line types, the Y values at `data[1]` are zeroed instead of a
					// radius.
					if (fromSeries.type == CombinedDataItemType.Scatter || fromSeries.type == CombinedDataItemType.ScatterLine || fromSeries.type == CombinedDataItemType.ScatterOutlier)
					{
						toSeries.CopyTo(fromSeries); // copy all the standard series properties

						double[] items = (double[])fromSeries.data[1];
						items = ArrayUtility.CreateZeroedDoubleArray(items.Length);
						fromSeries.data[1] = items;
					}
				}
			}
		}

		#endregion
	}
}
