/*
 * Holds one chart series as public fields: its values, subset bounds, spline control points,
 * dates, stack and label lists, colors and trendline settings. It also answers type questions
 * about the series for callers. It follows the KeyedObject lifecycle. CreateNew clones a series
 * through CopyTo and then calls Reset, which zeroes the numbers but keeps every array's length.
 * The clone is a starting frame of matching shape. Transition then blends a series with the next
 * one by a percent, field group by field group, through ArrayUtility, ColorUtility and
 * CPMathUtility.
 */
namespace Infragistics
{
    using System.Collections.Generic;

    public class SeriesObject : KeyedObject
    {
        #region Members

        #region Public Members

        #region data
                        /// <summary>
                        /// Each entry is cast to double[] by ResetData, so every element must be a
                        /// double array. IsStackSeries also compares this list's count with
                        /// stackKeys.
                        /// </summary>
                        public CPList data;

                #endregion // data
	
        #region propertyNames
                        public CPList propertyNames;

                #endregion // propertyNames
	
        #region title
                        public string title;

                #endregion // title
	
        #region maxSubsetData
                        public CPList maxSubsetData;

                #endregion // maxSubsetData
	
        #region minSubsetData
                        public CPList minSubsetData;

                #endregion // minSubsetData
	
        #region dateData
                        public long[] dateData;

                #endregion // dateData
	
        #region minDate
                        /// <summary>
                        /// minDate and maxDate are blended in Transition, and the result is written
                        /// into the target series' fields.
                        /// </summary>
                        public long minDate;

                #endregion // minDate
	
        #region maxDate
                        public long maxDate;

                #endregion // maxDate
	
        #region splineXControlPoints
                        public CPList splineXControlPoints;

                #endregion // splineXControlPoints
	
        #region splineYControlPoints
                        public CPList splineYControlPoints;

                #endregion // splineYControlPoints
	
        #region splineMinYControlPoints
                        public CPList splineMinYControlPoints;

                #endregion // splineMinYControlPoints
	
        #region splineMinTangentValue
                        public float splineMinTangentValue;

                #endregion // splineMinTangentValue
	
        #region splineMaxTangentValue
                        public float splineMaxTangentValue;

                #endregion // splineMaxTangentValue
	
        #region splineTangents
                        public CPList splineTangents;

                #endregion // splineTangents
	
        #region splineMinYTangents
                        public CPList splineMinYTangents;

                #endregion // splineMinYTangents
	
        #region stackKeys
                        /// <summary>
                        /// IsStackSeries reads this list directly, so it must be non-null before
                        /// that check runs.
                        /// </summary>
                        public CPList stackKeys;

                #endregion // stackKeys
	
        #region stackTitles
                        public CPList stackTitles;

                #endregion // stackTitles
	
        #region labels
                        public CPList labels;

                #endregion // labels
	
        #region stackTotals
                        public float[] stackTotals;

                #endregion // stackTotals
	
        #region colors
                        /// <summary>
                        /// Colors are held as ints, are copied with CopyColorArray and are blended
                        /// by ColorUtility.TransitionColorArray.
                        /// </summary>
                        public int[] colors;

                #endregion // colors
	
        #region negativeColor
                        public int negativeColor;

                #endregion // negativeColor
	
        #region type
                        /// <summary>
                        /// Every type predicate below reads this field, except IsStackSeries.
                        /// </summary>
                        public CombinedDataItemType type;

                #endregion // type
	
        #region yLocation
                        public YAxisLocation yLocation;

                #endregion // yLocation
	
        #region xLocation
                        public XAxisLocation xLocation;

                #endregion // xLocation
	
        #region strokeColors
                public int[] strokeColors;

        #endregion // strokeColors
	
        #region strokeWidth
                        public float strokeWidth;

                #endregion // strokeWidth
	
        #region longestLabel
                        public string longestLabel;

                #endregion // longestLabel
	
        #region minValues
                        public double[] minValues;

                #endregion // minValues
	
        #region maxValues
                        public double[] maxValues;

                #endregion // maxValues
	
        #region trendlineData
                        public double[] trendlineData;

                #endregion // trendlineData
	
        #region trendlineColor
                        public int trendlineColor;

                #endregion // trendlineColor
	
        #region trendlineType
                        public TrendlineType trendlineType;

                #endregion // trendlineType
	
        #region trendlinePeriod
                        public int trendlinePeriod;

                #endregion // trendlinePeriod
	
        #region legendPositions
                        public float[] legendPositions;

                #endregion // legendPositions
	
        #region hideMarkers
                        public bool hideMarkers;

                #endregion // hideMarkers
	
        #endregion // Public Members

        #endregion // Members

        #region Methods

        #region Public Methods

        #region IsSideBySideSeries

        /// <summary>
        /// Ohlc, Candlestick and RangeColumn also count here, so a series can satisfy this check
        /// and IsFinancialSeries or IsRangeSeries at once. RangeArea is not included.
        /// </summary>
        public bool IsSideBySideSeries()
        {
            return
                this.type == CombinedDataItemType.Column || this.type == CombinedDataItemType.Candlestick || this.type == CombinedDataItemType.Ohlc ||
                this.type == CombinedDataItemType.RangeColumn || this.type == CombinedDataItemType.Waterfall;
        }

        #endregion // IsSideBySideSeries

        #region IsFinancialSeries

        public bool IsFinancialSeries()
        {
            return
                this.type == CombinedDataItemType.Ohlc || this.type == CombinedDataItemType.Candlestick;
        }

        #endregion // IsFinancialSeries

        #region IsRangeSeries

        public bool IsRangeSeries()
        {
            return
                this.type == CombinedDataItemType.RangeArea || this.type == CombinedDataItemType.RangeColumn;
        }

        #endregion // IsRangeSeries

        #region IsStackSeries

        /// <summary>
        /// The result depends only on the stack lists, not on type. Three stack keys with three
        /// data arrays gives true. One key with one array gives false, because more than one key is
        /// required. Three keys with two arrays also gives false.
        /// </summary>
        public bool IsStackSeries()
        {
            return
                this.stackKeys.Count > 1 && this.data.Count == this.stackKeys.Count;
        }

        #endregion // IsStackSeries

        #region IsScatterSeries

        /// <summary>
        /// Bubble and ScatterOutlier count as scatter, along with Scatter and ScatterLine.
        /// </summary>
        public bool IsScatterSeries()
        {
            return
                this.type == CombinedDataItemType.Scatter || this.type == CombinedDataItemType.ScatterLine ||
                this.type == CombinedDataItemType.Bubble || this.type == CombinedDataItemType.ScatterOutlier;
        }

        #endregion // IsScatterSeries

        #region CopyTo

        /// <summary>
        /// base.CopyTo runs first so the keyed state is copied before this class's fields. The cast
        /// throws InvalidCastException if the target is not a SeriesObject. Scalars are assigned
        /// directly. Arrays and lists go through an ArrayUtility helper that matches their element
        /// type.
        /// </summary>
        public override void CopyTo(KeyedObject to)
        {
            base.CopyTo(to);
            SeriesObject o = (SeriesObject)to;

            o.trendlineColor = this.trendlineColor;
            o.trendlineType = this.trendlineType;
            o.trendlinePeriod = this.trendlinePeriod;
            o.type = this.type;
            o.title = title;
            o.xLocation = this.xLocation;
            o.yLocation = this.yLocation;
            o.longestLabel = this.longestLabel;
            o.negativeColor = this.negativeColor;

            // These lists hold one double[] per entry, so they use the list-of-double-arrays
            // helper rather than CopyCPList.
            o.data = ArrayUtility.CopyMutableListOfDoubleArrays(this.data);
            o.maxSubsetData = ArrayUtility.CopyMutableListOfDoubleArrays(this.maxSubsetData);
            o.minSubsetData = ArrayUtility.CopyMutableListOfDoubleArrays(this.minSubsetData);
            o.splineXControlPoints = ArrayUtility.CopyMutableListOfDoubleArrays(this.splineXControlPoints);
            o.splineYControlPoints = ArrayUtility.CopyMutableListOfDoubleArrays(this.splineYControlPoints);
            o.splineMinYControlPoints = ArrayUtility.CopyMutableListOfDoubleArrays(this.splineMinYControlPoints);
            o.splineTangents = ArrayUtility.CopyMutableListOfDoubleArrays(this.splineTangents);
            o.splineMinYTangents = ArrayUtility.CopyMutableListOfDoubleArrays(this.splineMinYTangents);
            o.splineMinTangentValue = this.splineMinTangentValue;
            o.splineMaxTangentValue = this.splineMaxTangentValue;

            // Plain double arrays, colors, CPLists, longs and float arrays each have their own
            // helper below, chosen to match the field's declared type.
            o.minValues = ArrayUtility.CopyDoubleArray(this.minValues);
            o.maxValues = ArrayUtility.CopyDoubleArray(this.maxValues);
            o.trendlineData = ArrayUtility.CopyDoubleArray(this.trendlineData);
            o.colors = ArrayUtility.CopyColorArray(this.colors);

            o.stackKeys = ArrayUtility.CopyCPList(this.stackKeys);
            o.stackTitles = ArrayUtility.CopyCPList(this.stackTitles);
            o.labels = ArrayUtility.CopyCPList(this.labels);

            o.propertyNames = ArrayUtility.CopyCPList(this.propertyNames);
            o.dateData = ArrayUtility.CopyLongArray(this.dateData);
            o.minDate = this.minDate;
            o.maxDate = this.maxDate;
            o.stackTotals = ArrayUtility.CopyNativeNumberArray(this.stackTotals);
            o.legendPositions = ArrayUtility.CopyNativeNumberArray(this.legendPositions);
            o.hideMarkers = this.hideMarkers;
            o.strokeColors = ArrayUtility.CopyColorArray(this.strokeColors);
            o.strokeWidth = this.strokeWidth;
        }

        #endregion // CopyTo

        #region Transition

        /// <summary>
        /// The base class is blended first, then the cast requires next to be a SeriesObject. Only
        /// the values, colors, trendline data, subset bounds, dates and the X, Y and MinY spline
        /// control points are blended. Labels, stack lists, legend positions, tangents and scalar
        /// settings such as type are left as they are.
        /// </summary>
        public override void Transition(KeyedObject next, double percent)
        {
            base.Transition(next, percent);
            SeriesObject o = (SeriesObject)next;
            ArrayUtility.TransitionDoubleArray(this.minValues, o.minValues, percent);
            ArrayUtility.TransitionDoubleArray(this.maxValues, o.maxValues, percent);
            // Colors are blended through ColorUtility rather than as numbers, because they are
            // packed ints.
            ColorUtility.TransitionColorArray(this.colors, o.colors, percent);
            ColorUtility.TransitionColorArray(this.strokeColors, o.strokeColors, percent);
            ArrayUtility.TransitionDoubleArray(this.trendlineData, o.trendlineData, percent);
            ArrayUtility.TransitionMutableListOfDoubleArrays(this.data, o.data, percent);
            ArrayUtility.TransitionMutableListOfDoubleArrays(this.maxSubsetData, o.maxSubsetData, percent);
            ArrayUtility.TransitionMutableListOfDoubleArrays(this.minSubsetData, o.minSubsetData, percent);
            ArrayUtility.TransitionLongArray(this.dateData, o.dateData, percent);
            // Unlike the array calls, the date bounds return a value, so the blended result is
            // stored into next's fields.
            o.minDate = CPMathUtility.TransitionLong(this.minDate, o.minDate, percent);
            o.maxDate = CPMathUtility.TransitionLong(this.maxDate, o.maxDate, percent);
            ArrayUtility.TransitionMutableListOfDoubleArrays(this.splineXControlPoints, o.splineXControlPoints, percent);
            ArrayUtility.TransitionMutableListOfDoubleArrays(this.splineYControlPoints, o.splineYControlPoints, percent);
            ArrayUtility.TransitionMutableListOfDoubleArrays(this.splineMinYControlPoints, o.splineMinYControlPoints, percent);
        }
        #endregion

        #endregion // Public Methods

        #region Protected Methods

        #region Reset

        /// <summary>
        /// Numbers are zeroed in place of their values, and every array keeps its length. A clone
        /// from CreateNew can then be blended toward real data element by element. For example,
        /// data holding arrays of length 4 and 6 becomes two zeroed arrays of length 4 and 6. Only
        /// the five lists rebuilt here and the two arrays below are reset. Fields that are null
        /// stay null.
        /// </summary>
        protected override void Reset()
        {
            this.data = this.ResetData(this.data);
            this.maxSubsetData = this.ResetData(this.maxSubsetData);
            this.minSubsetData = this.ResetData(this.minSubsetData);
            this.splineYControlPoints = this.ResetData(this.splineYControlPoints);
            this.splineMinYControlPoints = this.ResetData(this.splineMinYControlPoints);

            // A null check guards dateData and trendlineData, because reading Length on a null
            // array would throw.
            if (this.dateData != null)
            {
                this.dateData = ArrayUtility.CreateZeroedLongArray(this.dateData.Length);
            }

            if (this.trendlineData != null)
            {
                this.trendlineData = ArrayUtility.CreateZeroedDoubleArray(this.trendlineData.Length);
            }
        }

        #endregion // Reset

        #endregion // Protected Methods

        #region Private Methods

        #region ResetData

        /// <summary>
        /// A new list is built with one zeroed double[] per entry, each the same length as the
        /// entry it replaces. A null list gives null. An element that is not a double[] throws at
        /// the cast, and a null element throws when its Length is read.
        /// </summary>
        private CPList ResetData(CPList array)
        {
            if (array == null)
            {
                return null;
            }

            int length = array.Count;
            CPList retVal = new CPList();
            for (int i = 0; i < length; i++)
            {
                double[] data = (double[])array[i];
                retVal.Add(ArrayUtility.CreateZeroedDoubleArray(data.Length));
            }

            return retVal;
        }

        #endregion // ResetData

        #region CreateNew

        /// <summary>
        /// CopyTo must come before Reset, because Reset sizes its zeroed arrays from the copied
        /// lengths. Reset is called on the new object, so this series keeps its own data. The new
        /// object gets fresh zeroed lists in place of the copied ones.
        /// </summary>
        public override KeyedObject CreateNew()
        {
            SeriesObject o = new SeriesObject();
            this.CopyTo(o);
            o.Reset();
            return o;
        }

        #endregion

        #endregion // Private Methods

        #endregion // Methods
    }
}
