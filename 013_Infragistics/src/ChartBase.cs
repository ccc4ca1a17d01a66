using System;
using System.Collections.Generic;

using Infragistics;
using Infragistics.Shared;
using Infragistics.Controls;

namespace Infragistics
{
   /// <summary>
   /// An abstract class that serves as a base for Charts
   /// </summary>   
   public abstract class ChartBase : ScrollableSnapshotView
   {
       /// <summary>
       /// Single handler slots filled by the Add...Handler methods; a null slot means the event is
       /// ignored.
       /// </summary>
       private PointBoolExecutionBlock _updateAdornments;
       private PointExecutionBlock _updateAdornmentsOnTouchUp;
       private PointBoolExecutionBlock _canvasMouseLeave;

	   #region Chart Properties

       /// <summary>
       /// Gets or sets the legend location
       /// </summary>
       public LegendLocation LegendLocation
		{
			get 
			{
			    // Each property reads and writes the current snapshot directly, so a change takes
			    // effect on the next render or transition, not at once.
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.legendLocation;
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.legendLocation = value;
			}
		}

       /// <summary>
       /// Gets or sets the legend font size
       /// </summary>
       public float LegendFontSize
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.legendFontSize;
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.legendFontSize = value;
			}
		}

       /// <summary>
       /// Gets or sets a value indicating whether clustered values are combined
       /// </summary>
       public bool CombineClusteredValues
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.combineClusteredValues;
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.combineClusteredValues = value;
			}
		}

		/// <summary>
       /// Gets or sets the axis line thickness
       /// </summary>
       public float AxisLineThickness
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.axisLineThickness;
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.axisLineThickness = value;
			}
		}

		/// <summary>
		/// Gets or sets the color used to draw the axis line
		/// </summary>
		public System.Windows.Media.Color PrimaryAxisLineColor
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				// Colors are stored in the snapshot as native ints and converted on every get and
				// set.
				return ColorUtility.ConvertToNative(snapshot.primaryAxisLineColor);
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.primaryAxisLineColor = ColorUtility.ConvertToInt(value);
			}
		}

		public System.Windows.Media.Color MarkerStrokeColor
        {
            get
            {
                SeriesSnapshotBase sb = (SeriesSnapshotBase)this._lastSnapshot;
                return ColorUtility.ConvertToNative(sb.markerStrokeColor);
            }
            set
            {
                SeriesSnapshotBase sb = (SeriesSnapshotBase)this._lastSnapshot;
                sb.markerStrokeColor = ColorUtility.ConvertToInt(value);
            }
        }

		/// <summary>
		/// Gets or sets the primary axis major gridline color
		/// </summary>
		public System.Windows.Media.Color MajorAxisLineColor
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return ColorUtility.ConvertToNative(snapshot.majorAxisLineColor);
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.majorAxisLineColor = ColorUtility.ConvertToInt(value);
			}
		}
		
       /// <summary>
       /// Gets or sets the thickness of the primary axis major gridlines.
       /// </summary>
       public float MajorAxisLineThickness
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.majorAxisLineThickness;
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.majorAxisLineThickness = value;
			}
		}

		/// <summary>
		/// Gets or sets the value format type for the primary axis tick labels
		/// </summary>
		public FormatSettingsNumberType PrimaryAxisValueFormatType
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.primaryAxisValueFormatType;            
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.primaryAxisValueFormatType = value;
			}
		}

		/// <summary>
		/// Gets or sets the number of decimal digits used for the value format for the primary axis tick labels.
		/// </summary>
		public int PrimaryAxisValueFormatFractionDigits
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.primaryAxisValueFormatFractionDigits;            
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.primaryAxisValueFormatFractionDigits = value;
			}
		}

		/// <summary>
		/// Gets or sets the number mode used for the value format for the primary axis tick labels.
		/// </summary>
		public FormatSettingsNegativeNumberMode PrimaryAxisValueFormatNegativeMode
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.primaryAxisValueFormatNegativeMode;            
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.primaryAxisValueFormatNegativeMode = value;
			}
		}

		/// <summary>
		/// Gets or sets the type of M/K (million/thousand) formatting to use if any, for the value format for the primary axis tick labels.
		/// </summary>
		public CPMKFormattingType PrimaryAxisValueFormatMKFormatting
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.primaryAxisValueFormatMKFormatting;            
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.primaryAxisValueFormatMKFormatting = value;
			}
		}

		/// <summary>
		/// Gets or sets the currency symbol if any, to use for the value format for the primary axis tick labels.
		/// </summary>
		public string PrimaryAxisValueFormatCurrencySymbol
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.primaryAxisValueFormatCurrencySymbol;            
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.primaryAxisValueFormatCurrencySymbol = value;
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether or not to show the group separator symbol for the value format for the primary axis tick labels when it is Decimal or Currency.
		/// </summary>
		public bool PrimaryAxisValueFormatShowGroupingSeparator
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.primaryAxisValueFormatShowGroupingSeparator;            
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.primaryAxisValueFormatShowGroupingSeparator = value;
			}
		}

       /// <summary>
       /// Gets or sets the locale for formatting primary axis labels.
       /// </summary>
       public string PrimaryAxisValueFormatLocale
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.primaryAxisValueFormatLocale;
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.primaryAxisValueFormatLocale = value;
			}
		}

       /// <summary>
       /// Gets or sets the visibility of the crosshairs.
       /// </summary>
       public CrosshairsVisibility CrosshairsVisibility
		{
			get 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				return snapshot.crosshairsVisibility;
			}
			set 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				snapshot.crosshairsVisibility = value;
			}
		}

       /// <summary>
       /// Gets or sets the thickness of the crosshairs.
       /// </summary>
       public int CrosshairsThickness
		{
			get 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				return snapshot.crosshairsThickness;
			}
			set 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				snapshot.crosshairsThickness = value;
			}
		}

       /// <summary>
       /// Gets or sets the native color to use for the background of crosshairs annotations.
       /// </summary>
       public int CrosshairsAnnotationBackColor
		{
			get 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				return snapshot.crosshairsAnnotationBackColor;
			}
			set 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				snapshot.crosshairsAnnotationBackColor = value;
			}
		}

       /// <summary>
       /// Gets or sets the native color to use for the foreground of crosshairs annotations.
       /// </summary>
       public int CrosshairsAnnotationForeColor
		{
			get 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				return snapshot.crosshairsAnnotationForeColor;
			}
			set 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				snapshot.crosshairsAnnotationForeColor = value;
			}
		}
		
       /// <summary>
       /// Gets the native last touch point in chart frame coordinates.
       /// </summary>
		public NativePoint GetPreviousTouchPoint() 
		{
		    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
		    return snapshot.touchPoint;
		}

       /// <summary>
       /// Gets or sets the data index of the highlighted fade in.
       /// </summary>
       public int HighlightIndex
		{
			get 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				return snapshot.highlightFadeInDataIndex;
			}
			set 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				snapshot.highlightFadeInDataIndex = value;
			}
		}

       /// <summary>
       /// Gets or sets the series index of the highlighted fade in.
       /// </summary>
       public int HighlightSeriesIndex
		{
			get 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				return snapshot.highlightFadeInSeriesIndex;
			}
			set 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				snapshot.highlightFadeInSeriesIndex = value;
			}
		}

       /// <summary>
       /// Gets or sets the crosshairs dictionary.
       /// </summary>
       public CPDictionary CrosshairsPoints
		{
			get 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				return snapshot.crosshairsPoints;
			}
			set 
			{
			    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
				snapshot.crosshairsPoints = value;
			}
		}

       /// <summary>
       /// Gets or sets a value indicating whether or not to display tooltips on touches and click
       /// adorners.
       /// </summary>
       public bool DisplayTooltips
		{
			get 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				return snapshot.displayTooltips;
			}
			set 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				snapshot.displayTooltips = value;
			}
		}

       /// <summary>
       /// Gets a value that indicates the center X position of the canvas.
       /// </summary>
       public float CanvasCenterX
		{
			get 
			{
				return _lastSnapshot.canvasFrameX + _lastSnapshot.canvasFrameWidth / 2;
			}
		}

       /// <summary>
       /// Gets a value that indicates the center Y position of the canvas.
       /// </summary>
       public float CanvasCenterY
		{
			get 
			{
				return _lastSnapshot.canvasFrameY + _lastSnapshot.canvasFrameHeight / 2;
			}
		}
		
       /// <summary>
       /// Gets or sets a value that indicates whether to use click adorners.
       /// </summary>
       public bool UsingClickAdorners
		{
			get 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				return snapshot.usingClickAdorners;
			}
			set 
			{
			    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
				snapshot.usingClickAdorners = value;
			}
		}
		#endregion //Chart Properties

       #region Chart function members

       protected virtual SeriesObject AddSeriesHelper(
           CPReadOnlyList data, 
		   CPList numberProperties, 
		   string labelProperty, 
		   string dateProperty, 
		   CombinedDataItemType type, 
		   System.Windows.Media.Color color, 
		   System.Windows.Media.Color negativeColor, 
		   string title, 
		   string key)
		{
			// Five slots because SetData takes at most five number properties; unused slots stay
			// empty and are passed on as null.
			CPList properties = new CPList();
			for (int i = 0; i < 5; i++)
            {
				properties.Add("");
            }

			int count = (int)numberProperties.Count;
			// More than five number properties would index past the five slots and throw.
			for (int i = 0; i < count; i++)
            {
				properties[i] = (string)numberProperties[i];
            }

			DataInfo info = (DataInfo)(NativeUtility.Utility()).SetData(
				data, 
                ChartsUtility.StringIsNullOrEmpty((string)properties[0]) ? null : (string)properties[0], 
                ChartsUtility.StringIsNullOrEmpty((string)properties[1]) ? null : (string)properties[1], 
                ChartsUtility.StringIsNullOrEmpty((string)properties[2]) ? null : (string)properties[2], 
                ChartsUtility.StringIsNullOrEmpty((string)properties[3]) ? null : (string)properties[3], 
                ChartsUtility.StringIsNullOrEmpty((string)properties[4]) ? null : (string)properties[4], 
                labelProperty,
                dateProperty, 
				null,
				_lastSnapshot.treatNullValuesAsZeroes, 
				null);

            // The date arrays are attached only after the series exists and only when a date
            // property was given.
            SeriesObject series = (SeriesObject)(this.AddSeriesHelper(info, numberProperties, type, color, negativeColor, title, key));
            if (dateProperty != null)
            {
                series.dateData = info.dates.values;
                series.minDate = info.dates.min;
                series.maxDate = info.dates.max;
            }
			return series;
		} // AddSeriesHelper-1

       /// <summary>
       /// Creates the series on first use of a key, or updates the existing one; a series starts
       /// with exactly one stack whose key matches the series key.
       /// </summary>
       protected virtual SeriesObject AddSeriesHelper(DataInfo info, 
           CPList numberProperties, 
           CombinedDataItemType type,
           System.Windows.Media.Color color,
           System.Windows.Media.Color negativeColor,
		   string title, 
		   string key)
		{
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			SeriesObject sb = null;
			if ( NativeDictionaryUtility.ContainsKey(snapshot.seriesKeyLookup, key))
            {
				sb = (SeriesObject)(snapshot.seriesKeyLookup)[key];
            }

			if (title == null)
            {
				title = "";
            }

			// A range series reads two number properties (low and high) but keeps a single min/max
			// pair covering both.
			bool isRange = (type == CombinedDataItemType.RangeArea) || (type == CombinedDataItemType.RangeColumn);
           	int length = (int)numberProperties.Count;
           	int rangesLength = length;
			if (isRange)
            {
				rangesLength = 1;
            }

			if (sb == null)
            {
				sb = new SeriesObject();
				// The color arrays hold one entry per stack, and at creation there is only the
				// first stack.
				sb.colors = new int[1];sb.strokeColors = new int[1];
				snapshot.seriesList.Add(sb);
				(snapshot.seriesKeyLookup)[key] = sb;

				sb.stackKeys = new CPList();
				sb.stackKeys.Add(key);
				
				sb.stackTitles = new CPList();
				sb.stackTitles.Add(title);

				// -1 marks that no trendline is set; UpdateData checks this before recalculating
				// the trendline.
				sb.trendlineColor = -1;
				sb.trendlinePeriod = -1;

				sb.data = new CPList();
				sb.propertyNames = new CPList();
				for (int i = 0; i < length; i++)
				{
					sb.data.Add("");
					sb.propertyNames.Add(numberProperties[i]);
				}
				
				sb.minValues = new double[rangesLength];sb.maxValues = new double[rangesLength];
			}

			sb.key = key;
			sb.type = type;
			sb.title = title;

			sb.colors[0] = ColorUtility.ConvertToInt(color);
			sb.strokeColors[0] = sb.colors[0];
			sb.negativeColor = ColorUtility.ConvertToInt(negativeColor);

			// This flag is overwritten by the last series or stack added, so it reflects only the
			// most recent data set.
			snapshot.hasNanData = info.hasNans;

			sb.labels = info.labels;
			sb.longestLabel = info.longestLabel;
			
			// Shared labels are replaced only when this data set brings labels, so a series
			// without labels keeps the earlier ones.
			if (info.labels != null)
            {
				snapshot.labels = info.labels;
				snapshot.longestLabel = info.longestLabel;
            }

			CPList values = new CPList();

			if (info.value1 != null)
            {
				values.Add(info.value1);
            }
			if (info.value2 != null)
            {
				values.Add(info.value2);
            }
			if (info.value3 != null)
            {
				values.Add(info.value3);
            }
			if (info.value4 != null)
            {
				values.Add(info.value4);
            }
			if (info.value5 != null)
            {
				values.Add(info.value5);
            }

			// The data arrays are filled only when SetData returned one value set for each
			// requested property; otherwise the stack data and min/max keep their earlier
			// contents.
			if ((int)values.Count == length)
			{
                int count = (int)length;
				for (int i = 0; i < count; i++)
				{
					sb.data[i] = ((DataValueInfo)values[i]).values;
					if (isRange == false)
					{
						sb.minValues[i] = ((DataValueInfo)values[i]).min;sb.maxValues[i] = ((DataValueInfo)values[i]).max;
					}
				}

				// For a range series both value sets go into slot 0, e.g. low 2..5 and high 4..9
				// give min 2 and max 9.
				if (isRange)
				{
					sb.minValues[0] = Math.Min(info.value2.min, info.value1.min);
					sb.maxValues[0] = Math.Max(info.value2.max, info.value1.max);
				}
			}
			return sb;
		} // AddSeriesHelper-2

		/// <summary>
		/// Adds a stack to an existing series, or replaces the stack with the same key; only
		/// column, line, area, point, spline and step series take stacks.
		/// </summary>
		protected virtual void AddStackHelper(
		    string seriesKey, 
			DataInfo info, 
			string numberProperty, 
			System.Windows.Media.Color color, 
			string title, 
			string stackKey, 
			System.Windows.Media.Color strokeColor, 
			float strokeWidth)
		{
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			SeriesObject sb = (SeriesObject)(snapshot.seriesKeyLookup)[seriesKey];
			if (title == null)
            {
				title = "";
            }

			// sb.type is read here before the null check, so an unknown series key throws at this
			// line instead of being skipped.
			bool isStackType = sb.type == CombinedDataItemType.Column || sb.type == CombinedDataItemType.Line || sb.type == CombinedDataItemType.Area || sb.type == CombinedDataItemType.Point || sb.type == CombinedDataItemType.Spline || sb.type == CombinedDataItemType.SplineArea || sb.type == CombinedDataItemType.StepLine || sb.type == CombinedDataItemType.StepArea;
			if (sb != null && isStackType)
			{
				int nativeColor = ColorUtility.ConvertToInt(color);
				int nativeStrokeColor = ColorUtility.ConvertToInt(strokeColor);

				CPList stacks = sb.stackKeys;

			    snapshot.hasNanData = info.hasNans;
                
				// An existing stack key is updated in place; a new key is appended to every
				// parallel per-stack list and array so they stay the same length.
				int index = (int)stacks.IndexOf(stackKey);
				if (index >= 0 && index < (int)stacks.Count)
				{
					sb.data[index] = info.value1.values;
                    sb.colors[index] = nativeColor;
                    sb.strokeColors[index] = nativeStrokeColor;
					sb.minValues[index] = info.value1.min; sb.maxValues[index] = info.value1.max;
					sb.propertyNames[index] = numberProperty;
					sb.stackTitles[index] = title;
				}
				else
				{
					stacks.Add(stackKey);
					sb.data.Add(info.value1.values);
					sb.stackTitles.Add(title);
					sb.colors = ArrayUtility.AddToColorArray(nativeColor, sb.colors);
					sb.strokeColors = ArrayUtility.AddToColorArray(nativeStrokeColor, sb.strokeColors);
					
					sb.minValues = ArrayUtility.AddToArray(info.value1.min, sb.minValues);
					sb.maxValues = ArrayUtility.AddToArray(info.value1.max, sb.maxValues);
					sb.propertyNames.Add(numberProperty);
				}

				sb.strokeWidth = strokeWidth;
			}
		} // AddStackHelper

		/// <summary>
		/// Index 0 is the series' own stack and is never removed, and a series with one stack is
		/// left as it is.
		/// </summary>
		protected virtual void RemoveStackHelper(string seriesKey, string stackKey)
		{
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			SeriesObject sb = (SeriesObject)(snapshot.seriesKeyLookup)[seriesKey];
			if (sb != null)
			{
				CPList stacks = sb.stackKeys;
				if ((int)stacks.Count > 1)
				{
					int index = (int)stacks.IndexOf(stackKey);
					// The same index is removed from every parallel per-stack list and array,
					// keeping them aligned.
					if (index > 0 && index < (int)stacks.Count)
					{
						stacks.RemoveAt(index);
						sb.data.RemoveAt(index);
						sb.stackTitles.RemoveAt(index);
						sb.colors = ArrayUtility.RemoveColorIntAtIndex(index, sb.colors);
						sb.strokeColors = ArrayUtility.RemoveColorIntAtIndex(index, sb.strokeColors);
						sb.minValues = ArrayUtility.RemoveAtIndex(index, sb.minValues);
						sb.maxValues = ArrayUtility.RemoveAtIndex(index, sb.maxValues);
						sb.propertyNames.RemoveAt(index);
					}
				}
			}
		} // RemoveStackHelper

		/// <summary>
		/// Keeps only the first stack, the one created with the series, trimming every parallel
		/// per-stack list and array to one entry.
		/// </summary>
		protected virtual void ClearStacksHelper(string seriesKey)
		{
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			SeriesObject sb = (SeriesObject)(snapshot.seriesKeyLookup)[seriesKey];
			if (sb != null)
			{
				CPList stacks = sb.stackKeys;
				if ((int)stacks.Count > 1)
				{
					string firstStack = (string)stacks[0];
					stacks.Clear();
					stacks.Add(firstStack);

					string firstTitle = (string)sb.stackTitles[0];
					sb.stackTitles.Clear();
					sb.stackTitles.Add(firstTitle);

					string firstPropertyName = (string)sb.propertyNames[0];
					sb.propertyNames.Clear();
					sb.propertyNames.Add(firstPropertyName);

					double[] firstValues = (double[])sb.data[0];
					sb.data.Clear();
					sb.data.Add(firstValues);

					int firstColor = sb.colors[0];
					sb.colors = new int[1]; sb.colors[0] = firstColor;

					int firstStrokeColor = sb.strokeColors[0];
					sb.strokeColors = new int[1]; sb.strokeColors[0] = firstStrokeColor;

					double firstMinValue = sb.minValues[0];
					sb.minValues = new double[1]; sb.minValues[0] = firstMinValue;

					double firstMaxValue = sb.maxValues[0];
					sb.maxValues = new double[1]; sb.maxValues[0] = firstMaxValue;
				}
			}
		} // ClearStacksHelper

		/// <summary>
		/// Updates the data context for the chart by associating an IEnumerable or IEnumerable{T} collection
		/// and the property path which should be used to extract the values from each data item, at the
		/// specified key.
		/// </summary>
		/// <remarks>
		/// <para>This method is used on charts where the data is not known at design-time. Note that
		/// charts with multiple series, such as scatter and category charts, there is one UpdateData method per series, so
		/// you have to call UpdateData once for each series.</para>
		/// </remarks>
		public virtual void UpdateData(
		    CPReadOnlyList data, 
			string numberProperty, 
			string labelProperty, 
			string key)
		{
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

            // UpdateData changes only the first stack of an existing series; an unknown key does
            // nothing.
            SeriesObject sb = (SeriesObject)(snapshot.seriesKeyLookup)[key];
			if (sb != null)
			{
				DataInfo info = (DataInfo)((NativeUtility.Utility()).SetData(
					data, 
					numberProperty, 
					null, 
					null, 
					null, 
					null, 
                    labelProperty,
					null,
					null,
					_lastSnapshot.treatNullValuesAsZeroes, 
					null));

				snapshot.hasNanData = info.hasNans;
				sb.data[0] = info.value1.values;
				sb.minValues[0] = info.value1.min; sb.maxValues[0] = info.value1.max;
				sb.labels = info.labels;
				sb.longestLabel = info.longestLabel;

                if (info.labels != null)
                {
					snapshot.labels = info.labels;
					snapshot.longestLabel = info.longestLabel;
                }

				// The trendline is recalculated from the new first-stack data whenever a period
				// has been set.
				if (sb != null && sb.trendlinePeriod != -1)
				{
					sb.trendlineData = TrendCalculators.ProcessTrendline((double[])sb.data[0], sb.trendlineType, sb.trendlinePeriod);
				}
			}
		} // UpdateData

		/// <summary>
		/// Updates an existing series at the specified key with the specified color.
		/// </summary>
		public void UpdateSeries(string key, System.Windows.Media.Color color)
		{
			SeriesObject sb = (SeriesObject)(((SeriesSnapshotBase)this._lastSnapshot).seriesKeyLookup)[key];

			if (sb != null)
			{
				sb.colors[0] = ColorUtility.ConvertToInt(color);
			}
		} // UpdateSeries

		/// <summary>
		/// Updates an existing category series at the specified key with the specified type.
		/// </summary>
		public void UpdateCategorySeries(string key, CategoryDataItemType type)
		{
			SeriesObject sb = (SeriesObject)(((SeriesSnapshotBase)this._lastSnapshot).seriesKeyLookup)[key];

			if (sb != null)
			{
				sb.type = ChartsUtility.ConvertCategoryType(type);
			}
		} // UpdateCategorySeries

		/// <summary>
		/// Updates an existing category range series at the specified key with the specified type.
		/// </summary>
		public void UpdateRangeCategorySeries(string key, RangeCategoryDataItemType type)
		{
			SeriesObject sb = (SeriesObject)(((SeriesSnapshotBase)this._lastSnapshot).seriesKeyLookup)[key];

			if (sb != null)
			{
				sb.type = ChartsUtility.ConvertRangeCategoryType(type);
			}
		} // UpdateRangeCategorySeries

		/// <summary>
		/// Returns the label at a specified index.
		/// </summary>
		/// <returns>String value if the label exists, else null.</returns>
		public string GetLabelAt(int index)
		{
		    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			// Shared chart labels win; if there are none, the first series whose labels reach this
			// index supplies it.
			if (index >= 0)
			{
				if (snapshot.labels != null && index < (int)snapshot.labels.Count)
                {
					return (string)snapshot.labels[index];
                }

				int count = (int)snapshot.seriesList.Count;
				for (int i = 0; i < count; ++i)
				{
					SeriesObject seriesObject = (SeriesObject)snapshot.seriesList[i];
					if (seriesObject.labels != null && index < (int)seriesObject.labels.Count)
                    {
						return (string)seriesObject.labels[index];
                    }
				}
			}
			return null;
		} // GetLabelAt

		/// <summary>
		/// Removes a series at the specified key.
		/// </summary>
		public virtual void RemoveSeries(string key)
		{
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			SeriesObject sb = (SeriesObject)snapshot.seriesKeyLookup[key];
			if (sb != null)
			{
				snapshot.seriesKeyLookup.Remove(key);
				snapshot.seriesList.Remove(sb);
			
				// Removing a series clears the crosshairs points, because they may still refer to
				// the removed series.
				snapshot.crosshairsPoints.Clear();
			}
		} // RemoveSeries

		/// <summary>
		/// Removes all series from the series list.
		/// </summary>
		public virtual void RemoveAllSeries()
		{
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			// The series count is reset together with the lists, since the transition loops use it
			// as their bound.
			snapshot.seriesCount = 0;
			snapshot.seriesList.Clear();
			snapshot.seriesKeyLookup.Clear();

			snapshot.crosshairsPoints.Clear();
		} // RemoveAllSeries

		/// <summary>
		/// Returns the value for the given item at the index and key.
		/// </summary>
		public double GetValueAt(int index, string seriesKey, int stackIndex)
		{
		    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			SeriesObject sb = (SeriesObject)snapshot.seriesKeyLookup[seriesKey];
			if (sb != null)
            {
				return snapshot.ValueForItem(index, snapshot.seriesList.IndexOf(sb), stackIndex);
            }

			return double.NaN;
		} // GetValueAt

		public double GetValueAt(int index, string seriesKey)
		{
			return this.GetValueAt(index, seriesKey, 0);
		}

		/// <summary>
		/// Returns the Value interval.
		/// </summary>
		public int GetValueInterval()
		{
            // Returns -1 when no snapshot is present.
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
            if (snapshot != null)
            {
                return snapshot.valueInterval;
            }
            
            return -1;
		} // GetValueInterval

       /// <summary>
       /// Returns an object which describes the path to the item.
       /// </summary>
       public virtual ItemPath GetItemPath(int index, string seriesKey)
		{
		    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			ItemPath ip = new ItemPath();

			ip.itemIndex = index;

			int sbsIndex = -1;
			int seriesIndex = 0;

			int count = (int)snapshot.seriesList.Count;
			for (int i = 0; i < count; i++)
			{
				SeriesObject sb = (SeriesObject)snapshot.seriesList[i];

				// Side-by-side series are counted in order, so a match gets its position among
				// them; a match that is not side by side gets -1.
				if (sb.IsSideBySideSeries())
				{
					sbsIndex++;
				}

				if (sb.key.Equals(seriesKey))
				{
					if (sb.IsSideBySideSeries())
                    {
						break;
                    }
					else
                    {
						sbsIndex = -1;break;
                    }
				}
				seriesIndex++;
			}

			ip.seriesIndex = seriesIndex;
			ip.sideBySideIndex = sbsIndex;
			return ip;
		} // GetItemPath

       /// <summary>
       /// Returns the item index at the given NativePoint.
       /// </summary>
       public virtual int ResolveCategoryIndex(NativePoint point)
		{
			return -1;
		} // ResolveCategoryIndex

       /// <summary>
       /// Returns the point with the specified index and stackIndex at the series key.
       /// </summary>
       public virtual NativePoint GetPointAt(int index, int stackIndex, string seriesKey)
		{
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

            if (snapshot != null)
            {
                ItemPath ip = this.GetItemPath(index, seriesKey);
                
                //We need to check to make sure the seriesIndex is not greater than the size of the seriesList
                //When GetValueAt path is used as called from the data labels it is an alternate path that doesn't reset
                //the series when no data is present.  For this reason we return here to avoid crashing.
                if (ip.seriesIndex < (int)snapshot.seriesList.Count)
                {
                    ItemLayoutInfo ili = new ItemLayoutInfo();

                    // Maps the data index to its visible slot when values are grouped by an
                    // interval.
                    int visIndex = snapshot.AdjustIndexForInterval(index);

                    // Clustered values are combined only when the interval groups more than one
                    // item and combining is turned on.
                    bool isClustered = snapshot.valueInterval > 1 && snapshot.combineClusteredValues;

                    SeriesObject sb = (SeriesObject)snapshot.seriesList[ip.seriesIndex];
                    snapshot.CalculateCategoryValueBounds(ili,
                        visIndex,
                        ip.seriesIndex,
                        stackIndex,
                        ip.sideBySideIndex,
                        sb,
                        isClustered?1:0);

                    // Polar layouts already return chart coordinates; other layouts give x
                    // relative to the canvas, so the canvas X offset is added.
                    if (snapshot.IsPolar())
                    {
                        return new NativePoint(ili.valueLocationX, ili.valueLocationY);
                    }
                    else
                    {
                        return new NativePoint(snapshot.canvasFrameX + ili.valueLocationX, ili.valueLocationY);
                    }
                }
            }
            // Without a snapshot or a matching series the result is the origin, not an error.
            return new NativePoint(0, 0);
		} // GetPointAt

       /// <summary>
       /// Returns the point with the specified index at the series key.
       /// </summary>
       public virtual NativePoint GetPointAt(int index, string seriesKey)
		{
			return GetPointAt(index, 0, seriesKey);
		} // GetPointAt
		
       /// <summary>
       /// Returns the native bounding rectangle with the specified index, stackIndex at the series key.
       /// </summary>
       public virtual NativeRect GetItemBounds( int index, string seriesKey, int stackIndex)
		{
		    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

            if (snapshot != null)
            {
                ItemPath ip = this.GetItemPath(index, seriesKey);
                
                //We need to check to make sure the seriesIndex is not greater than the size of the seriesList
                //When GetValueAt path is used as called from the data labels it is an alternate path that doesn't reset
                //the series when no data is present.  For this reason we return here to avoid crashing.
                if (ip.seriesIndex < (int)snapshot.seriesList.Count)
                {
                    ItemLayoutInfo ili = new ItemLayoutInfo();

                    int visIndex = snapshot.AdjustIndexForInterval(index);

                    bool isClustered = snapshot.valueInterval > 1 && snapshot.combineClusteredValues;

                    SeriesObject sb = (SeriesObject)snapshot.seriesList[ip.seriesIndex];
                    snapshot.CalculateCategoryValueBounds(ili,
                        visIndex,
                        ip.seriesIndex,
                        stackIndex,
                        ip.sideBySideIndex,
                        sb,
                        isClustered?1:0);
                    
                    if (snapshot.IsPolar())
                    {
                        return new NativeRect(ili.boundsX, ili.boundsY, ili.boundsWidth, ili.boundsHeight);
                    }
                    else
                    {
                        return new NativeRect(snapshot.canvasFrameX + ili.boundsX, ili.boundsY, ili.boundsWidth, ili.boundsHeight);
                    }
                }
            }
            // Without a snapshot or a matching series the result is an empty rectangle at the
            // origin.
            return new NativeRect(0f, 0f, 0f, 0f);
		} // GetItemBounds
		
       /// <summary>
       /// Returns the native bounding rectangle with the specified index at the series key.
       /// </summary>
       public virtual NativeRect GetItemBounds(int index, string seriesKey)
		{
			return GetItemBounds(index, seriesKey, 0);
		}

       /// <summary>
       /// Updates the data context for the chart by associating an IEnumerable or IEnumerable{T} collection
       /// and the property path which should be used to extract the values from each data item.
       /// </summary>
       /// <remarks>
       /// <para>This method is used on charts where the data is not known at design-time.</para>
       /// </remarks>
       public void SetLabels(CPReadOnlyList data, 
           string labelKey)
		{
			DataInfo info = (DataInfo)(NativeUtility.Utility()).SetData(data, null, null, null, null, null, labelKey, null, null, _lastSnapshot.treatNullValuesAsZeroes, null);
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			snapshot.labels = info.labels;
			snapshot.longestLabel = info.longestLabel;
		} // SetLabels

       /// <summary>
       /// Clears any labels, restoring default behavior.
       /// </summary>
       public void ClearLabels()
		{
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			snapshot.labels = null;
			snapshot.longestLabel = null;
		} // ClearLabels
       #endregion // Chart function members

       #region IChart<T> Members

       /// <summary>
       /// Returns the number of series added to the chart.
       /// </summary>
       [Infragistics.Controls.DontObfuscate]
       public int GetSeriesCount()
		{
			return this._lastSnapshot.GetSeriesCount();
		}

       /// <summary>
       /// Returns number of stacked series added to the chart.
       /// </summary>
       [Infragistics.Controls.DontObfuscate]
       public int GetStackSeriesCount()
		{
			int stackedSeriesCount = 0;
			int seriesCount = this._lastSnapshot.GetSeriesCount();
            SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;

			// Indexes seriesList up to GetSeriesCount(), which assumes that count never exceeds
			// the list length.
			for (int i = 0; i < seriesCount; ++i)
			{
				SeriesObject seriesObject = (SeriesObject)snapshot.seriesList[i];
				if (seriesObject.IsStackSeries())
				{
					++stackedSeriesCount;
				}
			}
			return stackedSeriesCount;
		}

       /// <summary>
       /// Returns the number of items added to the chart.
       /// </summary>
       [Infragistics.Controls.DontObfuscate]
       public int GetItemCount()
		{
			return ((SeriesSnapshotBase)this._lastSnapshot).itemCount;
		} // GetItemCount

       /// <summary>
       /// Returns the series key for the list item at a specified index.
       /// </summary>
       [Infragistics.Controls.DontObfuscate]
       public string GetSeriesKeyAt(int index)
		{
			// An index outside the series list throws; no range check is done here.
			return ((SeriesObject)(((SeriesSnapshotBase)this._lastSnapshot).seriesList[index])).key;
		} // GetSeriesKeyAt

       [Infragistics.Controls.DontObfuscate]
       public string GetSeriesTitleAt(int index)
		{
			return ((SeriesObject)(((SeriesSnapshotBase)this._lastSnapshot).seriesList[index])).title;
		} // GetSeriesTitleAt

		#endregion // IChart<T> Members

       protected virtual void InitializeTransitionFromEmptySeriesList(SeriesSnapshotBase fromSnapshot, SeriesSnapshotBase toSnapshot)
		{
			// The from snapshot starts as a full copy of the current settings and then has all
			// series data removed.
			this._lastSnapshot.CopyTo(fromSnapshot);
			fromSnapshot.seriesCount = 0;
			fromSnapshot.seriesList.Clear();
			fromSnapshot.seriesKeyLookup.Clear();
			fromSnapshot.crosshairsPoints.Clear();
		}

       protected virtual void UpdateScroll()
		{
		}

       protected virtual bool ConvertNanData()
		{
			return false;
		}

       /// <summary>
       /// Prepares the from snapshot so that every series, stack and data array lines up index for
       /// index with the to snapshot before the animation interpolates between them.
       /// </summary>
       public override void InitializeSnapshotTransition(SnapshotBase fromSnapshot, SnapshotBase toSnapshot)
		{
			base.InitializeSnapshotTransition(fromSnapshot, toSnapshot);
			SeriesSnapshotBase from = (SeriesSnapshotBase)fromSnapshot;
			SeriesSnapshotBase to = (SeriesSnapshotBase)toSnapshot;
			
            this.UpdateScroll();

			// When the chart goes from no series to some series, the from snapshot copies the
			// current settings with an empty series list, so the new series animate in from
			// nothing.
			if (from.seriesList.Count == 0 && to.seriesList.Count > 0)
			{
				this.InitializeTransitionFromEmptySeriesList(from, to);
			}
			
            // Reorders the from series to follow the to series list, because the loops below pair
            // the two lists by position.
            from.seriesList = ChartsUtility.CalculateOrder(from.seriesList, from.seriesKeyLookup, to.seriesList);

			// NaN values cannot be interpolated, so when the old data holds NaNs and the subclass
			// asks for conversion, they become zero in both the from and the to lists.
			if (from.hasNanData && this.ConvertNanData())
			{
                // The count comes from the to list and indexes from.seriesList at the same
                // positions, so the reordered from list must be at least as long.
                int count = to.seriesList.Count;
				for (int i = 0; i < count; i++)
				{
					SeriesObject sbf = (SeriesObject)from.seriesList[i];
					SeriesObject sbt = (SeriesObject)to.seriesList[i];

					ArrayUtility.ConvertNansToZeroInListsOfDouble(sbf.data, sbt.data);
					ArrayUtility.ConvertNansToZeroInListsOfDouble(sbf.minSubsetData, sbt.minSubsetData);
					ArrayUtility.ConvertNansToZeroInListsOfDouble(sbf.maxSubsetData, sbt.maxSubsetData);
					ArrayUtility.ConvertNansToZeroInListsOfDouble(sbf.splineYControlPoints, sbt.splineYControlPoints);
					ArrayUtility.ConvertNansToZeroInListsOfDouble(sbf.splineMinYControlPoints, sbt.splineMinYControlPoints);

					ArrayUtility.ConvertNansToZeroInDoubleArrays(sbf.trendlineData, sbt.trendlineData);
				}
			}

			// In stack 100 mode the top stack of the from series is copied from the target, so
			// that layer does not animate and only the lower stacks move.
			if (to.actualStack100ModeEnabled)
			{
				int count = to.seriesList.Count;
				for (int i = 0; i < count; i++)
				{
					SeriesObject sbf = (SeriesObject)from.seriesList[i];
					SeriesObject sbt = (SeriesObject)to.seriesList[i];

					if (sbt.IsStackSeries())
					{
                        // The last stack index follows the to series, so the from lists are
                        // first brought to the same length as the to lists.
                        this.NormalizeDataArrays(sbf, sbt);
                        int lastStackIntIndex = (int)sbt.stackKeys.Count - 1;

						if (sbf.data != null)
                        {
							sbf.data[lastStackIntIndex] = ArrayUtility.CopyDoubleArray((double[])sbt.data[lastStackIntIndex]);
                        }

						if (sbf.minSubsetData != null)
                        {
							sbf.minSubsetData[lastStackIntIndex] = ArrayUtility.CopyDoubleArray((double[])sbt.minSubsetData[lastStackIntIndex]);
                        }

						if (sbf.maxSubsetData != null)
                        {
							sbf.maxSubsetData[lastStackIntIndex] = ArrayUtility.CopyDoubleArray((double[])sbt.maxSubsetData[lastStackIntIndex]);
                        }

						if (sbf.splineYControlPoints != null)
                        {
							sbf.splineYControlPoints[lastStackIntIndex] = ArrayUtility.CopyDoubleArray((double[])sbt.splineYControlPoints[lastStackIntIndex]);
                        }

						if (sbf.splineMinYControlPoints != null)
                        {
							sbf.splineMinYControlPoints[lastStackIntIndex] = ArrayUtility.CopyDoubleArray((double[])sbt.splineMinYControlPoints[lastStackIntIndex]);
                        }
					}
				}
			}

            // This loop runs to to.seriesCount, not the list count, so both series lists must hold
            // at least that many entries.
            int localCount = (int)(to.seriesCount);
			for (int i = 0; i < localCount; i++)
			{
				SeriesObject lsbf = (SeriesObject)from.seriesList[i];
				SeriesObject lsbt = (SeriesObject)to.seriesList[i];
				this.NormalizeDataArrays(lsbf, lsbt);
			}
		} // InitializeSnapshotTransition

		/// <summary>
		/// Pads or trims each from array to the length of its to counterpart, so per-item
		/// interpolation can index both arrays the same way.
		/// </summary>
		public void NormalizeDataArrays(SeriesObject from, SeriesObject to)
		{
			from.data              = ChartsUtility.EqualizeMutableListOfDoubleArrays(from.data, to.data);
			from.minSubsetData     = ChartsUtility.EqualizeMutableListOfDoubleArrays(from.minSubsetData, to.minSubsetData);
			from.maxSubsetData     = ChartsUtility.EqualizeMutableListOfDoubleArrays(from.maxSubsetData, to.maxSubsetData);
			from.splineXControlPoints = ChartsUtility.EqualizeMutableListOfDoubleArrays(from.splineXControlPoints, to.splineXControlPoints);
			from.splineYControlPoints = ChartsUtility.EqualizeMutableListOfDoubleArrays(from.splineYControlPoints, to.splineYControlPoints);
			from.splineMinYControlPoints = ChartsUtility.EqualizeMutableListOfDoubleArrays(from.splineMinYControlPoints, to.splineMinYControlPoints);
			from.maxValues         = ChartsUtility.EqualizeDoubleArrays(from.maxValues, to.maxValues);
			from.minValues         = ChartsUtility.EqualizeDoubleArrays(from.minValues, to.minValues);
			from.colors            = ChartsUtility.EqualizeColorIntArrays(from.colors, to.colors);
			from.strokeColors      = ChartsUtility.EqualizeColorIntArrays(from.strokeColors, to.strokeColors);
			from.dateData          = ChartsUtility.EqualizeLongArrays(from.dateData, to.dateData);
			from.trendlineData     = ChartsUtility.EqualizeDoubleArrays(from.trendlineData, to.trendlineData);
		}

		/// <summary>
		/// Add an event handler to UpdateAdornments()
	    /// </summary>
		public void AddUpdateAdornmentsHandler(PointBoolExecutionBlock action)
		{
			// Only one handler is kept; each call replaces the one before.
			this._updateAdornments = action;
		}

		/// <summary>
        /// An event handler that fires when a chart's adornments are updated.
		/// </summary>
		private void UpdateAdornments(double x, double y, bool isTouch)
		{
            if (this._updateAdornments != null)
            {
                this._updateAdornments(x, y, isTouch);
            }
		}

		/// <summary>
		/// Add an event handler to UpdateAdornmentsOnTouchUp()
	    /// </summary>
		public void AddUpdateAdornmentsOnTouchUpHandler(PointExecutionBlock action)
		{
			// Only one handler is kept; each call replaces the one before.
			this._updateAdornmentsOnTouchUp = action;
		}
		
		/// <summary>
		/// An event handler that fires when a chart's adornments are updated.
		/// </summary>
		private void UpdateAdornmentsOnTouchUp(double x, double y)
		{
            if (this._updateAdornmentsOnTouchUp != null)
            {
                this._updateAdornmentsOnTouchUp(x, y);
            }
        }

        public ChartBase(string contextId) 
           : base(contextId)
        { }
        
		/// <summary>
		/// Add an event handler to CanvasMouseLeave()
	    /// </summary>
		public void AddCanvasMouseLeaveHandler(PointBoolExecutionBlock action)
		{
			// Only one handler is kept; each call replaces the one before.
			this._canvasMouseLeave = action;
		}
		
		/// <summary>
		/// An event handler that fires when the chart canvas is left by the point.
		/// </summary>
		private void OnCanvasMouseLeave(double x, double y, bool isTouch)
		{
            if (this._canvasMouseLeave != null)
            {
                this._canvasMouseLeave(x, y, isTouch);
            }
        }

        /// <summary>
        /// The canvas events are routed through private methods, so handlers registered later still
        /// receive them and having none is allowed.
        /// </summary>
        protected override void AttachCanvas(ChartCanvasView canvas)
        {
            canvas.AddPointerActionHandler((double x, double y, bool isTouch) =>
            {
                this.UpdateAdornments(x, y, isTouch);
            });
            canvas.AddTouchUpActionHandler((double x, double y) =>
            {
                this.UpdateAdornmentsOnTouchUp(x, y);
            });

            canvas.AddMouseLeaveActionHandler((double x, double y, bool isTouch) =>
            {
                this.OnCanvasMouseLeave(x, y, isTouch);
            });

            base.AttachCanvas(canvas);
        }

		/// <summary>
		/// Stores the dictionary reference itself, replacing the previous crosshairs points.
		/// </summary>
		public void InvalidateCrosshairs(NativePoint crosshairsPoint, CPDictionary points)
		{
		    SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
            snapshot.touchPoint = crosshairsPoint;
		    snapshot.crosshairsPoints = points;
        }

		public void InvalidateHighlighting(int dataIndex, int seriesIndex)
		{
		    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
            // A negative data index lifts the dimming by setting the non-highlighted alpha to 255
            // and leaves the highlight indexes as they are.
            if (dataIndex >= 0)
            {
                snapshot.highlightFadeInDataIndex = dataIndex;
                snapshot.highlightFadeInSeriesIndex = seriesIndex;

                // The other items dim to the minimum fade alpha while the highlighted item is
                // shown at full alpha 255.
                snapshot.nonHighlightedAlpha = this.MinimumFadeAlphaResolved;
                snapshot.highlightFadeInAlpha = 255;
                snapshot.highlightFadeOutAlpha = this.MinimumFadeAlphaResolved;
            }
            else
            {
                snapshot.nonHighlightedAlpha = 255;
            }
		}

		public void SetupAdornmentAnimation(int newDataIndex, int newSeriesIndex)
		{
		    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
            // Only a change of the highlighted item reshuffles the fade slots; the category label
            // below is refreshed on every call with a non-negative index.
            if (snapshot.highlightFadeInDataIndex != newDataIndex || snapshot.highlightFadeInSeriesIndex != newSeriesIndex)
            {
                // A -1 in either index means nothing is highlighted, so the fade-out slot is
                // cleared and set to full alpha 255.
                if (newDataIndex == -1 || newSeriesIndex == -1)
                {
                    snapshot.highlightFadeOutDataIndex = -1;
                    snapshot.highlightFadeOutSeriesIndex = -1;
                    snapshot.highlightFadeOutAlpha = 255;
                }
                else if (snapshot.highlightFadeOutDataIndex == newDataIndex && snapshot.highlightFadeOutSeriesIndex == newSeriesIndex)
                {
                    // Held aside because the fade-out alpha is overwritten before it is handed to
                    // the fade-in slot.
                    int tempOutAlpha = snapshot.highlightFadeOutAlpha;
                    snapshot.highlightFadeOutDataIndex = snapshot.highlightFadeInDataIndex;
                    snapshot.highlightFadeOutSeriesIndex = snapshot.highlightFadeInSeriesIndex;
                    snapshot.highlightFadeOutAlpha = snapshot.highlightFadeInAlpha;

                    snapshot.highlightFadeInAlpha = tempOutAlpha;
                    snapshot.highlightFadeInDataIndex = newDataIndex;
                    snapshot.highlightFadeInSeriesIndex = newSeriesIndex;
                }
                else if (snapshot.highlightFadeInDataIndex == -1 || snapshot.highlightFadeInSeriesIndex == -1)
                {
                    snapshot.highlightFadeOutDataIndex = snapshot.highlightFadeInDataIndex;
                    snapshot.highlightFadeOutSeriesIndex = snapshot.highlightFadeInSeriesIndex;
                    snapshot.highlightFadeOutAlpha = snapshot.highlightFadeInAlpha;

                    snapshot.highlightFadeInAlpha = snapshot.nonHighlightedAlpha;
                    snapshot.highlightFadeInDataIndex = newDataIndex;
                    snapshot.highlightFadeInSeriesIndex = newSeriesIndex;
                }
                else
                {
                    snapshot.highlightFadeOutDataIndex = snapshot.highlightFadeInDataIndex;
                    snapshot.highlightFadeOutSeriesIndex = snapshot.highlightFadeInSeriesIndex;
                    snapshot.highlightFadeOutAlpha = snapshot.highlightFadeInAlpha;

                    // Moving between two highlighted items starts the new one at the minimum fade
                    // alpha (51 or 128) and lets it rise to 255.
                    snapshot.highlightFadeInAlpha = this.MinimumFadeAlphaResolved;
                    snapshot.highlightFadeInDataIndex = newDataIndex;
                    snapshot.highlightFadeInSeriesIndex = newSeriesIndex;
               }
            }

            if (newDataIndex >= 0)
            {
                snapshot.categoryLabel = this.GetLabelAt(newDataIndex);
            }
		}

		/// <summary>
		/// With reset true every fade slot returns to -1 and all items go back to full alpha 255;
		/// otherwise only the fade-out slot is cleared and the current highlight stays.
		/// </summary>
		public void EndHighlightAnimation(bool reset)
		{
		    LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
            if (reset)
            {
                snapshot.highlightFadeInDataIndex = -1;
                snapshot.highlightFadeInSeriesIndex = -1;
                snapshot.highlightFadeOutDataIndex = -1;
                snapshot.highlightFadeOutSeriesIndex = -1;

                snapshot.highlightFadeInAlpha = 255;
                snapshot.highlightFadeOutAlpha = this.MinimumFadeAlphaResolved;
                snapshot.nonHighlightedAlpha = 255;
            }
            else
            {
                snapshot.highlightFadeOutDataIndex = -1;
                snapshot.highlightFadeOutSeriesIndex = -1;
                snapshot.highlightFadeOutAlpha =
                    snapshot.highlightFadeOutAlpha = this.MinimumFadeAlphaResolved;
            }
		}

       /// <summary>
       /// Gets the native alpha value used for lowest transparency value
       /// </summary>
       protected int MinimumFadeAlphaResolved
       {
			// The value is an alpha on a 0 to 255 scale: 51 is 20% of 255 and 128 is about 50%.
			get
			{
				if (this.UsingClickAdorners)
					return 51; // return 20% instead of 50% if click because transparency can be show through (light)
				
				return 128; // 50% transparency
			}
	   }

       public void ResetHighlighting()
       {
           LegendSnapshotBase snapshot = (LegendSnapshotBase)this._lastSnapshot;
           snapshot.ResetHighlighting();
       }

       /// <summary>
       /// Gets or sets the locale used to format the secondary axis values.
       /// </summary>
       public string SecondaryAxisValueFormatLocale
       {
           get
           {
               SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
               return snapshot.secondaryAxisValueFormatLocale;
           }
           set
           {
               SeriesSnapshotBase snapshot = (SeriesSnapshotBase)this._lastSnapshot;
               snapshot.secondaryAxisValueFormatLocale = value;
           }
       }
   } // ChartBase
}
