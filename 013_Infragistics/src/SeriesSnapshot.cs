/*
 * Computes the layout of a chart that has up to four axes (left, right, top, bottom). Each axis is
 * either numeric or a category axis. The code gathers each series' data range per axis, measures
 * axis label text, reserves room for labels and titles, places the plot and every axis and title
 * frame, then rounds each numeric range to whole tick steps. The overrides share state through the
 * public fields, and each step reads what earlier ones wrote: structure and raw ranges, then text
 * widths, then sizes, positions, visible category indices and final ranges. The position helpers
 * use the finished fields to map data to pixels.
 */
using System;

namespace Infragistics
{
	/// <summary>
	/// Holds two kinds of axis settings side by side. The plain fields hold what the caller asked
	/// for: hidden labels, logarithmic flags, user bounds and titles. The matching resolved fields
	/// start as copies of these in each pass and may then be overridden by the layout, for example
	/// hidden when space runs out or made linear under 100% stacking. The position helpers and
	/// FinishCalculations read only the resolved flags.
	/// </summary>
	public class SeriesSnapshot : SeriesSnapshotBase
	{
		/// <summary>
		/// Requested label visibility per axis. CalculateSizeInfo copies these into the resolved
		/// fields at the start of every pass, so a label that was hidden for lack of room comes
		/// back once the chart is large enough.
		/// </summary>
		public bool xAxisTopLabelsHidden;
		public bool xAxisBottomLabelsHidden;
		public bool yAxisLeftLabelsHidden;
		public bool yAxisRightLabelsHidden;
		public bool resolvedXAxisTopLabelsHidden;
		public bool resolvedXAxisBottomLabelsHidden;
		public bool resolvedYAxisLeftLabelsHidden;
		public bool resolvedYAxisRightLabelsHidden;
		/// <summary>
		/// Requested logarithmic scaling per axis. CalculateStructInfo copies these into the
		/// resolved flags and clears all four resolved flags whenever 100% stacking is active.
		/// </summary>
		public bool yAxisLeftIsLogarithmic;
		public bool yAxisRightIsLogarithmic;
		public bool xAxisTopIsLogarithmic;
		public bool xAxisBottomIsLogarithmic;
		/// <summary>
		/// Logarithm base per axis. It is set to 10 when the constructor runs with setDefaults, and
		/// Transition blends it like any other number.
		/// </summary>
		public float yAxisLeftLogBase;
		public float yAxisRightLogBase;
		public float xAxisTopLogBase;
		public float xAxisBottomLogBase;
		public bool resolvedYAxisLeftIsLogarithmic;
		public bool resolvedYAxisRightIsLogarithmic;
		public bool resolvedXAxisTopIsLogarithmic;
		public bool resolvedXAxisBottomIsLogarithmic;

		/// <summary>
		/// Margin kept around the whole chart. It is subtracted twice from each canvas frame size
		/// and added once to each frame origin in CalculatePositionInfo.
		/// </summary>
		public float outerPadding;
		/// <summary>
		/// Pixel widths of formatted axis values, measured in CalculateFontInfo. Half of the
		/// min-value widths of the top and bottom axes is reserved to the left of the plot, and
		/// half of their max-value widths to the right, so the end labels have room.
		/// </summary>
		public float minValueBottomAxisTextWidth;
		public float minValueTopAxisTextWidth;
		public float maxValueLeftAxisTextWidth;
		public float maxValueRightAxisTextWidth;
		public float maxValueTopAxisTextWidth;
		public float maxValueBottomAxisTextWidth;
		/// <summary>
		/// Rectangles, each an origin plus a size, set by CalculatePositionInfo for each axis label
		/// strip, the axis line box and each title strip.
		/// </summary>
		public float xAxisTopFrameX;
		public float xAxisTopFrameY;
		public float xAxisTopFrameWidth;
		public float xAxisTopFrameHeight;
		public float xAxisBottomFrameX;
		public float xAxisBottomFrameY;
		public float xAxisBottomFrameWidth;
		public float xAxisBottomFrameHeight;
		public float yAxisLeftFrameX;
		public float yAxisLeftFrameY;
		public float yAxisLeftFrameWidth;
		public float yAxisLeftFrameHeight;
		public float yAxisRightFrameX;
		public float yAxisRightFrameY;
		public float yAxisRightFrameWidth;
		public float yAxisRightFrameHeight;
		public float axisLinesFrameX;
		public float axisLinesFrameY;
		public float axisLinesFrameWidth;
		public float axisLinesFrameHeight;
		public float xTitleTopFrameX;
		public float xTitleTopFrameY;
		public float xTitleTopFrameWidth;
		public float xTitleTopFrameHeight;
		public float xTitleBottomFrameX;
		public float xTitleBottomFrameY;
		public float xTitleBottomFrameWidth;
		public float xTitleBottomFrameHeight;
		public float yTitleLeftFrameX;
		public float yTitleLeftFrameY;
		public float yTitleLeftFrameWidth;
		public float yTitleLeftFrameHeight;
		public float yTitleRightFrameX;
		public float yTitleRightFrameY;
		public float yTitleRightFrameWidth;
		public float yTitleRightFrameHeight;
		/// <summary>
		/// Rotation in degrees of the bottom category labels, from 0 to 90, chosen in
		/// CalculateSizeInfo. A nonzero value changes how GetAdornmentBounds pads the top and
		/// bottom.
		/// </summary>
		public float labelAngle;
		public float rotatedLabelWidth;
		/// <summary>
		/// Length of the category axis in zoomed pixels: the plot's total height when categories
		/// run vertically, otherwise its total width. CalculateDataInfo divides it by itemCount to
		/// get pixels per item.
		/// </summary>
		public float availableSize;
		/// <summary>
		/// Room reserved for labels and titles on each side by CalculateSizeInfo. Each is zero when
		/// that axis is absent or its labels or title are dropped.
		/// </summary>
		public float xAxisTopHeight;
		public float xAxisBottomHeight;
		public float yAxisLeftWidth;
		public float yAxisRightWidth;
		public float xAxisTopTitleHeight;
		public float xAxisBottomTitleHeight;
		public float yAxisLeftTitleWidth;
		public float yAxisRightTitleWidth;
		/// <summary>
		/// Working data range per axis. After CalculateStructInfo these are raw extremes, and after
		/// FinishCalculations they are snapped to whole steps. On a logarithmic axis
		/// FinishCalculations ends by raising the log base to the snapped values.
		/// </summary>
		public double minLeft;
		public double maxLeft;
		public double minRight;
		public double maxRight;
		public double minBottom;
		public double maxBottom;
		public double minTop;
		public double maxTop;
		/// <summary>
		/// Caller bounds, where NaN means unset. Outside 100% stacking, any value that is not NaN
		/// replaces the computed end and sets the matching Fixed flag.
		/// </summary>
		public double userLeftMin;
		public double userLeftMax;
		public double userRightMin;
		public double userRightMax;
		public double userTopMin;
		public double userTopMax;
		public double userBottomMin;
		public double userBottomMax;
		/// <summary>
		/// Part of each range that is in view at the current zoom and scroll. It is derived from
		/// scale as the last step of FinishCalculations.
		/// </summary>
		public double visibleLeftMin;
		public double visibleLeftMax;
		public double visibleRightMin;
		public double visibleRightMax;
		public double visibleTopMin;
		public double visibleTopMax;
		public double visibleBottomMin;
		public double visibleBottomMax;
		/// <summary>
		/// Upper limits on the number of numeric labels in each direction. They are at least 1
		/// before they divide the spans that give the step sizes.
		/// </summary>
		public int numberOfMaxHorizontalNumericLabels;
		public int numberOfMaxVerticalNumericLabels;
		/// <summary>
		/// Distance between numeric ticks per axis. A value of zero skips the snapping of that axis
		/// in FinishCalculations.
		/// </summary>
		public float numericLeftAxisStepSize;
		public float numericRightAxisStepSize;
		public float numericTopAxisStepSize;
		public float numericBottomAxisStepSize;
		public string xAxisTopTitle;
		public string xAxisBottomTitle;
		public string yAxisLeftTitle;
		public string yAxisRightTitle;
		/// <summary>
		/// True when at least one series uses that axis. They are cleared and rebuilt on every
		/// CalculateStructInfo pass.
		/// </summary>
		public bool hasLeftAxis;
		public bool hasRightAxis;
		public bool hasTopAxis;
		public bool hasBottomAxis;
		/// <summary>
		/// Direction that carries categories, derived from mode. It is None when both axes are
		/// numeric.
		/// </summary>
		public AxisLocation categoryAxisLocation;
		/// <summary>
		/// Set when a user bound was applied to that end. A fixed end is not moved by zero
		/// alignment or spline widening, and the flags are passed to CalculateRoundRange.
		/// </summary>
		public bool minLeftFixed;
		public bool maxLeftFixed;
		public bool minRightFixed;
		public bool maxRightFixed;
		public bool minTopFixed;
		public bool maxTopFixed;
		public bool minBottomFixed;
		public bool maxBottomFixed;
		/// <summary>
		/// When true, which is the default, paired numeric axes are stretched so that zero falls at
		/// the same pixel on both.
		/// </summary>
		public bool alignNumericAxesByZero;
		/// <summary>
		/// Width of one "W" in the current font. It is also the smallest height the bottom category
		/// label strip gets.
		/// </summary>
		public float minLabelWidth;
		public TextHorizontalAlignment yAxisLabelHorizontalAlignment;

		/// <summary>
		/// With setDefaults, padding is scaled by density, each log base is set to 10, every user
		/// bound is marked unset with NaN, and zero alignment and right-aligned y labels are turned
		/// on. Without setDefaults the user bounds stay 0 rather than NaN, so CalculateStructInfo
		/// would treat them as set.
		/// </summary>
		public SeriesSnapshot(string contextId, bool setDefaults)
			: base(contextId, setDefaults)
		{
			if (setDefaults)
			{
				this.outerPadding = 4 * density;
				this.yAxisLeftLogBase = 10;
				this.yAxisRightLogBase = 10;
				this.xAxisTopLogBase = 10;
				this.xAxisBottomLogBase = 10;

				// NaN is the "no bound" marker because CalculateStructInfo tests these with IsNaN,
				// while 0 is a legal bound.
				this.userBottomMax = double.NaN;
				this.userBottomMin = double.NaN;
				this.userLeftMax = double.NaN;
				this.userLeftMin = double.NaN;
				this.userRightMax = double.NaN;
				this.userRightMin = double.NaN;
				this.userTopMax = double.NaN;
				this.userTopMin = double.NaN;
				this.alignNumericAxesByZero = true;
				this.yAxisLabelHorizontalAlignment = TextHorizontalAlignment.Right;
			}
		}

		/// <summary>
		/// Copies the base fields first, then this class's settings, layout results and ranges, one
		/// field at a time, into snapshot. The cast below throws InvalidCastException when snapshot
		/// is not a SeriesSnapshot.
		/// </summary>
		public override void CopyTo(SnapshotBase snapshot)
		{
			base.CopyTo(snapshot);

			SeriesSnapshot s = (SeriesSnapshot)snapshot;

			s.xAxisTopLabelsHidden = this.xAxisTopLabelsHidden;
			s.xAxisBottomLabelsHidden = this.xAxisBottomLabelsHidden;
			s.yAxisLeftLabelsHidden = this.yAxisLeftLabelsHidden;
			s.yAxisRightLabelsHidden = this.yAxisRightLabelsHidden;
			s.resolvedXAxisBottomLabelsHidden = this.resolvedXAxisBottomLabelsHidden;
			s.resolvedXAxisTopLabelsHidden = this.resolvedXAxisTopLabelsHidden;
			s.resolvedYAxisLeftLabelsHidden = this.resolvedYAxisLeftLabelsHidden;
			s.resolvedYAxisRightLabelsHidden = this.resolvedYAxisRightLabelsHidden;

			s.xAxisTopIsLogarithmic = this.xAxisTopIsLogarithmic;
			s.xAxisBottomIsLogarithmic = this.xAxisBottomIsLogarithmic;
			s.yAxisLeftIsLogarithmic = this.yAxisLeftIsLogarithmic;
			s.yAxisRightIsLogarithmic = this.yAxisRightIsLogarithmic;
			s.xAxisTopLogBase = this.xAxisTopLogBase;
			s.xAxisBottomLogBase = this.xAxisBottomLogBase;
			s.yAxisLeftLogBase = this.yAxisLeftLogBase;
			s.yAxisRightLogBase = this.yAxisRightLogBase;
			s.resolvedXAxisTopIsLogarithmic = this.resolvedXAxisTopIsLogarithmic;
			s.resolvedXAxisBottomIsLogarithmic = this.resolvedXAxisBottomIsLogarithmic;
			s.resolvedYAxisLeftIsLogarithmic = this.resolvedYAxisLeftIsLogarithmic;
			s.resolvedYAxisRightIsLogarithmic = this.resolvedYAxisRightIsLogarithmic;

			// Titles are strings, so the references are shared rather than duplicated.
			s.xAxisTopTitle = this.xAxisTopTitle;
			s.xAxisBottomTitle = this.xAxisBottomTitle;
			s.yAxisLeftTitle = this.yAxisLeftTitle;
			s.yAxisRightTitle = this.yAxisRightTitle;

			s.hasTopAxis = this.hasTopAxis;
			s.hasBottomAxis = this.hasBottomAxis;
			s.hasLeftAxis = this.hasLeftAxis;
			s.hasRightAxis = this.hasRightAxis;

			s.outerPadding = this.outerPadding;

			s.categoryAxisLocation = this.categoryAxisLocation;
			s.minValueBottomAxisTextWidth = this.minValueBottomAxisTextWidth;
			s.minValueTopAxisTextWidth = this.minValueTopAxisTextWidth;
			s.maxValueLeftAxisTextWidth = this.maxValueLeftAxisTextWidth;
			s.maxValueRightAxisTextWidth = this.maxValueRightAxisTextWidth;
			s.maxValueTopAxisTextWidth = this.maxValueTopAxisTextWidth;
			s.maxValueBottomAxisTextWidth = this.maxValueBottomAxisTextWidth;
			s.xAxisTopFrameX = this.xAxisTopFrameX;
			s.xAxisTopFrameY = this.xAxisTopFrameY;
			s.xAxisTopFrameWidth = this.xAxisTopFrameWidth;
			s.xAxisTopFrameHeight = this.xAxisTopFrameHeight;
			s.xAxisBottomFrameX = this.xAxisBottomFrameX;
			s.xAxisBottomFrameY = this.xAxisBottomFrameY;
			s.xAxisBottomFrameWidth = this.xAxisBottomFrameWidth;
			s.xAxisBottomFrameHeight = this.xAxisBottomFrameHeight;
			s.yAxisLeftFrameX = this.yAxisLeftFrameX;
			s.yAxisLeftFrameY = this.yAxisLeftFrameY;
			s.yAxisLeftFrameWidth = this.yAxisLeftFrameWidth;
			s.yAxisLeftFrameHeight = this.yAxisLeftFrameHeight;
			s.yAxisRightFrameX = this.yAxisRightFrameX;
			s.yAxisRightFrameY = this.yAxisRightFrameY;
			s.yAxisRightFrameWidth = this.yAxisRightFrameWidth;
			s.yAxisRightFrameHeight = this.yAxisRightFrameHeight;
			s.axisLinesFrameX = this.axisLinesFrameX;
			s.axisLinesFrameY = this.axisLinesFrameY;
			s.axisLinesFrameWidth = this.axisLinesFrameWidth;
			s.axisLinesFrameHeight = this.axisLinesFrameHeight;
			s.xTitleTopFrameX = this.xTitleTopFrameX;
			s.xTitleTopFrameY = this.xTitleTopFrameY;
			s.xTitleTopFrameWidth = this.xTitleTopFrameWidth;
			s.xTitleTopFrameHeight = this.xTitleTopFrameHeight;
			s.xTitleBottomFrameX = this.xTitleBottomFrameX;
			s.xTitleBottomFrameY = this.xTitleBottomFrameY;
			s.xTitleBottomFrameWidth = this.xTitleBottomFrameWidth;
			s.xTitleBottomFrameHeight = this.xTitleBottomFrameHeight;
			s.yTitleLeftFrameX = this.yTitleLeftFrameX;
			s.yTitleLeftFrameY = this.yTitleLeftFrameY;
			s.yTitleLeftFrameWidth = this.yTitleLeftFrameWidth;
			s.yTitleLeftFrameHeight = this.yTitleLeftFrameHeight;
			s.yTitleRightFrameX = this.yTitleRightFrameX;
			s.yTitleRightFrameY = this.yTitleRightFrameY;
			s.yTitleRightFrameWidth = this.yTitleRightFrameWidth;
			s.yTitleRightFrameHeight = this.yTitleRightFrameHeight;
			s.labelAngle = this.labelAngle;
			s.rotatedLabelWidth = this.rotatedLabelWidth;
			s.availableSize = this.availableSize;
			s.yAxisLeftWidth = this.yAxisLeftWidth;
			s.yAxisRightWidth = this.yAxisRightWidth;
			s.xAxisTopTitleHeight = this.xAxisTopTitleHeight;
			s.xAxisBottomTitleHeight = this.xAxisBottomTitleHeight;
			s.yAxisLeftTitleWidth = this.yAxisLeftTitleWidth;
			s.yAxisRightTitleWidth = this.yAxisRightTitleWidth;
			s.yAxisLabelHorizontalAlignment = this.yAxisLabelHorizontalAlignment;
			s.minLeft = this.minLeft;
			s.maxLeft = this.maxLeft;
			s.minRight = this.minRight;
			s.maxRight = this.maxRight;
			s.minTop = this.minTop;
			s.maxTop = this.maxTop;
			s.minBottom = this.minBottom;
			s.maxBottom = this.maxBottom;
			s.userLeftMin = this.userLeftMin;
			s.userLeftMax = this.userLeftMax;
			s.userRightMin = this.userRightMin;
			s.userRightMax = this.userRightMax;
			s.userTopMin = this.userTopMin;
			s.userTopMax = this.userTopMax;
			s.userBottomMin = this.userBottomMin;
			s.userBottomMax = this.userBottomMax;
			s.visibleLeftMin = this.visibleLeftMin;
			s.visibleLeftMax = this.visibleLeftMax;
			s.visibleRightMin = this.visibleRightMin;
			s.visibleRightMax = this.visibleRightMax;
			s.visibleTopMin = this.visibleTopMin;
			s.visibleTopMax = this.visibleTopMax;
			s.visibleBottomMin = this.visibleBottomMin;
			s.visibleBottomMax = this.visibleBottomMax;
			s.numberOfMaxHorizontalNumericLabels = this.numberOfMaxHorizontalNumericLabels;
			s.numberOfMaxVerticalNumericLabels = this.numberOfMaxVerticalNumericLabels;
			s.numericTopAxisStepSize = this.numericTopAxisStepSize;
			s.numericBottomAxisStepSize = this.numericBottomAxisStepSize;
			s.numericLeftAxisStepSize = this.numericLeftAxisStepSize;
			s.numericRightAxisStepSize = this.numericRightAxisStepSize;
			s.alignNumericAxesByZero = this.alignNumericAxesByZero;
		}

		/// <summary>
		/// Writes into newSnapshot the blend, controlled by percent, between this snapshot's value
		/// and newSnapshot's value for ranges, user bounds, padding and log bases. This override
		/// leaves every other field of newSnapshot as it was.
		/// </summary>
		public override void Transition(SnapshotBase newSnapshot, double percent)
		{
			base.Transition(newSnapshot, percent);

			SeriesSnapshot s = (SeriesSnapshot)newSnapshot;

			// Each call passes the current value as the start, the new value as the end, and
			// percent.
			s.maxLeft = CPMathUtility.TransitionDouble(this.maxLeft, s.maxLeft, percent);
			s.minLeft = CPMathUtility.TransitionDouble(this.minLeft, s.minLeft, percent);
			s.maxRight = CPMathUtility.TransitionDouble(this.maxRight, s.maxRight, percent);
			s.minRight = CPMathUtility.TransitionDouble(this.minRight, s.minRight, percent);
			s.maxTop = CPMathUtility.TransitionDouble(this.maxTop, s.maxTop, percent);
			s.minTop = CPMathUtility.TransitionDouble(this.minTop, s.minTop, percent);
			s.maxBottom = CPMathUtility.TransitionDouble(this.maxBottom, s.maxBottom, percent);
			s.minBottom = CPMathUtility.TransitionDouble(this.minBottom, s.minBottom, percent);
			s.userLeftMin = CPMathUtility.TransitionDouble(this.userLeftMin, s.userLeftMin, percent);
			s.userLeftMax = CPMathUtility.TransitionDouble(this.userLeftMax, s.userLeftMax, percent);
			s.userRightMin = CPMathUtility.TransitionDouble(this.userRightMin, s.userRightMin, percent);
			s.userRightMax = CPMathUtility.TransitionDouble(this.userRightMax, s.userRightMax, percent);
			s.userTopMin = CPMathUtility.TransitionDouble(this.userTopMin, s.userTopMin, percent);
			s.userTopMax = CPMathUtility.TransitionDouble(this.userTopMax, s.userTopMax, percent);
			s.userBottomMin = CPMathUtility.TransitionDouble(this.userBottomMin, s.userBottomMin, percent);
			s.userBottomMax = CPMathUtility.TransitionDouble(this.userBottomMax, s.userBottomMax, percent);

			// Padding and log bases are floats, so they use the native-number blend instead of the
			// double one.
			s.outerPadding = CPMathUtility.TransitionNativeNumber(this.outerPadding, s.outerPadding, percent);

			s.yAxisLeftLogBase = CPMathUtility.TransitionNativeNumber(this.yAxisLeftLogBase, s.yAxisLeftLogBase, percent);
			s.yAxisRightLogBase = CPMathUtility.TransitionNativeNumber(this.yAxisRightLogBase, s.yAxisRightLogBase, percent);
			s.xAxisTopLogBase = CPMathUtility.TransitionNativeNumber(this.xAxisTopLogBase, s.xAxisTopLogBase, percent);
			s.xAxisBottomLogBase = CPMathUtility.TransitionNativeNumber(this.xAxisBottomLogBase, s.xAxisBottomLogBase, percent);
		}

		/// <summary>
		/// Works out the axis structure from the series list. It resolves the log flags, finds
		/// which axes are used, the shortest data length, the shared labels and the raw min/max per
		/// axis. It then applies user bounds, pre-aligns zero between paired axes and sets
		/// categoryAxisLocation from mode.
		/// </summary>
		protected override void CalculateStructInfo()
		{
			base.CalculateStructInfo();

			this.resolvedYAxisLeftIsLogarithmic = this.yAxisLeftIsLogarithmic;
			this.resolvedYAxisRightIsLogarithmic = this.yAxisRightIsLogarithmic;
			this.resolvedXAxisTopIsLogarithmic = this.xAxisTopIsLogarithmic;
			this.resolvedXAxisBottomIsLogarithmic = this.xAxisBottomIsLogarithmic;

			// Under 100% stacking every axis is forced linear, which matches the percent
			// formatting that CalculateFontInfo switches to in that mode.
			if (this.actualStack100ModeEnabled)
			{
				this.resolvedYAxisLeftIsLogarithmic = false;
				this.resolvedYAxisRightIsLogarithmic = false;
				this.resolvedXAxisTopIsLogarithmic = false;
				this.resolvedXAxisBottomIsLogarithmic = false;
			}

			this.hasLeftAxis = this.hasRightAxis = this.hasTopAxis = this.hasBottomAxis = false;

			// With no series, the ranges and itemCount keep whatever values they had from before.
			if (this.seriesCount > 0)
			{
				// Each range starts inverted, min at Single.MaxValue and max at Single.MinValue,
				// so the first Min/Max in CalculateAxisMinMax replaces both ends. An axis that no
				// series touches stays inverted.
				this.minLeft = this.minRight = this.minTop = this.minBottom = Single.MaxValue;
				this.maxLeft = this.maxRight = this.maxTop = this.maxBottom = Single.MinValue;
				// itemCount starts at Int32.MaxValue so the Math.Min below keeps the shortest
				// array.
				this.itemCount = Int32.MaxValue;

				this.sideBySideSeriesCount = 0;

				for (int i = 0; i < this.seriesCount; i++)
				{
					SeriesObject series = (SeriesObject)this.seriesList[i];

					// The last series with a non-empty label list wins. longestLabel is taken from
					// the same series, so CalculateFontInfo measures text from the labels that are
					// actually used.
					if (series.labels != null && series.labels.Count > 0)
					{
						this.labels = series.labels;
						this.longestLabel = series.longestLabel;
					}

					// itemCount becomes the shortest data array over every stack of every series.
					// For example, lengths 12, 10 and 11 give 10, so indices 0..itemCount-1 exist
					// in each array.
					for (int s = 0; s < series.stackKeys.Count; s++)
					{
						double[] data = (double[])series.data[s];
						this.itemCount = Math.Min(this.itemCount, data.Length);
					}

					// The OR keeps earlier results, so one series on an axis is enough to mark
					// that axis present.
					this.hasLeftAxis = this.hasLeftAxis || series.yLocation == YAxisLocation.Left;
					this.hasRightAxis = this.hasRightAxis || series.yLocation == YAxisLocation.Right;
					this.hasTopAxis = this.hasTopAxis || series.xLocation == XAxisLocation.Top;
					this.hasBottomAxis = this.hasBottomAxis || series.xLocation == XAxisLocation.Bottom;

					this.CalculateAxisMinMax(series);
				}
			}

			// A range with a single value would make max - min zero, which is a divisor in the
			// position helpers. Widening it by 0.5 each way turns, for example, 5..5 into
			// 4.5..5.5.
			if (this.minLeft == this.maxLeft)
			{
				this.minLeft -= .5;
				this.maxLeft += .5;
			}

			if (this.minRight == this.maxRight)
			{
				this.minRight -= .5;
				this.maxRight += .5;
			}

			if (this.minTop == this.maxTop)
			{
				this.minTop -= .5;
				this.maxTop += .5;
			}

			if (this.minBottom == this.maxBottom)
			{
				this.minBottom -= .5;
				this.maxBottom += .5;
			}

			// Under 100% stacking the user bounds are ignored, so the ranges come only from
			// stacked series data.
			if (!this.actualStack100ModeEnabled)
			{
				if (!Double.IsNaN(this.userLeftMin))
				{
					this.minLeftFixed = true;
					this.minLeft = this.userLeftMin;
				}

				if (!Double.IsNaN(this.userLeftMax))
				{
					this.maxLeftFixed = true;
					this.maxLeft = this.userLeftMax;
				}

				if (!Double.IsNaN(this.userRightMin))
				{
					this.minRightFixed = true;
					this.minRight = this.userRightMin;
				}

				if (!Double.IsNaN(this.userRightMax))
				{
					this.maxRightFixed = true;
					this.maxRight = this.userRightMax;
				}

				if (!Double.IsNaN(this.userTopMin))
				{
					this.minTopFixed = true;
					this.minTop = this.userTopMin;
				}

				if (!Double.IsNaN(this.userTopMax))
				{
					this.maxTopFixed = true;
					this.maxTop = this.userTopMax;
				}

				if (!Double.IsNaN(this.userBottomMin))
				{
					this.minBottomFixed = true;
					this.minBottom = this.userBottomMin;
				}

				if (!Double.IsNaN(this.userBottomMax))
				{
					this.maxBottomFixed = true;
					this.maxBottom = this.userBottomMax;
				}
			}

			// we need to align the min and max so that the 0 values overlap if they exist
			if (this.hasLeftAxis && this.hasRightAxis && this.alignNumericAxesByZero)
			{
				// Left starts at 0 and right ends at 0, so each range is mirrored around zero. For
				// example, left 0..50 and right -20..0 become -50..50 and -20..20.
				if (this.minLeft == 0 && this.maxRight == 0 && !this.minLeftFixed && !this.maxRightFixed)
				{
					this.minLeft = this.maxLeft * -1;
					this.maxRight = this.minRight * -1;
				}
				else if (this.maxLeft == 0 && this.minRight == 0 && !this.maxLeftFixed && !this.minRightFixed)
				{
					// Left ends at 0 and right starts at 0, so the mirror is the other way. For
					// example, left -30..0 and right 0..40 become -30..30 and -40..40.
					this.maxLeft = this.minLeft * -1;
					this.minRight = this.maxRight * -1;
				}
				else if (this.minLeft == 0 && this.minRight < 0 && this.maxRight > 0 && !this.minLeftFixed)
				{
					// Left starts at 0 while right spans zero. minLeft becomes -maxLeft times the
					// share of the right span below zero. For example, right -25..75 with maxLeft
					// 60 gives -60 * (1 - 75/100) = -15.
					this.minLeft = -1 * this.maxLeft * (1 - this.maxRight / (this.maxRight - this.minRight));
				}
				else if (this.maxLeft == 0 && this.minRight < 0 && this.maxRight > 0 && !this.maxLeftFixed)
				{
					// Left ends at 0 while right spans zero. maxLeft becomes -minLeft times the
					// share of the right span above zero. For example, right -25..75 with minLeft
					// -40 gives 40 * 0.75 = 30.
					this.maxLeft = -1 * this.minLeft * (this.maxRight / (this.maxRight - this.minRight));
				}
			}

			// The same four cases apply to the horizontal pair, with top taking the left axis's
			// role and bottom the right axis's.
			if (this.hasTopAxis && this.hasBottomAxis && this.alignNumericAxesByZero)
			{
				if (this.minTop == 0 && this.maxBottom == 0 && !this.minTopFixed && !this.maxBottomFixed)
				{
					this.minTop = this.maxTop * -1;
					this.maxBottom = this.minBottom * -1;
				}
				else if (this.maxTop == 0 && this.minBottom == 0 && !this.maxTopFixed && !this.minBottomFixed)
				{
					this.maxTop = this.minTop * -1;
					this.minBottom = this.maxBottom * -1;
				}
				else if (this.minTop == 0 && this.minBottom < 0 && this.maxBottom > 0 && !this.minTopFixed)
				{
					this.minTop = -1 * this.maxTop * (1 - this.maxBottom / (this.maxBottom - this.minBottom));
				}
				else if (this.maxTop == 0 && this.minBottom < 0 && this.maxBottom > 0 && !this.maxTopFixed)
				{
					this.maxTop = -1 * this.minTop * (this.maxBottom / (this.maxBottom - this.minBottom));
				}
			}

			// A mode not listed leaves categoryAxisLocation as it was.
			switch (this.mode)
			{
				case ChartAxisMode.CategoryYNumericX:
					this.categoryAxisLocation = AxisLocation.Y;
					break;

				case ChartAxisMode.NumericYCategoryX:
					this.categoryAxisLocation = AxisLocation.X;
					break;

				case ChartAxisMode.NumericYNumericX:
					this.categoryAxisLocation = AxisLocation.None;
					break;
			}
		}

		/// <summary>
		/// Measures text for the layout. In category-on-Y mode it shrinks the font until the
		/// longest label fits in half the width. It then records the label height and widths and,
		/// for each numeric axis in use, formats and measures sample values to estimate its widest
		/// tick label.
		/// </summary>
		protected override void CalculateFontInfo()
		{
			base.CalculateFontInfo();

			// When there are no category labels, a fixed placeholder is measured so that
			// labelTextHeight still gets a real line height.
			string strToMeasure = (this.longestLabel == null) ? "temp" : this.longestLabel;

			if (this.mode == ChartAxisMode.CategoryYNumericX)
			{
				// Lowers fontSize by one per pass until the longest label plus 10% is under half
				// the chart width, or until minFontSize is passed. For example, a width of 400
				// needs a measured width below about 181.8.
				while (this.fontSize >= this.minFontSize)
				{
					NativeSize measuredSize = NativeUtility.Utility().MeasureText(strToMeasure, this.fontName, this.fontSize);
					if ((measuredSize.Width * 1.1) < (this.Width / 2))
					{
						break;
					}

					this.fontSize--;
				}
			}

			// Height ignores the baseline. maxLabelWidth keeps the same 10% margin as the fit test
			// above, so the reserved strip matches that test.
			NativeSize ns = NativeUtility.Utility().MeasureTextIgnoreBaseline(strToMeasure, this.fontName, this.fontSize);
			this.labelTextHeight = ns.Height;
			this.maxLabelWidth = (float)(ns.Width * 1.1);

			this.minLabelWidth = NativeUtility.Utility().MeasureText("W", this.fontName, this.fontSize).Width;

			// The format settings are copied to locals so that 100% stacking can override them for
			// measuring without changing the snapshot's own settings.
			CPMKFormattingType tempPrimaryAxisValueFormatMKFormatting = this.primaryAxisValueFormatMKFormatting;
			FormatSettingsNegativeNumberMode tempPrimaryAxisValueFormatNegativeMode = this.primaryAxisValueFormatNegativeMode;
			FormatSettingsNumberType tempPrimaryAxisValueFormatType = this.primaryAxisValueFormatType;
			int tempPrimaryAxisValueFormatFractionDigits = this.primaryAxisValueFormatFractionDigits;
			string tempPrimaryAxisValueFormatCurrencySymbol = this.primaryAxisValueFormatCurrencySymbol;
			bool tempPrimaryAxisValueFormatShowGroupingSeparator = this.primaryAxisValueFormatShowGroupingSeparator;
			string tempPrimaryAxisValueFormatLocale = this.primaryAxisValueFormatLocale;

			// Right and top use the secondary format only when useSecondaryAxisValueFormat is set.
			// Otherwise they mirror the primary format.
			CPMKFormattingType tempSecondaryAxisValueFormatMKFormatting = this.useSecondaryAxisValueFormat ? this.secondaryAxisValueFormatMKFormatting : this.primaryAxisValueFormatMKFormatting;
			FormatSettingsNegativeNumberMode tempSecondaryAxisValueFormatNegativeMode = this.useSecondaryAxisValueFormat ? this.secondaryAxisValueFormatNegativeMode : this.primaryAxisValueFormatNegativeMode;
			FormatSettingsNumberType tempSecondaryAxisValueFormatType = this.useSecondaryAxisValueFormat ? this.secondaryAxisValueFormatType : this.primaryAxisValueFormatType;
			int tempSecondaryAxisValueFormatFractionDigits = this.useSecondaryAxisValueFormat ? this.secondaryAxisValueFormatFractionDigits : this.primaryAxisValueFormatFractionDigits;
			string tempSecondaryAxisValueFormatCurrencySymbol = this.useSecondaryAxisValueFormat ? this.secondaryAxisValueFormatCurrencySymbol : this.primaryAxisValueFormatCurrencySymbol;
			bool tempSecondaryAxisValueFormatShowGroupingSeparator = this.useSecondaryAxisValueFormat ? this.secondaryAxisValueFormatShowGroupingSeparator : this.primaryAxisValueFormatShowGroupingSeparator;
			string tempSecondaryAxisValueFormatLocale = this.useSecondaryAxisValueFormat ? this.secondaryAxisValueFormatLocale : this.primaryAxisValueFormatLocale;

			// Under 100% stacking both formats become whole percentages with no MK formatting and
			// no grouping. The negative mode, currency symbol and locale are kept.
			if (this.actualStack100ModeEnabled)
			{
				tempPrimaryAxisValueFormatMKFormatting = tempSecondaryAxisValueFormatMKFormatting = CPMKFormattingType.None;
				tempPrimaryAxisValueFormatType = tempSecondaryAxisValueFormatType = FormatSettingsNumberType.Percent;
				tempPrimaryAxisValueFormatFractionDigits = tempSecondaryAxisValueFormatFractionDigits = 0;
				tempPrimaryAxisValueFormatShowGroupingSeparator = tempSecondaryAxisValueFormatShowGroupingSeparator = false;
			}

			// Zeroed first so that an absent axis reserves no width.
			this.maxValueLeftAxisTextWidth = 0;
			if (this.hasLeftAxis)
			{
				// Three samples stand in for every tick label: the rounded max, the rounded min
				// and a tenth of the span, and the widest wins. For example, left -5..120 measures
				// labels for NextRoundNumber of 120, of -5 and of 12.5.
				string maxValueLeftAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber(this.maxLeft), tempPrimaryAxisValueFormatMKFormatting, tempPrimaryAxisValueFormatNegativeMode, tempPrimaryAxisValueFormatType, tempPrimaryAxisValueFormatFractionDigits, tempPrimaryAxisValueFormatShowGroupingSeparator, tempPrimaryAxisValueFormatCurrencySymbol, tempPrimaryAxisValueFormatLocale);
				string minValueLeftAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber(this.minLeft), tempPrimaryAxisValueFormatMKFormatting, tempPrimaryAxisValueFormatNegativeMode, tempPrimaryAxisValueFormatType, tempPrimaryAxisValueFormatFractionDigits, tempPrimaryAxisValueFormatShowGroupingSeparator, tempPrimaryAxisValueFormatCurrencySymbol, tempPrimaryAxisValueFormatLocale);
				string middleValueLeftAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber((this.maxLeft - this.minLeft) / 10), tempPrimaryAxisValueFormatMKFormatting, tempPrimaryAxisValueFormatNegativeMode, tempPrimaryAxisValueFormatType, tempPrimaryAxisValueFormatFractionDigits, tempPrimaryAxisValueFormatShowGroupingSeparator, tempPrimaryAxisValueFormatCurrencySymbol, tempPrimaryAxisValueFormatLocale);

				NativeSize maxValueLeftAxisSize = NativeUtility.Utility().MeasureText(maxValueLeftAxisText, this.fontName, this.fontSize);
				NativeSize minValueLeftAxisSize = NativeUtility.Utility().MeasureText(minValueLeftAxisText, this.fontName, this.fontSize);
				NativeSize middleValueLeftAxisSize = NativeUtility.Utility().MeasureText(middleValueLeftAxisText, this.fontName, this.fontSize);

				this.maxValueLeftAxisTextWidth = ChartsUtility.Max(maxValueLeftAxisSize.Width, minValueLeftAxisSize.Width, middleValueLeftAxisSize.Width);
			}

			// Bottom uses the primary format like left. It also keeps the min label's own width,
			// half of which CalculateSizeInfo reserves to the left of the plot.
			this.minValueBottomAxisTextWidth = 0;
			this.maxValueBottomAxisTextWidth = 0;
			if (this.hasBottomAxis)
			{
				string maxValueBottomAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber(this.maxBottom), tempPrimaryAxisValueFormatMKFormatting, tempPrimaryAxisValueFormatNegativeMode, tempPrimaryAxisValueFormatType, tempPrimaryAxisValueFormatFractionDigits, tempPrimaryAxisValueFormatShowGroupingSeparator, tempPrimaryAxisValueFormatCurrencySymbol, tempPrimaryAxisValueFormatLocale);
				string minValueBottomAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber(this.minBottom), tempPrimaryAxisValueFormatMKFormatting, tempPrimaryAxisValueFormatNegativeMode, tempPrimaryAxisValueFormatType, tempPrimaryAxisValueFormatFractionDigits, tempPrimaryAxisValueFormatShowGroupingSeparator, tempPrimaryAxisValueFormatCurrencySymbol, tempPrimaryAxisValueFormatLocale);
				string middleValueBottomAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber((this.maxBottom - this.minBottom) / 10), tempPrimaryAxisValueFormatMKFormatting, tempPrimaryAxisValueFormatNegativeMode, tempPrimaryAxisValueFormatType, tempPrimaryAxisValueFormatFractionDigits, tempPrimaryAxisValueFormatShowGroupingSeparator, tempPrimaryAxisValueFormatCurrencySymbol, tempPrimaryAxisValueFormatLocale);

				NativeSize maxValueBottomAxisSize = NativeUtility.Utility().MeasureText(maxValueBottomAxisText, this.fontName, this.fontSize);
				NativeSize minValueBottomAxisSize = NativeUtility.Utility().MeasureText(minValueBottomAxisText, this.fontName, this.fontSize);
				NativeSize middleValueBottomAxisSize = NativeUtility.Utility().MeasureText(middleValueBottomAxisText, this.fontName, this.fontSize);

				this.minValueBottomAxisTextWidth = minValueBottomAxisSize.Width;
				this.maxValueBottomAxisTextWidth = ChartsUtility.Max(maxValueBottomAxisSize.Width, minValueBottomAxisSize.Width, middleValueBottomAxisSize.Width);
			}

			this.maxValueRightAxisTextWidth = 0;
			// Right uses the secondary format, or the mirrored primary one, so its samples can
			// format differently from left's.
			if (this.hasRightAxis)
			{
				string maxValueRightAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber(this.maxRight), tempSecondaryAxisValueFormatMKFormatting, tempSecondaryAxisValueFormatNegativeMode, tempSecondaryAxisValueFormatType, tempSecondaryAxisValueFormatFractionDigits, tempSecondaryAxisValueFormatShowGroupingSeparator, tempSecondaryAxisValueFormatCurrencySymbol, tempSecondaryAxisValueFormatLocale);
				string minValueRightAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber(this.minRight), tempSecondaryAxisValueFormatMKFormatting, tempSecondaryAxisValueFormatNegativeMode, tempSecondaryAxisValueFormatType, tempSecondaryAxisValueFormatFractionDigits, tempSecondaryAxisValueFormatShowGroupingSeparator, tempSecondaryAxisValueFormatCurrencySymbol, tempSecondaryAxisValueFormatLocale);
				string middleValueRightAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber((this.maxRight - this.minRight) / 10), tempSecondaryAxisValueFormatMKFormatting, tempSecondaryAxisValueFormatNegativeMode, tempSecondaryAxisValueFormatType, tempSecondaryAxisValueFormatFractionDigits, tempSecondaryAxisValueFormatShowGroupingSeparator, tempSecondaryAxisValueFormatCurrencySymbol, tempSecondaryAxisValueFormatLocale);

				NativeSize maxValueRightAxisSize = NativeUtility.Utility().MeasureText(maxValueRightAxisText, this.fontName, this.fontSize);
				NativeSize minValueRightAxisSize = NativeUtility.Utility().MeasureText(minValueRightAxisText, this.fontName, this.fontSize);
				NativeSize middleValueRightAxisSize = NativeUtility.Utility().MeasureText(middleValueRightAxisText, this.fontName, this.fontSize);

				this.maxValueRightAxisTextWidth = ChartsUtility.Max(maxValueRightAxisSize.Width, minValueRightAxisSize.Width, middleValueRightAxisSize.Width);
			}

			this.minValueTopAxisTextWidth = 0;
			this.maxValueTopAxisTextWidth = 0;
			// Top mirrors bottom: it keeps both the min-label width and the widest sample, and
			// uses the secondary format.
			if (this.hasTopAxis)
			{
				string maxValueTopAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber(this.maxTop), tempSecondaryAxisValueFormatMKFormatting, tempSecondaryAxisValueFormatNegativeMode, tempSecondaryAxisValueFormatType, tempSecondaryAxisValueFormatFractionDigits, tempSecondaryAxisValueFormatShowGroupingSeparator, tempSecondaryAxisValueFormatCurrencySymbol, tempSecondaryAxisValueFormatLocale);
				string minValueTopAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber(this.minTop), tempSecondaryAxisValueFormatMKFormatting, tempSecondaryAxisValueFormatNegativeMode, tempSecondaryAxisValueFormatType, tempSecondaryAxisValueFormatFractionDigits, tempSecondaryAxisValueFormatShowGroupingSeparator, tempSecondaryAxisValueFormatCurrencySymbol, tempSecondaryAxisValueFormatLocale);
				string middleValueTopAxisText = ChartsUtility.LabelForValue(ChartsUtility.NextRoundNumber((this.maxTop - this.minTop) / 10), tempSecondaryAxisValueFormatMKFormatting, tempSecondaryAxisValueFormatNegativeMode, tempSecondaryAxisValueFormatType, tempSecondaryAxisValueFormatFractionDigits, tempSecondaryAxisValueFormatShowGroupingSeparator, tempSecondaryAxisValueFormatCurrencySymbol, tempSecondaryAxisValueFormatLocale);

				NativeSize maxValueTopAxisSize = NativeUtility.Utility().MeasureText(maxValueTopAxisText, this.fontName, this.fontSize);
				NativeSize minValueTopAxisSize = NativeUtility.Utility().MeasureText(minValueTopAxisText, this.fontName, this.fontSize);
				NativeSize middleValueTopAxisSize = NativeUtility.Utility().MeasureText(middleValueTopAxisText, this.fontName, this.fontSize);

				this.minValueTopAxisTextWidth = minValueTopAxisSize.Width;
				this.maxValueTopAxisTextWidth = ChartsUtility.Max(maxValueTopAxisSize.Width, minValueTopAxisSize.Width, middleValueTopAxisSize.Width);
			}
		}

		/// <summary>
		/// Reserves room around the plot: widths for y labels and titles, and heights for x labels
		/// and titles. Labels that would take too much space are hidden. From that it derives
		/// canvasFrameWidth and canvasFrameHeight, the scroll window and, for the category axis,
		/// the slot size, grouping interval and spacing.
		/// </summary>
		protected override void CalculateSizeInfo()
		{
			base.CalculateSizeInfo();

			this.resolvedXAxisBottomLabelsHidden = this.xAxisBottomLabelsHidden;
			this.resolvedXAxisTopLabelsHidden = this.xAxisTopLabelsHidden;
			this.resolvedYAxisLeftLabelsHidden = this.yAxisLeftLabelsHidden;
			this.resolvedYAxisRightLabelsHidden = this.yAxisRightLabelsHidden;

			// In category-on-Y mode the left strip holds category text, so it is as wide as the
			// longest label. In the numeric modes it holds the widest formatted value, and only
			// when a left axis exists.
			this.yAxisLeftWidth = 0;
			switch (this.mode)
			{
				case ChartAxisMode.CategoryYNumericX:
					if (!this.resolvedYAxisLeftLabelsHidden)
						this.yAxisLeftWidth = this.maxLabelWidth;
					break;
				case ChartAxisMode.NumericYCategoryX:
					if (this.hasLeftAxis && !this.resolvedYAxisLeftLabelsHidden)
						this.yAxisLeftWidth = this.maxValueLeftAxisTextWidth;
					break;
				case ChartAxisMode.NumericYNumericX:
					if (this.hasLeftAxis && !this.resolvedYAxisLeftLabelsHidden)
						this.yAxisLeftWidth = this.maxValueLeftAxisTextWidth;
					break;
				default:
					break;
			}

			this.yAxisRightWidth = 0;
			if (this.hasRightAxis && !this.resolvedYAxisRightLabelsHidden)
				this.yAxisRightWidth = this.maxValueRightAxisTextWidth;

			float preservedYAxisLeftWidth = 0.0f;
			float preservedYAxisRightWidth = 0.0f;
			// When x is numeric, half of the first and last x label widths is reserved at the left
			// and right edges. If category text already takes half the width or more, the x labels
			// are hidden instead of being given that room.
			if (this.mode == ChartAxisMode.CategoryYNumericX || this.mode == ChartAxisMode.NumericYNumericX)
			{
				if (Math.Ceiling(this.maxLabelWidth) < this.Width * .5f)
				{
					// For example, a min bottom label 30 wide with no top axis reserves 15 on the
					// left. The left strip keeps the larger of that and its own label width.
					float topMax = this.hasTopAxis && !this.resolvedXAxisTopLabelsHidden ? (this.minValueTopAxisTextWidth / 2) : 0;
					float bottomMax = this.hasBottomAxis && !this.resolvedXAxisBottomLabelsHidden ? (this.minValueBottomAxisTextWidth / 2) : 0;
					preservedYAxisLeftWidth = Math.Max(topMax, bottomMax);
					this.yAxisLeftWidth = Math.Max(this.yAxisLeftWidth, preservedYAxisLeftWidth);

					topMax = this.hasTopAxis && !this.resolvedXAxisTopLabelsHidden ? (this.maxValueTopAxisTextWidth / 2) : 0;
					bottomMax = this.hasBottomAxis && !this.resolvedXAxisBottomLabelsHidden ? (this.maxValueBottomAxisTextWidth / 2) : 0;
					preservedYAxisRightWidth = Math.Max(topMax, bottomMax);
					this.yAxisRightWidth = Math.Max(this.yAxisRightWidth, preservedYAxisRightWidth);
				}
				else
				{
					this.resolvedXAxisBottomLabelsHidden = true;
					this.resolvedXAxisTopLabelsHidden = true;
				}
			}

			// If the two y strips would take more than 60% of the width (180 for a 300-wide
			// chart), the y labels are hidden. The strips then shrink to the half-label
			// reservations above, which are zero in category-on-X mode.
			if (this.yAxisLeftWidth + this.yAxisRightWidth > this.Width * .6f)
			{
				this.resolvedYAxisLeftLabelsHidden = true;
				this.resolvedYAxisRightLabelsHidden = true;

				// discard computed widths
				this.yAxisLeftWidth = preservedYAxisLeftWidth;
				this.yAxisRightWidth = preservedYAxisRightWidth;
			}

			// Each title strip is two label lines tall, or wide on the y sides.
			float textHeight = this.labelTextHeight * 2;

			bool canHaveAxisTitle = this.CanHaveAxisTitle();

			this.yAxisLeftTitleWidth = 0;
			// A y title is dropped when it is empty or when its measured width is not less than
			// the chart height.
			if (canHaveAxisTitle && this.hasLeftAxis && this.yAxisLeftTitle != null && this.yAxisLeftTitle.Length > 0 && NativeUtility.Utility().MeasureText(this.yAxisLeftTitle, this.fontName, this.fontSize).Width < this.Height)
				this.yAxisLeftTitleWidth = textHeight;

			this.yAxisRightTitleWidth = 0;
			if (canHaveAxisTitle && this.hasRightAxis && this.yAxisRightTitle != null && this.yAxisRightTitle.Length > 0 && NativeUtility.Utility().MeasureText(this.yAxisRightTitle, this.fontName, this.fontSize).Width < this.Height)
				this.yAxisRightTitleWidth = textHeight;

			this.canvasFrameWidth = this.Width - ((this.outerPadding * 2
				+ ((this.hasLeftAxis) ? this.outerAxisPadding + this.axisLineThickness : 0)
				+ ((this.hasRightAxis) ? this.outerAxisPadding + this.axisLineThickness : 0)
				+ this.innerAxisPadding * 2)
				+ this.yAxisLeftWidth
				+ this.yAxisRightWidth
				+ this.yAxisLeftTitleWidth
				+ this.yAxisRightTitleWidth)
				- this.legendWidthToRemove;

			// horizontalScaleDiff is everything that is not plot. horizontalScaleMin is the scroll
			// offset: scale.X of the zoomed full width.
			float horizontalScaleDiff = this.Width - this.canvasFrameWidth;
			float totalWidth = this.Width * this.scale.Width;
			float totalHeight = this.Height * this.scale.Height;

			this.horizontalScaleMin = totalWidth * this.scale.X;
			this.horizontalScaleMax = this.horizontalScaleMin + this.canvasFrameWidth;

			// Removing the non-plot part leaves the zoomed plot length that categories spread
			// over. For example, width 400 at scale.Width 2 with a diff of 57 gives 800 - 57 =
			// 743.
			totalWidth -= horizontalScaleDiff;

			this.xAxisTopHeight = 0;
			this.xAxisBottomHeight = 0;
			// Categories share totalWidth evenly. When a slot is thinner than one text line,
			// valueInterval becomes how many items one label spans. For example, 743 px over 200
			// items is 3.715 px, and 12 px text gives ceil(3.23) = 4.
			if (this.mode == ChartAxisMode.NumericYCategoryX)
			{
				int labelCount = this.itemCount;
				this.itemSize = totalWidth / labelCount;

				float horizontalLabelSpace = labelTextHeight;
				if (this.xAxisBottomLabelsHidden)
					horizontalLabelSpace = 0;

				if (this.itemSize < horizontalLabelSpace)
				{
					this.valueInterval = (int)Math.Ceiling(horizontalLabelSpace / this.itemSize);

					// A negative itemSize, from a plot narrower than its margins, gives a negative
					// interval. It is clamped to 0, which CalculateDataInfo treats as nothing to
					// show.
					if (this.valueInterval < 0)
						this.valueInterval = 0;

					if (this.valueInterval > 1) // if it was 1 or 0 we would not need to adjust
					{
						// Items are grouped by the interval and the slots recomputed, so
						// labelCount now counts groups. For example, 4 * 3.715 = 14.86 px,
						// ceil(743 / 14.86) = 50 slots of 14.86 px.
						float newItemSize = this.valueInterval * this.itemSize;
						labelCount = (int)Math.Ceiling(totalWidth / newItemSize);
						this.itemSize = totalWidth / labelCount;
					}
				}


				// categorySpacingPercent of each slot is gap, with one gap before every slot and
				// one after the last, hence labelCount + 1 gaps. For example, 50 slots of 14.86 at
				// 20% give gaps of 2.972, and (743 - 151.6) / 50 = 11.83 per item.
				this.itemSpacing = this.itemSize * this.categorySpacingPercent;
				float nonSpacingTotalWidth = totalWidth - this.itemSpacing * (labelCount + 1);
				this.itemSizeWithSpacing = nonSpacingTotalWidth / labelCount;

				// With several side-by-side series the item is split. Each gap is 10% of an equal
				// share, and there is one more gap than there are series. For example, 11.83 px
				// and 3 series give a gap of 0.394, and (11.83 - 1.58) / 3 = 3.42 each.
				if (this.sideBySideSeriesCount == 1 || this.sideBySideSeriesCount == 0)
				{
					this.itemSpacingSideBySide = 0;
					this.itemSizeSideBySide = this.itemSizeWithSpacing;
				}
				else
				{
					this.itemSpacingSideBySide = (this.itemSizeWithSpacing / this.sideBySideSeriesCount) * 0.1f;

					float sideBySideSpaceWidth = this.itemSizeWithSpacing - (this.itemSpacingSideBySide * (this.sideBySideSeriesCount + 1));
					this.itemSizeSideBySide = sideBySideSpaceWidth / this.sideBySideSeriesCount;
				}

				// Bottom category labels are rotated until their bounding box fits a slot, and
				// that box height becomes the strip height.
				if (!this.resolvedXAxisBottomLabelsHidden && this.labels != null)
				{
					float labelWidth = (float)Math.Ceiling(this.maxLabelWidth);
					float labelHeight = (float)Math.Ceiling(this.labelTextHeight);

					// calc originalLabelSize width
					float originalWidth = labelWidth;
					float originalHeight = labelHeight;

					RectRotationBounds rrb = new RectRotationBounds();

					this.labelAngle = 0;
					// When items are grouped, labels go straight to 90 degrees and the rotated
					// bounds of the upright box give the space used.
					if (this.valueInterval > 1)
					{
						// calc labelWidth at 90
						this.labelAngle = 90;
						ChartsUtility.CalculateBoundsOfRect(rrb
							, 0, 0
							, originalWidth, originalHeight
							, CPMathUtility.ConvertDegreesToRadians(this.labelAngle));

						labelWidth = rrb.width;
						labelHeight = rrb.height;
					}
					else
					{
						// Otherwise the angle rises one degree at a time until the rotated
						// bounding width fits the item, or until it reaches 90. For example, a 60
						// x 12 label in a 40 px item turns until its rotated width drops to 40 or
						// below.
						while ((int)labelWidth > this.itemSizeWithSpacing && this.labelAngle <= 89)
						{
							this.labelAngle += 1;

							ChartsUtility.CalculateBoundsOfRect(rrb
								, 0, 0
								, originalWidth, originalHeight
								, CPMathUtility.ConvertDegreesToRadians(this.labelAngle));

							labelWidth = rrb.width;
							labelHeight = rrb.height;
						}
					}

					// The strip is at least one "W" wide, so short or unrotated labels still get a
					// minimum height.
					this.xAxisBottomHeight = Math.Max(labelHeight, this.minLabelWidth);
				}
			}

			// When x is numeric, the bottom strip needs one unrotated line. The same holds in the
			// numeric-numeric case below.
			if (this.mode == ChartAxisMode.CategoryYNumericX)
			{
				if (hasBottomAxis && !this.resolvedXAxisBottomLabelsHidden)
					this.xAxisBottomHeight = this.labelTextHeight;
				this.labelAngle = 0;
			}

			if (this.mode == ChartAxisMode.NumericYNumericX)
			{
				if (hasBottomAxis && !this.resolvedXAxisBottomLabelsHidden)
					this.xAxisBottomHeight = this.labelTextHeight;
				this.labelAngle = 0;
			}

			// Top labels are numeric in every mode, so they always take a single line.
			if (hasTopAxis && !this.resolvedXAxisTopLabelsHidden)
				this.xAxisTopHeight = this.labelTextHeight;

			// If the two x strips would take more than half the height, both get no space. The
			// resolved hidden flags are left as they were.
			if (this.xAxisBottomHeight + this.xAxisTopHeight > this.Height * 0.5f)
			{
				this.xAxisTopHeight = 0;
				this.xAxisBottomHeight = 0;
			}

			this.xAxisTopTitleHeight = 0;
			// An x title is dropped when it is empty or when its measured width is not less than
			// the chart width.
			if (canHaveAxisTitle && this.xAxisTopTitle != null && this.xAxisTopTitle.Length > 0 && NativeUtility.Utility().MeasureText(this.xAxisTopTitle, this.fontName, this.fontSize).Width < this.Width)
				this.xAxisTopTitleHeight = textHeight;

			this.xAxisBottomTitleHeight = 0;
			if (canHaveAxisTitle && this.xAxisBottomTitle != null && this.xAxisBottomTitle.Length > 0 && NativeUtility.Utility().MeasureText(this.xAxisBottomTitle, this.fontName, this.fontSize).Width < this.Width)
				this.xAxisBottomTitleHeight = textHeight;


			// Mirrors the width calculation vertically, with top and bottom axes, label strips,
			// titles and the legend height.
			this.canvasFrameHeight = this.Height - ((this.outerPadding * 2
				+ ((this.hasTopAxis) ? this.outerAxisPadding + this.axisLineThickness : 0)
				+ ((this.hasBottomAxis) ? this.outerAxisPadding + this.axisLineThickness : 0)
				+ this.innerAxisPadding * 2)
				+ this.xAxisTopHeight
				+ this.xAxisBottomHeight
				+ this.xAxisTopTitleHeight
				+ this.xAxisBottomTitleHeight)
				- this.legendHeighToRemove;

			float verticalScaleDiff = this.Height - this.canvasFrameHeight;

			// This is the vertical scroll offset. In category-on-Y mode it runs the opposite way.
			// For example, Height 300 at scale.Height 2 gives 300 at scale.Y 0 and 0 at scale.Y
			// 0.5.
			this.verticalScaleMin = totalHeight * this.scale.Y;
			if (this.mode == ChartAxisMode.CategoryYNumericX)
				this.verticalScaleMin = totalHeight * (1 - this.scale.Y) - this.Height;

			this.verticalScaleMax = this.verticalScaleMin + this.canvasFrameHeight;

			totalHeight -= verticalScaleDiff;

			this.availableSize = this.mode == ChartAxisMode.CategoryYNumericX ? totalHeight : totalWidth;

			// Same grouping as the horizontal case, but the slot count uses Math.Round rather than
			// Ceiling. Here only a side-by-side count of exactly 1 skips the split.
			if (this.mode == ChartAxisMode.CategoryYNumericX)
			{
				int labelCount = itemCount;
				this.itemSize = totalHeight / labelCount;

				float verticalLabelSpace = this.labelTextHeight;

				if (this.itemSize < verticalLabelSpace)
				{
					this.valueInterval = (int)Math.Ceiling(verticalLabelSpace / this.itemSize);

					if (this.valueInterval < 0)
						this.valueInterval = 0;

					if (this.valueInterval > 1) // if it was 1 or 0 we would not need to adjust
					{
						float newItemSize = this.valueInterval * this.itemSize;
						labelCount = (int)Math.Round(totalHeight / newItemSize);
						this.itemSize = totalHeight / labelCount;
					}
				}

				this.itemSpacing = this.itemSize * this.categorySpacingPercent;
				float nonSpacingTotalHeight = totalHeight - this.itemSpacing * (labelCount + 1);
				this.itemSizeWithSpacing = nonSpacingTotalHeight / labelCount;

				if (this.sideBySideSeriesCount == 1)
				{
					this.itemSpacingSideBySide = 0;
					this.itemSizeSideBySide = this.itemSizeWithSpacing;
				}
				else
				{
					this.itemSpacingSideBySide = (this.itemSizeWithSpacing / this.sideBySideSeriesCount) * 0.1f;
					float sideBySideSpaceWidth = this.itemSizeWithSpacing - (this.itemSpacingSideBySide * (this.sideBySideSeriesCount + 1));
					this.itemSizeSideBySide = sideBySideSpaceWidth / this.sideBySideSeriesCount;
				}
			}
		}

		/// <summary>
		/// Turns the reserved sizes into coordinates. From left to right it lays out: outer
		/// padding, legend offset, y title, y labels, axis padding and line, inner padding, then
		/// the plot, and the same order runs from top to bottom. It also decides whether text
		/// markers fit.
		/// </summary>
		protected override void CalculatePositionInfo()
		{
			base.CalculatePositionInfo();

			this.canvasFrameX = this.outerPadding + this.legendLeftOffset + this.yAxisLeftTitleWidth + this.yAxisLeftWidth
				+ ((this.hasLeftAxis) ? this.outerAxisPadding + this.axisLineThickness : 0) + this.innerAxisPadding;

			this.canvasFrameY = this.outerPadding + this.legendTopOffset + this.xAxisTopTitleHeight + this.xAxisTopHeight
				+ ((this.hasTopAxis) ? this.outerAxisPadding + this.axisLineThickness : 0) + this.innerAxisPadding;

			// The axis line box starts axisLineThickness plus innerAxisPadding before the plot and
			// is two inner paddings larger than the plot.
			this.axisLinesFrameX = this.outerPadding + this.legendLeftOffset + this.yAxisLeftTitleWidth + ((this.hasLeftAxis) ? this.yAxisLeftWidth + this.outerAxisPadding : 0);
			this.axisLinesFrameY = this.outerPadding + this.legendTopOffset + this.xAxisTopTitleHeight + (hasTopAxis ? this.xAxisTopHeight + this.outerAxisPadding : 0);
			this.axisLinesFrameWidth = this.canvasFrameWidth + this.innerAxisPadding * 2;
			this.axisLinesFrameHeight = this.canvasFrameHeight + this.innerAxisPadding * 2;

			this.xAxisTopFrameX = this.canvasFrameX;
			this.xAxisTopFrameY = this.outerPadding + this.legendTopOffset + this.xAxisTopTitleHeight;
			this.xAxisTopFrameWidth = this.canvasFrameWidth;
			this.xAxisTopFrameHeight = this.xAxisTopHeight;

			this.xAxisBottomFrameX = this.canvasFrameX;
			// The bottom strip sits under the line box, past the line thickness and the axis
			// padding when a bottom axis exists.
			this.xAxisBottomFrameY = this.axisLinesFrameY + this.axisLinesFrameHeight + ((this.hasBottomAxis) ? this.axisLineThickness + this.outerAxisPadding : 0);
			this.xAxisBottomFrameWidth = this.canvasFrameWidth;
			this.xAxisBottomFrameHeight = this.xAxisBottomHeight;

			this.yAxisLeftFrameX = this.outerPadding + this.legendLeftOffset + this.yAxisLeftTitleWidth;
			this.yAxisLeftFrameY = this.canvasFrameY;
			this.yAxisLeftFrameWidth = this.yAxisLeftWidth;
			this.yAxisLeftFrameHeight = this.canvasFrameHeight;

			// The right strip mirrors the bottom one: it sits past the right edge of the line box,
			// plus line and padding when the axis exists.
			this.yAxisRightFrameX = this.axisLinesFrameX + this.axisLinesFrameWidth + ((this.hasRightAxis) ? this.axisLineThickness + this.outerAxisPadding : 0);
			this.yAxisRightFrameY = this.canvasFrameY;
			this.yAxisRightFrameWidth = this.yAxisRightWidth;
			this.yAxisRightFrameHeight = this.canvasFrameHeight;

			// The left and top title frames also take in the legend offset, so they start at the
			// outer padding.
			this.yTitleLeftFrameX = this.outerPadding;
			this.yTitleLeftFrameY = this.canvasFrameY;
			this.yTitleLeftFrameWidth = this.yAxisLeftTitleWidth + this.legendLeftOffset;
			this.yTitleLeftFrameHeight = this.canvasFrameHeight;

			this.yTitleRightFrameX = this.yAxisRightFrameX + this.yAxisRightFrameWidth;
			this.yTitleRightFrameY = this.canvasFrameY;
			this.yTitleRightFrameWidth = this.yAxisRightTitleWidth;
			this.yTitleRightFrameHeight = this.canvasFrameHeight;

			this.xTitleTopFrameX = this.canvasFrameX;
			this.xTitleTopFrameY = this.outerPadding;
			this.xTitleTopFrameWidth = this.canvasFrameWidth;
			this.xTitleTopFrameHeight = this.xAxisTopTitleHeight + this.legendTopOffset;

			this.xTitleBottomFrameX = this.canvasFrameX;
			this.xTitleBottomFrameY = this.xAxisBottomFrameY + this.xAxisBottomFrameHeight;
			this.xTitleBottomFrameWidth = this.canvasFrameWidth;
			this.xTitleBottomFrameHeight = this.xAxisBottomTitleHeight;

			// In category-on-Y mode markers always show. Otherwise they show only when value text
			// fits a side-by-side item. For example, left text 20 wide needs an item of at least
			// 25, and right text 20 wide needs at least 16.
			switch (this.mode)
			{
				case ChartAxisMode.CategoryYNumericX:
					this.textMarkersVisible = true;
					break;
				case ChartAxisMode.NumericYCategoryX:
				case ChartAxisMode.NumericYNumericX:
					this.textMarkersVisible = this.maxValueLeftAxisTextWidth * 1.25 <= this.itemSizeSideBySide && this.maxValueRightAxisTextWidth <= this.itemSizeSideBySide * 1.25 ? true : false;
					break;
				default:
					break;
			}
		}

		/// <summary>
		/// Picks the category indices in view (startIndex..endIndex) and the label step
		/// labelInterval for the category axis. Numeric-numeric charts leave these as they were.
		/// </summary>
		protected override void CalculateDataInfo()
		{
			base.CalculateDataInfo();

			// An interval of 0 means no slots fit. The method returns before the modulo operations
			// below, which would throw DivideByZeroException.
			if (this.valueInterval == 0)
			{
				this.startIndex = 0;
				this.endIndex = 0;
				this.labelInterval = 0;
				return;
			}

			float horizontalVertical;
			switch (this.mode)
			{
				case ChartAxisMode.CategoryYNumericX:
					// Pixels per item over the zoomed axis. The scroll offset divided by that
					// gives the first index, which is snapped down to a multiple of valueInterval.
					// For example, offset 300 at 15 px per item with interval 4 gives 20.
					horizontalVertical = availableSize / itemCount;

					this.startIndex = (int)Math.Floor((verticalScaleMin / horizontalVertical));
					if (this.startIndex < 0)
						this.startIndex = 0;

					this.startIndex -= this.startIndex % this.valueInterval;

					// For example, (300 + 280) / 15 rounds up to 39, then 39 % 4 = 3 is added to
					// give 42, which the clamp below reduces to itemCount - 1.
					this.endIndex = (int)Math.Ceiling(((verticalScaleMin + canvasFrameHeight) / horizontalVertical));

					this.endIndex += this.endIndex % this.valueInterval;

					if (this.endIndex >= this.itemCount)
					{
						this.endIndex = itemCount - 1;
					}

					// Labels skip enough items for one text line to fit, counted in groups. For
					// example, 12 px text over 5 px items gives 3, times interval 4 = 12.
					this.labelInterval = (int)Math.Ceiling((labelTextHeight / itemSizeWithSpacing));
					this.labelInterval *= this.valueInterval;
					break;

				case ChartAxisMode.NumericYNumericX:
					break;
				case ChartAxisMode.NumericYCategoryX:
					// Same as the vertical case, with the horizontal scroll offset and canvas
					// width.
					horizontalVertical = availableSize / itemCount;

					this.startIndex = (int)Math.Floor((horizontalScaleMin / horizontalVertical));
					if (this.startIndex < 0)
						this.startIndex = 0;

					this.startIndex -= this.startIndex % this.valueInterval;

					this.endIndex = (int)Math.Ceiling(((horizontalScaleMin + canvasFrameWidth) / horizontalVertical));

					this.endIndex += this.endIndex % this.valueInterval;

					if (this.endIndex >= this.itemCount)
					{
						this.endIndex = itemCount - 1;
					}

					// When the rotated label is wider than an item, labels skip enough items to
					// fit it, times the grouping interval. Otherwise every group gets a label.
					if (!this.resolvedXAxisBottomLabelsHidden && this.labels != null)
					{
						if ((int)this.rotatedLabelWidth > this.itemSizeWithSpacing)
						{
							labelInterval = (int)Math.Ceiling((rotatedLabelWidth) / (itemSizeWithSpacing));
							labelInterval *= this.valueInterval;
						}
						else
						{
							this.labelInterval = this.valueInterval;
						}
					}
					break;

				default:
					break;
			}
		}

		/// <summary>
		/// One trend point per interval step from startIndex to endIndex inclusive. For example,
		/// 20..39 with interval 4 gives ceil(20 / 4) = 5.
		/// </summary>
		public override int CalculateNumberOfTrendlinePoints(int trendlineIndex)
		{
			base.CalculateNumberOfTrendlinePoints(trendlineIndex);

			int actualStartIndex = this.startIndex;
			return (int)Math.Ceiling((this.endIndex - actualStartIndex + 1) / (double)this.valueInterval);
		}

		/// <summary>
		/// Fills trendPointsX and trendPointsY with pixel positions for one series' trendline,
		/// walking category indices from startIndex by valueInterval. Fitted trend types evaluate
		/// the fit at each index, and other types read a trend value per item. Nothing is written
		/// when trendlineColor equals either of the two values tested or there is no trend data.
		/// </summary>
		public override void CalculateTrendlineData(int trendlineIndex, float[] trendPointsX, float[] trendPointsY)
		{
			base.CalculateTrendlineData(trendlineIndex, trendPointsX, trendPointsY);

			ItemLayoutInfo info = new ItemLayoutInfo();
			SeriesObject series = (SeriesObject)this.seriesList[trendlineIndex];
			if (series.trendlineColor == unchecked((int)0xFFFFFFFF) || series.trendlineColor == 0 || series.trendlineData == null || series.trendlineData.Length == 0)
				return;

			bool isFittingFunction = TrendCalculators.IsFitTrendline(series.trendlineType);
			int tmpStartIndex = this.startIndex;

			if (this.valueInterval == 0)
				return;

			int newStartIndex = tmpStartIndex;
			// For a fit, the category coordinate comes from the interval-adjusted index at value
			// 0. The value coordinate comes from the fit evaluated at the raw index plus one.
			if (isFittingFunction)
			{
				if (categoryAxisLocation == AxisLocation.X)
				{
					// With categories on X, the adjusted index gives X and the fitted value gives
					// Y. The branch below swaps these roles for categories on Y.
					for (int i = 0; i < trendPointsX.Length; i++)
					{
						int newStartIndexByInterval = this.AdjustIndexForInterval(newStartIndex);
						this.CalculateCategoryBounds(info, newStartIndexByInterval, -1, 0, series);
						trendPointsX[i] = info.valueLocationX;

						double val = this.TrendlineEvaluate(series.trendlineType, series.trendlineData, newStartIndex + 1);
						this.CalculateCategoryBounds(info, newStartIndex, -1, val, series);
						trendPointsY[i] = info.valueLocationY;

						newStartIndex += valueInterval;
					}
				}
				else
				{
					for (int i = 0; i < trendPointsX.Length; i++)
					{
						int newStartIndexByInterval = this.AdjustIndexForInterval(newStartIndex);
						this.CalculateCategoryBounds(info, newStartIndexByInterval, -1, 0, series);
						trendPointsY[i] = info.valueLocationY;

						double val = this.TrendlineEvaluate(series.trendlineType, series.trendlineData, newStartIndex + 1);
						this.CalculateCategoryBounds(info, newStartIndex, -1, val, series);
						trendPointsX[i] = info.valueLocationX;

						newStartIndex += valueInterval;
					}
				}
			}
			else
			{
				// The trend value is read at the adjusted index multiplied back by the interval. A
				// NaN ends the walk and leaves the remaining array entries as they were.
				for (int i = 0; i < trendPointsX.Length; i++)
				{
					int newStartIndexByInterval = this.AdjustIndexForInterval(newStartIndex);
					int adjustedNewStartIndex = newStartIndexByInterval * this.valueInterval;
					double startValue = this.TrendValueForItem(adjustedNewStartIndex, trendlineIndex);

					if (double.IsNaN(startValue))
						return;

					if (categoryAxisLocation == AxisLocation.X)
					{
						this.CalculateCategoryBounds(info, newStartIndexByInterval, -1, startValue, series);
						trendPointsX[i] = info.valueLocationX;
						// The value coordinate does not depend on the index, so index 0 is enough
						// to get it.
						this.CalculateCategoryBounds(info, 0, -1, startValue, series);
						trendPointsY[i] = info.valueLocationY;
					}
					else
					{
						this.CalculateCategoryBounds(info, 0, -1, startValue, series);
						trendPointsX[i] = info.valueLocationX;
						this.CalculateCategoryBounds(info, newStartIndexByInterval, -1, startValue, series);
						trendPointsY[i] = info.valueLocationY;
					}

					newStartIndex += valueInterval;
				}
			}
		}

		/// <summary>
		/// Finishes the numeric axes. It sets label budgets, widens ranges for spline curves and
		/// rounds each range. It then picks tick steps and snaps each end to whole steps, re-aligns
		/// zero between paired axes, and finally derives the visible sub-range from zoom and
		/// scroll.
		/// </summary>
		protected override void FinishCalculations()
		{
			base.FinishCalculations();

			// Recorded before rounding, these say whether zero lies in each range. They decide
			// below whether zero alignment replaces plain snapping.
			bool hidesLeftZeroLine = this.minLeft <= 0 && this.maxLeft >= 0;
			bool hidesRightZeroLine = this.minRight <= 0 && this.maxRight >= 0;
			bool hidesTopZeroLine = this.minTop <= 0 && this.maxTop >= 0;
			bool hidesBottomZeroLine = this.minBottom <= 0 && this.maxBottom >= 0;

			// Horizontal labels are limited to a third of how many widest-left-value widths fit
			// across the plot, and vertical labels to a third of how many text lines fit. For
			// example, 343 / 40 / 3 gives 2, and 280 / 12 / 3 gives 7.
			this.numberOfMaxHorizontalNumericLabels = (int)((this.canvasFrameWidth / this.maxValueLeftAxisTextWidth) / 3d);
			this.numberOfMaxVerticalNumericLabels = (int)((this.canvasFrameHeight / this.labelTextHeight) / 3d);

			// At least one label each, because these counts divide the spans when the step sizes
			// are computed.
			if (this.numberOfMaxHorizontalNumericLabels == 0)
				this.numberOfMaxHorizontalNumericLabels = 1;
			if (this.numberOfMaxVerticalNumericLabels == 0)
				this.numberOfMaxVerticalNumericLabels = 1;

			int count = this.seriesList.Count;
			for (int x = 0; x < count; x++)
			{
				SeriesObject o = (SeriesObject)this.seriesList[x];
				// Spline curves can pass beyond their points, so the tangent extremes widen the
				// left and right ranges unless an end is fixed. Top and bottom are not widened
				// here.
				if (o.type == CombinedDataItemType.Spline || o.type == CombinedDataItemType.SplineArea)
				{
					float minTan = o.splineMinTangentValue;
					float maxTan = o.splineMaxTangentValue;

					this.minLeft = this.minLeftFixed ? this.minLeft : Math.Min(this.minLeft, minTan);
					this.maxLeft = this.maxLeftFixed ? this.maxLeft : Math.Max(this.maxLeft, maxTan);
					this.minRight = this.minRightFixed ? this.minRight : Math.Min(this.minRight, minTan);
					this.maxRight = this.maxRightFixed ? this.maxRight : Math.Max(this.maxRight, maxTan);
				}
			}

			// max and min are updated only if min and max are computed and are not fixed
			double[] values = CPMathUtility.CalculateRoundRange(this.minLeft, this.maxLeft, this.minLeftFixed, this.maxLeftFixed, this.resolvedYAxisLeftIsLogarithmic, this.yAxisLeftLogBase);
			// Results are narrowed to float, the same precision used when the ranges were
			// gathered.
			this.minLeft = (float)values[0];
			this.maxLeft = (float)values[1];
			values = CPMathUtility.CalculateRoundRange(this.minRight, this.maxRight, this.minRightFixed, this.maxRightFixed, this.resolvedYAxisRightIsLogarithmic, this.yAxisRightLogBase);
			this.minRight = (float)values[0];
			this.maxRight = (float)values[1];
			values = CPMathUtility.CalculateRoundRange(this.minTop, this.maxTop, this.minTopFixed, this.maxTopFixed, this.resolvedXAxisTopIsLogarithmic, this.xAxisTopLogBase);
			this.minTop = (float)values[0];
			this.maxTop = (float)values[1];
			values = CPMathUtility.CalculateRoundRange(this.minBottom, this.maxBottom, this.minBottomFixed, this.maxBottomFixed, this.resolvedXAxisBottomIsLogarithmic, this.xAxisBottomLogBase);
			this.minBottom = (float)values[0];
			this.maxBottom = (float)values[1];

			// Percent formats count at least one decimal when a step is chosen. Right and top use
			// the secondary count only when the secondary format is on.
			int maxNumericAxisTextDecimals = this.primaryAxisValueFormatType == FormatSettingsNumberType.Percent ? Math.Max(1, this.primaryAxisValueFormatFractionDigits) : this.primaryAxisValueFormatFractionDigits;
			int maxNumericAxisTextDecimals2 = maxNumericAxisTextDecimals;

			if (this.useSecondaryAxisValueFormat)
				maxNumericAxisTextDecimals2 = this.secondaryAxisValueFormatType == FormatSettingsNumberType.Percent ? Math.Max(1, this.secondaryAxisValueFormatFractionDigits) : this.secondaryAxisValueFormatFractionDigits;

			// Step is the span divided by the label budget, passed to NiceNumber. The vertical
			// budget drives left and right, and the horizontal budget drives bottom and top. For
			// example, 0..125 over 7 labels passes 17.86.
			this.numericLeftAxisStepSize = (float)CPMathUtility.NiceNumber((this.maxLeft - this.minLeft) / numberOfMaxVerticalNumericLabels, false, maxNumericAxisTextDecimals, this.actualStack100ModeEnabled);
			this.numericRightAxisStepSize = (float)CPMathUtility.NiceNumber((this.maxRight - this.minRight) / numberOfMaxVerticalNumericLabels, false, maxNumericAxisTextDecimals2, this.actualStack100ModeEnabled);
			this.numericBottomAxisStepSize = (float)CPMathUtility.NiceNumber((this.maxBottom - this.minBottom) / numberOfMaxHorizontalNumericLabels, false, maxNumericAxisTextDecimals, this.actualStack100ModeEnabled);
			this.numericTopAxisStepSize = (float)CPMathUtility.NiceNumber((this.maxTop - this.minTop) / numberOfMaxHorizontalNumericLabels, false, maxNumericAxisTextDecimals2, this.actualStack100ModeEnabled);

			if (this.numericLeftAxisStepSize != 0)
			{
				// Snaps min down and max up to whole steps. The int cast truncates toward zero, so
				// a negative min needs an extra -1 and a positive max an extra +1. For example,
				// with step 20, -5 gives -0.25, then 0, then -1, so -20, and 125 gives 6.25, then
				// 6, then 7, so 140.
				double min = this.minLeft / this.numericLeftAxisStepSize;
				int minRounded = (int)min;
				if (minRounded != min)
				{
					minRounded -= this.minLeft < 0 ? 1 : 0;
					this.minLeft = minRounded * this.numericLeftAxisStepSize;
				}

				double max = this.maxLeft / this.numericLeftAxisStepSize;
				int maxRounded = (int)max;
				if (max != maxRounded)
				{
					maxRounded += this.maxLeft < 0 ? 0 : 1;
					this.maxLeft = maxRounded * this.numericLeftAxisStepSize;
				}

				// On a logarithmic axis the snapped values are exponents. For example, base 10 and
				// exponents 0..3 give a range of 1..1000.
				if (resolvedYAxisLeftIsLogarithmic)
				{
					this.minLeft = (float)Math.Pow(this.yAxisLeftLogBase, (minRounded * this.numericLeftAxisStepSize)); // use the floored log value stored in minLeft/maxLeft as the exponent
					this.maxLeft = (float)Math.Pow(this.yAxisLeftLogBase, (maxRounded * this.numericLeftAxisStepSize));
				}
			}

			if (this.numericRightAxisStepSize != 0)
			{
				// When both ranges contain zero and alignment is on, right is stretched instead of
				// snapped. For example, left -20..140 is 0.875 above zero and right -10..30 is
				// 0.75, so maxRight = 0.875 * -10 / -0.125 = 70, and -10..70 is also 0.875 above
				// zero.
				if (this.numericLeftAxisStepSize != 0 && hidesLeftZeroLine && hidesRightZeroLine && this.alignNumericAxesByZero)
				{
					double valueFromZeroToMaxLeft = this.maxLeft / (this.maxLeft - this.minLeft);
					double valueFromZeroToMaxRight = this.maxRight / (this.maxRight - this.minRight);

					if (valueFromZeroToMaxLeft > valueFromZeroToMaxRight)
					{
						this.maxRight = (valueFromZeroToMaxLeft * this.minRight) / (valueFromZeroToMaxLeft - 1);
					}
					else
					{
						// The left share is at most the right share, so minRight is lowered
						// instead. For example, share 0.5 with right -10..30 gives 30 - 60 = -30,
						// and -30..30 is again 0.5 above zero.
						this.minRight = this.maxRight - (this.maxRight / valueFromZeroToMaxLeft);
					}

					// On a logarithmic right axis the aligned ends are used as exponents of the
					// right log base.
					if (resolvedYAxisRightIsLogarithmic)
					{
						this.minRight = Math.Pow(this.yAxisRightLogBase, this.minRight); // use the floored log value stored in minLeft/maxLeft as the exponent
						this.maxRight = Math.Pow(this.yAxisRightLogBase, this.maxRight);
					}
				}
				else
				{
					double min = this.minRight / this.numericRightAxisStepSize;
					int minRounded = (int)min;
					if (minRounded != min)
					{
						minRounded -= this.minRight < 0 ? 1 : 0;
						this.minRight = minRounded * this.numericRightAxisStepSize;
					}

					double max = this.maxRight / this.numericRightAxisStepSize;
					int maxRounded = (int)max;
					if (max != maxRounded)
					{
						maxRounded += this.maxRight < 0 ? 0 : 1;
						this.maxRight = maxRounded * this.numericRightAxisStepSize;
					}

					if (resolvedYAxisRightIsLogarithmic)
					{
						this.minRight = (float)Math.Pow(this.yAxisRightLogBase, (minRounded * this.numericRightAxisStepSize)); // use the floored log value stored in minLeft/maxLeft as the exponent
						this.maxRight = (float)Math.Pow(this.yAxisRightLogBase, (maxRounded * this.numericRightAxisStepSize));
					}
				}
			}

			if (this.numericBottomAxisStepSize != 0)
			{
				double min = this.minBottom / this.numericBottomAxisStepSize;
				int minRounded = (int)min;
				if (minRounded != min)
				{
					minRounded -= this.minBottom < 0 ? 1 : 0;
					this.minBottom = minRounded * this.numericBottomAxisStepSize;
				}

				double max = this.maxBottom / this.numericBottomAxisStepSize;
				int maxRounded = (int)max;
				if (max != maxRounded)
				{
					maxRounded += this.maxBottom < 0 ? 0 : 1;
					this.maxBottom = maxRounded * this.numericBottomAxisStepSize;
				}

				if (resolvedXAxisBottomIsLogarithmic)
				{
					this.minBottom = (float)Math.Pow(this.xAxisBottomLogBase, (minRounded * this.numericBottomAxisStepSize)); // use the floored log value stored in minBottom/maxBottom as the exponent
					this.maxBottom = (float)Math.Pow(this.xAxisBottomLogBase, (maxRounded * this.numericBottomAxisStepSize));
				}

				// After snapping, the horizontal label count becomes the number of whole steps in
				// the bottom range. For example, 0..140 by 20 gives 7.
				this.numberOfMaxHorizontalNumericLabels = (int)((this.maxBottom - this.minBottom) / numericBottomAxisStepSize);
			}

			if (this.numericTopAxisStepSize != 0)
			{
				// Top is aligned to bottom with the same formulas. In the local names, "Left"
				// holds bottom's share and "Right" holds top's.
				if (this.numericBottomAxisStepSize != 0 && hidesBottomZeroLine && hidesTopZeroLine && this.alignNumericAxesByZero)
				{
					double valueFromZeroToMaxLeft = this.maxBottom / (this.maxBottom - this.minBottom);
					double valueFromZeroToMaxRight = this.maxTop / (this.maxTop - this.minTop);

					if (valueFromZeroToMaxLeft > valueFromZeroToMaxRight)
					{
						this.maxTop = (valueFromZeroToMaxLeft * this.minTop) / (valueFromZeroToMaxLeft - 1);
					}
					else
					{
						this.minTop = this.maxTop - (this.maxTop / valueFromZeroToMaxLeft);
					}

					if (resolvedXAxisTopIsLogarithmic)
					{
						this.minTop = (float)Math.Pow(this.xAxisTopLogBase, this.minTop);
						this.maxTop = (float)Math.Pow(this.xAxisTopLogBase, this.maxTop);
					}
				}
				else
				{
					double min = this.minTop / this.numericTopAxisStepSize;
					int minRounded = (int)min;
					if (minRounded != min)
					{
						minRounded -= this.minTop < 0 ? 1 : 0;
						this.minTop = minRounded * this.numericTopAxisStepSize;
					}

					double max = this.maxTop / this.numericTopAxisStepSize;
					int maxRounded = (int)max;
					if (max != maxRounded)
					{
						maxRounded += this.maxTop < 0 ? 0 : 1;
						this.maxTop = maxRounded * this.numericTopAxisStepSize;
					}

					if (resolvedXAxisTopIsLogarithmic)
					{
						this.minTop = (float)Math.Pow(this.xAxisTopLogBase, (minRounded * this.numericTopAxisStepSize));
						this.maxTop = (float)Math.Pow(this.xAxisTopLogBase, (maxRounded * this.numericTopAxisStepSize));
					}
				}
			}

			// Vertically the window counts down from max: scale.Y is the scrolled share and
			// scale.Height the zoom. For example, 0..100 with scale.Y 0.25 and scale.Height 2
			// gives a visible range of 25..75.
			this.visibleLeftMax = this.minLeft + (this.maxLeft - this.minLeft) * (1 - this.scale.Y);
			this.visibleLeftMin = this.visibleLeftMax - ((this.maxLeft - this.minLeft) / this.scale.Height);
			this.visibleRightMax = this.minRight + (this.maxRight - this.minRight) * (1 - this.scale.Y);
			this.visibleRightMin = this.visibleRightMax - ((this.maxRight - this.minRight) / this.scale.Height);

			// Horizontally scale.X is the scrolled share from min. For example, 0..100 with
			// scale.X 0.5 and scale.Width 2 gives 50..100.
			this.visibleTopMin = this.minTop + (this.maxTop - this.minTop) * this.scale.X;
			this.visibleTopMax = this.visibleTopMin + ((this.maxTop - this.minTop) / this.scale.Width);
			this.visibleBottomMin = this.minBottom + (this.maxBottom - this.minBottom) * this.scale.X;
			this.visibleBottomMax = this.visibleBottomMin + ((this.maxBottom - this.minBottom) / this.scale.Width);
		}

		/// <summary>
		/// Folds one series' extremes, computed by the base into currentAxisMin and currentAxisMax,
		/// into both the x range and the y range that the series uses. Under 100% stacking only
		/// stacked series count. Any location other than Top counts as bottom, and any other than
		/// Left counts as right.
		/// </summary>
		protected override void CalculateAxisMinMax(SeriesObject series)
		{
			if (this.actualStack100ModeEnabled && !series.IsStackSeries())
				return;

			base.CalculateAxisMinMax(series);

			if (series.xLocation == XAxisLocation.Top)
			{
				this.minTop = (float)Math.Min(this.minTop, this.currentAxisMin);
				this.maxTop = (float)Math.Max(this.maxTop, this.currentAxisMax);
			}
			else
			{
				this.minBottom = (float)Math.Min(this.minBottom, this.currentAxisMin);
				this.maxBottom = (float)Math.Max(this.maxBottom, this.currentAxisMax);
			}

			if (series.yLocation == YAxisLocation.Left)
			{
				this.minLeft = (float)Math.Min(this.minLeft, this.currentAxisMin);
				this.maxLeft = (float)Math.Max(this.maxLeft, this.currentAxisMax);
			}
			else
			{
				this.minRight = (float)Math.Min(this.minRight, this.currentAxisMin);
				this.maxRight = (float)Math.Max(this.maxRight, this.currentAxisMax);
			}
		}

		/// <summary>
		/// Does nothing while either dimension is zero. base.Invalidate runs only when the chart
		/// has some area.
		/// </summary>
		public override void Invalidate()
		{
			if (this.Width == 0 || this.Height == 0)
				return;

			base.Invalidate();
		}



		/// <summary>
		/// Adds half of one item gap to the slot start. For example, a slot at 100 with itemSpacing
		/// 4 starts drawing at 102.
		/// </summary>
		float CalcItemStartPositionWithSpacing(int index)
		{
			// this takes the item position and adds the spacing
			return this.CalcItemStartPosition(index) + (this.itemSpacing / 2);
		}

		/// <summary>
		/// For example, index 3 with itemSize 20 and no scroll gives 60 + 10 = 70 when categories
		/// run along X.
		/// </summary>
		public float CalcItemCenter(int index)
		{
			return this.CalcItemStartPosition(index) + (this.itemSize / 2);
		}

		/// <summary>
		/// On X, slot index starts at index * itemSize minus the scroll. On Y, slots count up from
		/// the bottom, so the far edge is turned into a distance from the top. For example, index
		/// 0, itemSize 20, no scroll and a 280-tall plot give 260.
		/// </summary>
		float CalcItemStartPosition(int index)
		{
			if (categoryAxisLocation == AxisLocation.X)
			{
				return ((itemSize) * (index) - horizontalScaleMin);
			}

			float start = ((this.itemSize) * (index) + this.itemSize - verticalScaleMin);
			start = this.canvasFrameHeight - start;

			return start;

		}

		/// <summary>
		/// Offsets a side-by-side bar by one gap per series up to and including this one, plus the
		/// widths of earlier series. For example, series 2 with gap 0.4 and width 3.4 adds 1.2 +
		/// 6.8 = 8.
		/// </summary>
		float CalcItemStartPosition(int index, int series)
		{
			return CalcItemStartPositionWithSpacing(index)
				+ (this.itemSpacingSideBySide * (series + 1) + this.itemSizeSideBySide * series);
		}




		/// <summary>
		/// Maps a value to its pixel coordinate along the numeric axis of a category chart.
		/// Numeric-numeric charts get 0 here.
		/// </summary>
		public override float CalculateValuePosition(double val, SeriesObject series)
		{
			if (this.mode == ChartAxisMode.NumericYCategoryX)
				return this.CalculateVerticalValuePosition(val, series.yLocation);
			else if (this.mode == ChartAxisMode.CategoryYNumericX)
				return this.CalculateHorizontalValuePosition(val, series.xLocation);

			return 0;
		}

		/// <summary>
		/// Places val within min..max, in log space on a logarithmic axis, and flips it so larger
		/// values sit higher. It then scales by zoom and shifts by scroll. For example, 0..100, val
		/// 25, plot y 50 and height 200 with no zoom give 50 + 200 * 0.75 = 200.
		/// </summary>
		public float CalculateVerticalValuePosition(double val, YAxisLocation location)
		{
			double max = location == YAxisLocation.Left ? this.maxLeft : this.maxRight;
			double min = location == YAxisLocation.Left ? this.minLeft : this.minRight;
			double logMin = min;
			double logMax = max;
			double logVal = val;
			if (!this.actualStack100ModeEnabled && resolvedYAxisLeftIsLogarithmic && location == YAxisLocation.Left)
			{
				logMin = CPMathUtility.ConvertToLogarithmic(min, this.yAxisLeftLogBase);
				logMax = CPMathUtility.ConvertToLogarithmic(max, this.yAxisLeftLogBase);
				logVal = CPMathUtility.ConvertToLogarithmic(val, this.yAxisLeftLogBase);
			}
			else if (!this.actualStack100ModeEnabled && resolvedYAxisRightIsLogarithmic && location == YAxisLocation.Right)
			{
				logMin = CPMathUtility.ConvertToLogarithmic(min, this.yAxisRightLogBase);
				logMax = CPMathUtility.ConvertToLogarithmic(max, this.yAxisRightLogBase);
				logVal = CPMathUtility.ConvertToLogarithmic(val, this.yAxisRightLogBase);
			}

			float valueHeight = (float)(1 - ((logVal - logMin) / (logMax - logMin)));
			// Category modes scroll by verticalScaleMin. Numeric-numeric charts compute the offset
			// from the plot height and scale.Y.
			float scrollbar = this.verticalScaleMin;
			if (this.mode == ChartAxisMode.NumericYNumericX)
				scrollbar = this.canvasFrameHeight * this.scale.Height * this.scale.Y;

			return this.canvasFrameY + this.canvasFrameHeight * scale.Height * valueHeight - scrollbar;
		}

		/// <summary>
		/// Same as the vertical case without the flip. For example, 0..100, val 25, plot x 50 and
		/// width 300 give 50 + 75 = 125.
		/// </summary>
		public float CalculateHorizontalValuePosition(double val, XAxisLocation location)
		{
			double max = location == XAxisLocation.Top ? this.maxTop : this.maxBottom;
			double min = location == XAxisLocation.Top ? this.minTop : this.minBottom;
			double logMin = min;
			double logMax = max;
			double logVal = val;

			if (!this.actualStack100ModeEnabled && resolvedXAxisTopIsLogarithmic && location == XAxisLocation.Top)
			{
				logMin = CPMathUtility.ConvertToLogarithmic(min, this.xAxisTopLogBase);
				logMax = CPMathUtility.ConvertToLogarithmic(max, this.xAxisTopLogBase);
				logVal = CPMathUtility.ConvertToLogarithmic(val, this.xAxisTopLogBase);
			}
			else if (!this.actualStack100ModeEnabled && resolvedXAxisBottomIsLogarithmic && location == XAxisLocation.Bottom)
			{
				logMin = CPMathUtility.ConvertToLogarithmic(min, this.xAxisBottomLogBase);
				logMax = CPMathUtility.ConvertToLogarithmic(max, this.xAxisBottomLogBase);
				logVal = CPMathUtility.ConvertToLogarithmic(val, this.xAxisBottomLogBase);
			}

			float valueWidth = (float)((logVal - logMin) / (logMax - logMin));
			float scrollbar = this.horizontalScaleMin;
			if (this.mode == ChartAxisMode.NumericYNumericX)
				scrollbar = this.canvasFrameWidth * this.scale.Width * this.scale.X;

			return this.canvasFrameX + this.canvasFrameWidth * this.scale.Width * valueWidth - scrollbar;
		}

		/// <summary>
		/// Centre of a category along x. Fractional indices fall between slots. For example, 1.5
		/// with itemSize 20 gives 10 + 30 = 40.
		/// </summary>
		public override float CalculateCategoryPosition(float index)
		{
			return itemSize / 2 + (itemSize) * (index) - horizontalScaleMin;
		}

		/// <summary>
		/// Reverses slot placement: it adds the scroll, divides by itemSize and truncates, then
		/// scales by the grouping interval. For example, position 70, no scroll, itemSize 20 and
		/// interval 4 give 3 * 4 = 12. Indices at or past itemCount return -1.
		/// </summary>
		public int CalculateIndexForPosition(float position)
		{
			double min = this.categoryAxisLocation == AxisLocation.X ? this.horizontalScaleMin : this.verticalScaleMin;

			int index = (int)((position + min) / this.itemSize);
			index *= this.valueInterval;

			if (index >= this.itemCount)
				return -1;

			return index;
		}

		/// <summary>
		/// Fills info with the bar rectangle between zero and val and with the point where the
		/// value is drawn. A sideBySideIndex below 0 uses the whole item, otherwise that series'
		/// share. Values below zero hang from the zero line and others stand on it, so the width
		/// and height come out positive for an increasing range.
		/// </summary>
		public override void CalculateCategoryBounds(ItemLayoutInfo info, int index, int sideBySideIndex, double val, SeriesObject series, double zero)
		{
			XAxisLocation xAxisLocationToUse = series.xLocation;
			YAxisLocation yAxisLocationToUse = series.yLocation;

			info.value = val;
			// Negativity is judged against the zero argument, which may differ from 0.
			info.valueIsNegative = val < zero;

			if (this.categoryAxisLocation == AxisLocation.X)
			{
				float itemSize = (sideBySideIndex < 0) ? this.itemSizeWithSpacing : this.itemSizeSideBySide;
				float itemStart = (sideBySideIndex < 0) ? this.CalcItemStartPositionWithSpacing(index) : this.CalcItemStartPosition(index, sideBySideIndex);

				float boundsWidth = itemSize;
				float valueY = this.CalculateVerticalValuePosition(zero, yAxisLocationToUse);

				float boundsHeight, linePosY, linePosValueY;

				// vertical y with position
				if (val < zero)
				{
					linePosValueY = this.CalculateVerticalValuePosition(val, yAxisLocationToUse);
					boundsHeight = linePosValueY - valueY;
					linePosY = valueY;
				}
				else
				{
					linePosY = this.CalculateVerticalValuePosition(val, yAxisLocationToUse);
					boundsHeight = valueY - linePosY;
					linePosValueY = linePosY;
				}

				info.boundsX = itemStart;
				info.boundsY = linePosY;
				info.boundsWidth = boundsWidth;
				info.boundsHeight = boundsHeight;
				info.valueLocationX = itemStart + boundsWidth / 2f;
				info.valueLocationY = linePosValueY;
			}
			else if (this.categoryAxisLocation == AxisLocation.Y)
			{
				float itemSize = (sideBySideIndex < 0) ? this.itemSizeWithSpacing : this.itemSizeSideBySide;
				float itemStart = (sideBySideIndex < 0) ? this.CalcItemStartPositionWithSpacing(index) : this.CalcItemStartPosition(index, sideBySideIndex);

				float boundsHeight = itemSize;
				float valueX = this.CalculateHorizontalValuePosition(zero, xAxisLocationToUse);


				float boundsWidth, linePosX;
				// The bar runs from the zero position to the value. A negative bar starts at the
				// value, so its width is measured back toward zero.
				float valueWidth = this.CalculateHorizontalValuePosition(val, xAxisLocationToUse);
				if (val < zero)
				{
					linePosX = valueWidth;
					boundsWidth = valueX - linePosX;
				}
				else
				{
					boundsWidth = valueWidth - valueX;
					linePosX = valueX;
				}

				info.boundsX = linePosX;
				info.boundsY = itemStart;
				info.boundsWidth = boundsWidth;
				info.boundsHeight = boundsHeight;
				info.valueLocationX = valueWidth;
				info.valueLocationY = itemStart + boundsHeight / 2f;
			}
		}

		public void CalculateTrendValueBounds(ItemLayoutInfo info, int valueIndex, int trendlineIndex, int sideBySideIndex, SeriesObject series)
		{
			// because we are pulling the averageY value for this specific value index we get the average value separately
			double averageYVal = this.TrendValueForItem(valueIndex * valueInterval, trendlineIndex);
			// The bounds use valueIndex as the group index, while the trend value is read at that
			// index times valueInterval.
			this.CalculateCategoryBounds(info, valueIndex, sideBySideIndex, averageYVal, series);
		}

		/// <summary>
		/// Titles are allowed only with exactly one series and no legend. The method is virtual, so
		/// other chart types can change this rule.
		/// </summary>
		protected virtual bool CanHaveAxisTitle()
		{
			return this.seriesCount == 1 && this.legendLocation == LegendLocation.None;
		}

		/// <summary>
		/// Returns the axis line box, grown by half of each y label strip. With rotated labels it
		/// grows by one line thickness at the top and bottom, otherwise by half of each x label
		/// strip.
		/// </summary>
		public override NativeRect GetAdornmentBounds()
		{
			if (labelAngle != 0)
			{
				return new NativeRect(this.axisLinesFrameX - this.yAxisLeftFrameWidth / 2, this.axisLinesFrameY - this.axisLineThickness, this.axisLinesFrameWidth + (this.yAxisLeftFrameWidth + this.yAxisRightFrameWidth) / 2,
					this.axisLinesFrameHeight + (this.axisLineThickness * 2));
			}
			else
			{
				return new NativeRect(this.axisLinesFrameX - this.yAxisLeftFrameWidth / 2, this.axisLinesFrameY - this.xAxisTopFrameHeight / 2, this.axisLinesFrameWidth + (this.yAxisLeftFrameWidth + this.yAxisRightFrameWidth) / 2,
					this.axisLinesFrameHeight + (this.xAxisTopFrameHeight + this.xAxisBottomFrameHeight) / 2);
			}
		}


	}
}
