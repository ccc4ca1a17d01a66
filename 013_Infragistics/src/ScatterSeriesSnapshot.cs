using System;
using System.Collections.Generic;

namespace Infragistics
{
	/// <summary>
	/// Snapshot for scatter, bubble and scatter-outlier series: fits axis ranges so markers and
	/// bubbles stay inside the plot, and lays out the legend with an optional bubble size scale.
	/// </summary>
	internal class ScatterSeriesSnapshot : SeriesSnapshot
	{
		public bool useRadiusScale;
		public float minBubbleRadius;
		public float maxBubbleRadius;
		public float minRadiusValue;
		public float maxRadiusValue;
		public float[] legendItemsTitlePositions;
		public float[] legendSizeScaleTitlePositions;
		public string legendItemsTitle;
		public string legendSizeScaleTitle;
		public float minRadiusValueTextWidth;
		public float maxRadiusValueTextWidth;
		public string minRadiusText;
		public string maxRadiusText;
		public FormatSettingsNumberType radiusValueFormatType;
		public string radiusValueCurrencySymbol;
		public FormatSettingsNegativeNumberMode radiusValueNegativeNumberMode;
		public string radiusValueFormatLocale;
		public float legendItemBaseLine;

		public ScatterSeriesSnapshot(string contextId, bool setDefaults) : base(contextId, setDefaults)
		{
			if (setDefaults)
			{
				// initialize dynamic properties to defaults
				this.useRadiusScale = false;
				// NaN marks the bubble radius bounds as unset until they are assigned; Transition
				// interpolates these two fields.
				this.minBubbleRadius = maxBubbleRadius = float.NaN;
			}

			// initialize dynamic properties to class default values
			this.legendItemsTitlePositions = new float[4];
			// Each title position array holds x, y, width and height, in that order.
			this.legendSizeScaleTitlePositions = new float[4];
		}

		protected override void CalculateStructInfo()
		{
			// initialize values not in parent to default
			this.maxRadiusValue = 0;
			// Min starts at float.MaxValue so the first bubble series sets it through Math.Min.
			// Max starts at 0, so an all-negative radius range keeps 0 as its maximum.
			this.minRadiusValue = float.MaxValue;

			// call base to update other values
			base.CalculateStructInfo();
		}

		/// <summary>
		/// Folds one series' data extents into the axis it is placed on. Index 0 of minValues and
		/// maxValues is x, index 1 is y, and index 2 is the bubble radius value.
		/// </summary>
		protected override void CalculateAxisMinMax(SeriesObject series)
		{
			// get canvas frame properties
			float l = (float)series.minValues[0];
			float t = (float)series.minValues[1];
			float r = (float)series.maxValues[0];
			float b = (float)series.maxValues[1];

			// default label is with normal xAxis placement
			if (series.xLocation == XAxisLocation.Top)
			{
				// get min and max values
				minTop = Math.Min(minTop, l);
				maxTop = Math.Max(maxTop, r);
			}

			// default label is with normal xAxis placement
			if (series.xLocation == XAxisLocation.Bottom)
			{
				// get min and max values
				this.minBottom = Math.Min(this.minBottom, l);
				this.maxBottom = Math.Max(this.maxBottom, r);
			}

			// default label is with normal yAxis placement
			if (series.yLocation == YAxisLocation.Left)
			{
				// get min and max values
				this.minLeft = Math.Min(this.minLeft, t);
				this.maxLeft = Math.Max(this.maxLeft, b);
			}

			// default label is with normal yAxis placement
			if (series.yLocation == YAxisLocation.Right)
			{
				// get min and max values
				this.minRight = Math.Min(this.minRight, t);
				this.maxRight = Math.Max(this.maxRight, b);
			}

			// Only bubble series carry a third value array, so the radius range ignores plain
			// scatter series.
			if (series.type == CombinedDataItemType.Bubble)
			{
				// get min and max values
				this.minRadiusValue = Math.Min(this.minRadiusValue, (float)series.minValues[2]);
				this.maxRadiusValue = Math.Max(this.maxRadiusValue, (float)series.maxValues[2]);
			}
		}

		protected override void CalculateSubsetData()
		{
			// no subset data to calculate for scatter
		}

		/// <summary>
		/// Pads each axis range so edge markers and bubbles are not clipped, snaps logarithmic axes
		/// to whole steps, then derives the visible window and step size from the current zoom
		/// scale.
		/// </summary>
		protected override void FinishCalculations()
		{
			// calculate padding for axis that doesn't allow labelling
			if (hasBottomAxis && minBottom == maxBottom)
			{
				this.minBottom -= 1;
				this.maxBottom += 1;
			}
			if (hasTopAxis && minTop == maxTop)
			{
				this.minTop -= 1;
				this.maxTop += 1;
			}
			if (hasLeftAxis && minLeft == maxLeft)
			{
				this.minLeft -= 1;
				this.maxLeft += 1;
			}
			if (hasRightAxis && minRight == maxRight)
			{
				this.minRight -= 1;
				this.maxRight += 1;
			}

			// default axes paddings
			double axisPadding, axisPadding2, axisPadding3, axisPadding4;
			axisPadding = axisPadding2 = axisPadding3 = axisPadding4 = 0;

			// update the max axis label widths
			numberOfMaxHorizontalNumericLabels = (int)Math.Min(20.0, this.canvasFrameWidth / this.maxValueLeftAxisTextWidth / 3.0);
			numberOfMaxVerticalNumericLabels = (int)Math.Min(20.0, this.canvasFrameHeight / this.labelTextHeight / 3.0);

			// loop thru series
			int count = this.seriesList.Count;
			for (int index = 0; index < count; index++)
			{
				SeriesObject series = (SeriesObject)this.seriesList[index];

				// get scaled data points
				double sminX = CalculateHorizontalValuePosition(series.xLocation == XAxisLocation.Bottom ? this.minBottom : this.minTop, series.xLocation);
				double smaxX = CalculateHorizontalValuePosition(series.xLocation == XAxisLocation.Bottom ? this.maxBottom : this.maxTop, series.xLocation);
				double slowY = CalculateVerticalValuePosition(series.yLocation == YAxisLocation.Left ? this.minLeft : this.minRight, series.yLocation);
				double shighY = CalculateVerticalValuePosition(series.yLocation == YAxisLocation.Left ? this.maxLeft : this.maxRight, series.yLocation);

				if (series.type == CombinedDataItemType.Bubble)
				{
					// get the data
					double[] xValues = (double[])series.data[0];
					double[] yValues = (double[])series.data[1];
					double[] radiusVals = (double[])series.data[2];
					int length = radiusVals.Length;

					for (int i = 0; i < length; i++)
					{
						// get more scaled points
						double sx = CalculateHorizontalValuePosition(xValues[i], series.xLocation);
						double sy = CalculateVerticalValuePosition(yValues[i], series.yLocation);
						double r = radiusVals[i];

						// if useRadiusScale is true
						if (this.useRadiusScale)
						{
							// With the radius scale on, each data radius is mapped linearly from
							// the data radius range onto the pixel range
							// minBubbleRadius..maxBubbleRadius.
							r = CPMathUtility.GetLinearSize(
								this.minRadiusValue,
								this.maxRadiusValue,
								this.minBubbleRadius,
								this.maxBubbleRadius,
								r);
						}

						// set paddings for bubble
						if (sx - r < sminX)
						{
							axisPadding2 = Math.Max(axisPadding2, r);
						}
						if (sx + r > smaxX)
						{
							axisPadding = Math.Max(axisPadding, r);
						}
						// Screen y grows downward, so the high value has the smaller coordinate.
						if (sy - r < shighY)
						{
							axisPadding3 = Math.Max(axisPadding3, r);
						}
						if (sy + r > slowY)
						{
							axisPadding4 = Math.Max(axisPadding4, r);
						}
					}
				}
				else
				{
					// we need to draw an extra 1 marker radius pixel due to anti-alias
					float extraPixel = series.type == CombinedDataItemType.ScatterOutlier ? markerRadius * 2 : markerRadius;

					// set paddings
					if (this.canvasFrameX - extraPixel < sminX)
					{
						axisPadding2 = Math.Max(axisPadding2, extraPixel);
					}
					if (this.canvasFrameX + this.canvasFrameWidth + extraPixel > smaxX)
					{
						axisPadding = Math.Max(axisPadding, extraPixel);
					}
					if (this.canvasFrameY - extraPixel < shighY)
					{
						axisPadding3 = Math.Max(axisPadding3, extraPixel);
					}
					if (this.canvasFrameY + this.canvasFrameHeight + extraPixel > slowY)
					{
						axisPadding4 = Math.Max(axisPadding4, extraPixel);
					}
				}
			}

			// calculate the axis increase widths
			double spaceX = this.canvasFrameWidth * scale.Width;
			double spaceY = this.canvasFrameHeight * scale.Height;

			if (this.hasTopAxis)
			{
				if (this.resolvedXAxisTopIsLogarithmic)
				{
					// calculate padded min and max
					double[] rounded = CPMathUtility.CalculateRoundRange(this.minTop, this.maxTop, this.minTopFixed, this.maxTopFixed, this.resolvedXAxisTopIsLogarithmic, this.xAxisTopLogBase);

					this.minTop = (float)rounded[0];
					this.maxTop = (float)rounded[1];
				}
				else
				{
					// calculate total change
					double xChange = ((this.maxTop - this.minTop) * spaceX) / (spaceX - (axisPadding2 + axisPadding));

					// calculate individual splits of padding
					double xPadding1 = axisPadding2 / spaceX * xChange;
					double xPadding2 = axisPadding / spaceX * xChange;

					// update values
					this.minTop -= (float)xPadding1;
					this.maxTop += (float)xPadding2;
				}
			}

			// repeat for bottom axis if it exists
			if (this.hasBottomAxis)
			{
				if (this.resolvedXAxisBottomIsLogarithmic)
				{
					// calculate padded min and max
					double[] rounded = CPMathUtility.CalculateRoundRange(this.minBottom, this.maxBottom, this.minBottomFixed, this.maxBottomFixed, this.resolvedXAxisBottomIsLogarithmic, this.xAxisBottomLogBase);

					this.minBottom = (float)rounded[0];
					this.maxBottom = (float)rounded[1];
				}
				else
				{
					// calculate total change
					double xChange = ((this.maxBottom - this.minBottom) * spaceX) / (spaceX - (axisPadding2 + axisPadding));

					// calculate individual splits of padding
					double xPadding1 = axisPadding2 / spaceX * xChange;
					double xPadding2 = axisPadding / spaceX * xChange;

					// update values
					this.minBottom -= (float)xPadding1;
					this.maxBottom += (float)xPadding2;
				}
			}

			if (this.hasLeftAxis)
			{
				if (this.resolvedYAxisLeftIsLogarithmic)
				{
					// calculate padded min and max
					double[] rounded = CPMathUtility.CalculateRoundRange(this.minLeft, this.maxLeft, this.minLeftFixed, this.maxLeftFixed, this.resolvedYAxisLeftIsLogarithmic, this.yAxisLeftLogBase);

					this.minLeft = (float)rounded[0];
					this.maxLeft = (float)rounded[1];
				}
				else
				{
					// calculate total change
					double yChange = ((this.maxLeft - this.minLeft) * spaceY) / (spaceY - (axisPadding3 + axisPadding4));

					// calculate individual splits of padding
					double yPadding1 = axisPadding4 / spaceY * yChange;
					double yPadding2 = axisPadding3 / spaceY * yChange;

					// update values
					this.minLeft -= (float)yPadding1;
					this.maxLeft += (float)yPadding2;
				}
			}

			// repeat for right axis if it exists
			if (this.hasRightAxis)
			{
				if (this.resolvedYAxisRightIsLogarithmic)
				{
					// calculate padded min and max
					double[] rounded = CPMathUtility.CalculateRoundRange(this.minRight, this.maxRight, this.minRightFixed, this.maxRightFixed, this.resolvedYAxisRightIsLogarithmic, this.yAxisRightLogBase);

					this.minRight = (float)rounded[0];
					this.maxRight = (float)rounded[1];
				}
				else
				{
					// calculate total change
					double yChange = ((this.maxRight - this.minRight) * spaceY) / (spaceY - (axisPadding3 + axisPadding4));

					// calculate individual splits of padding
					double yPadding1 = axisPadding4 / spaceY * yChange;
					double yPadding2 = axisPadding3 / spaceY * yChange;

					// update values
					this.minRight -= (float)yPadding1;
					this.maxRight += (float)yPadding2;
				}
			}

			// Here the axis values are treated as exponents. Min is floored and max is ceiled to a
			// multiple of the step, and then both are raised to the log base. For example, base 10
			// with step 1 and range 0.3..2.4 gives 10^0..10^3.
			if (this.resolvedYAxisLeftIsLogarithmic)
			{
				// calculate step sizes
				if (this.numericLeftAxisStepSize == 0)
				{
					// might be zoomed in
					this.numericLeftAxisStepSize = (float)CPMathUtility.NiceNumber((this.visibleLeftMax - this.visibleLeftMin) / (double)this.numberOfMaxVerticalNumericLabels, false, this.primaryAxisValueFormatFractionDigits, this.actualStack100ModeEnabled);
				}

				if (this.numericLeftAxisStepSize != 0)
				{
					double rounded = this.minLeft / this.numericLeftAxisStepSize;
					// The cast truncates toward zero, so one is subtracted only for negative
					// values to get a true floor. A positive max adds one to get a ceiling.
					int working = (int)rounded;

					// convert to integer
					if (rounded != working)
					{
						working -= (this.minLeft < 0) ? 1 : 0;
						this.minLeft = working * this.numericLeftAxisStepSize;
					}

					// repeat it for the max range
					rounded = this.maxLeft / this.numericLeftAxisStepSize;
					int working2 = (int)rounded;

					// convert to integer
					if (rounded != working2)
					{
						working2 += ((this.maxLeft >= 0) ? 1 : 0);
						this.maxLeft = working2 * this.numericLeftAxisStepSize;
					}

					// reset mins and maxes to the pow
					minLeft = (float)Math.Pow(this.yAxisLeftLogBase, (working * this.numericLeftAxisStepSize));
					maxLeft = (float)Math.Pow(this.yAxisLeftLogBase, (working2 * this.numericLeftAxisStepSize));

					// reset max value count based on step
					numberOfMaxVerticalNumericLabels = (int)((maxLeft - minLeft) / this.numericLeftAxisStepSize);
				}
			}

			// repeat it for right axis
			if (this.resolvedYAxisRightIsLogarithmic)
			{
				// calculate step sizes
				if (this.numericRightAxisStepSize == 0)
				{
					// might be zoomed in
					this.numericRightAxisStepSize = (float)CPMathUtility.NiceNumber((this.visibleRightMax - this.visibleRightMin) / (double)this.numberOfMaxVerticalNumericLabels, false);
				}

				if (this.numericRightAxisStepSize != 0)
				{
					double rounded = this.minRight / this.numericRightAxisStepSize;
					int working = (int)rounded;

					// convert to integer
					if (rounded != working)
					{
						working -= (this.minRight < 0) ? 1 : 0;
						this.minRight = working * this.numericRightAxisStepSize;
					}

					// repeat it for the max range
					rounded = this.maxRight / this.numericRightAxisStepSize;
					int working2 = (int)rounded;

					// convert to integer
					if (rounded != working2)
					{
						working2 += ((this.maxRight >= 0) ? 1 : 0);
						this.maxRight = working2 * this.numericRightAxisStepSize;
					}

					// reset mins and maxes to the pow
					minRight = (float)Math.Pow(this.yAxisRightLogBase, (working * this.numericRightAxisStepSize));
					maxRight = (float)Math.Pow(this.yAxisRightLogBase, (working2 * this.numericRightAxisStepSize));

					// reset max value count based on step
					numberOfMaxVerticalNumericLabels = (int)((maxRight - minRight) / this.numericRightAxisStepSize);
				}
			}

			// or repeat it for bottom axis if it exists
			if (this.resolvedXAxisBottomIsLogarithmic)
			{
				// calculate step sizes
				if (this.numericBottomAxisStepSize == 0)
				{
					// could be zoomed in
					this.numericBottomAxisStepSize = (float)CPMathUtility.NiceNumber((this.visibleBottomMax - this.visibleBottomMin) / (double)this.numberOfMaxHorizontalNumericLabels, false, this.useSecondaryAxisValueFormat ? this.secondaryAxisValueFormatFractionDigits : this.primaryAxisValueFormatFractionDigits, this.actualStack100ModeEnabled);
				}

				if (this.numericBottomAxisStepSize != 0)
				{
					double rounded = this.minBottom / this.numericBottomAxisStepSize;
					int working = (int)rounded;

					// convert to integer
					if (rounded != working)
					{
						working -= (this.minBottom < 0) ? 1 : 0;
						this.minBottom = working * this.numericBottomAxisStepSize;
					}

					// repeat it for the max range
					rounded = this.maxBottom / this.numericBottomAxisStepSize;
					int working2 = (int)rounded;

					// convert to integer
					if (rounded != working2)
					{
						working2 += ((this.maxBottom >= 0) ? 1 : 0);
						this.maxBottom = working2 * this.numericBottomAxisStepSize;
					}

					// reset mins and maxes to the pow
					minBottom = (float)Math.Pow(this.xAxisBottomLogBase, (working * this.numericBottomAxisStepSize));
					maxBottom = (float)Math.Pow(this.xAxisBottomLogBase, (working2 * this.numericBottomAxisStepSize));

					// reset max value count based on step
					numberOfMaxHorizontalNumericLabels = (int)((maxBottom - minBottom) / this.numericBottomAxisStepSize);
				}
			}

			// or repeat it for top axis if it exists
			if (this.resolvedXAxisTopIsLogarithmic)
			{
				// calculate step sizes
				if (this.numericTopAxisStepSize == 0)
				{
					// could be zoomed in
					this.numericTopAxisStepSize = (float)CPMathUtility.NiceNumber((this.visibleTopMax - this.visibleTopMin) / (double)this.numberOfMaxHorizontalNumericLabels, false);
				}

				if (this.numericTopAxisStepSize != 0)
				{
					double rounded = this.minTop / this.numericTopAxisStepSize;
					int working = (int)rounded;

					// convert to integer
					if (rounded != working)
					{
						working -= (this.minTop < 0) ? 1 : 0;
						this.minTop = working * this.numericTopAxisStepSize;
					}

					// repeat it for the max range
					rounded = this.maxTop / this.numericTopAxisStepSize;
					int working2 = (int)rounded;

					// convert to integer
					if (rounded != working2)
					{
						working2 += ((this.maxTop >= 0) ? 1 : 0);
						this.maxTop = working2 * this.numericTopAxisStepSize;
					}

					// reset mins and maxes to the pow
					minTop = (float)Math.Pow(this.xAxisTopLogBase, (working * this.numericTopAxisStepSize));
					maxTop = (float)Math.Pow(this.xAxisTopLogBase, (working2 * this.numericTopAxisStepSize));

					// reset max value count based on step
					numberOfMaxHorizontalNumericLabels = (int)((maxTop - minTop) / this.numericTopAxisStepSize);
				}
			}

			// recalculate visible annotation windows
			this.visibleLeftMax = minLeft + ((maxLeft - minLeft) * (1 - scale.Y));
			this.visibleLeftMin = visibleLeftMax - ((maxLeft - minLeft) / scale.Height);

			this.visibleRightMax = minRight + ((maxRight - minRight) * (1 - scale.Y));
			this.visibleRightMin = visibleRightMax - ((maxRight - minRight) / scale.Height);

			this.visibleTopMin = minTop + ((maxTop - minTop) * scale.X);
			this.visibleTopMax = visibleTopMin + ((maxTop - minTop) / scale.Width);

			this.visibleBottomMin = minBottom + ((maxBottom - minBottom) * scale.X);
			this.visibleBottomMax = visibleBottomMin + ((maxBottom - minBottom) / scale.Width);

			// now that it is paddedwill calculate axis step size
			if (this.resolvedYAxisLeftIsLogarithmic == false)
			{
				this.numericLeftAxisStepSize = (float)CPMathUtility.NiceNumber((this.visibleLeftMax - this.visibleLeftMin) / (double)this.numberOfMaxVerticalNumericLabels, false, this.primaryAxisValueFormatFractionDigits, this.actualStack100ModeEnabled);
			}

			// do it for right axis if it exists
			if (this.resolvedYAxisRightIsLogarithmic == false)
			{
				this.numericRightAxisStepSize = (float)CPMathUtility.NiceNumber((this.visibleRightMax - this.visibleRightMin) / (double)this.numberOfMaxVerticalNumericLabels, false);
			}

			// or do it for bottom axis if it exists
			if (this.resolvedXAxisBottomIsLogarithmic == false)
			{
				this.numericBottomAxisStepSize = (float)CPMathUtility.NiceNumber((this.visibleBottomMax - this.visibleBottomMin) / (double)this.numberOfMaxHorizontalNumericLabels, false, this.useSecondaryAxisValueFormat ? this.secondaryAxisValueFormatFractionDigits : this.primaryAxisValueFormatFractionDigits, this.actualStack100ModeEnabled);
			}

			// or do it for top axis if it exists
			if (this.resolvedXAxisTopIsLogarithmic == false)
			{
				this.numericTopAxisStepSize = (float)CPMathUtility.NiceNumber((this.visibleTopMax - this.visibleTopMin) / (double)this.numberOfMaxHorizontalNumericLabels, false);
			}

			// lastly, set the canvas radius string
			CalculateMinMaxRadiusStrings();
		}

		public override void CopyTo(SnapshotBase snapshot)
		{
			// call superclass
			base.CopyTo(snapshot);

			// cast object to subclass
			ScatterSeriesSnapshot ss = (ScatterSeriesSnapshot)snapshot;

			// copy all non cascading properties
			ss.useRadiusScale = useRadiusScale;
			ss.minBubbleRadius = minBubbleRadius;
			ss.maxBubbleRadius = maxBubbleRadius;
			ss.minRadiusValue = minRadiusValue;
			ss.maxRadiusValue = maxRadiusValue;
			ss.legendItemsTitle = legendItemsTitle;
			// The position arrays are shared by reference, not copied, so both snapshots see later
			// writes.
			ss.legendItemsTitlePositions = legendItemsTitlePositions;
			ss.legendSizeScaleTitle = legendSizeScaleTitle;
			ss.legendSizeScaleTitlePositions = legendSizeScaleTitlePositions;
			ss.minRadiusValueTextWidth = minRadiusValueTextWidth;
			ss.maxRadiusValueTextWidth = maxRadiusValueTextWidth;
			ss.minRadiusText = minRadiusText;
			ss.maxRadiusText = maxRadiusText;
			ss.radiusValueFormatType = radiusValueFormatType;
			ss.radiusValueCurrencySymbol = radiusValueCurrencySymbol;
			ss.radiusValueNegativeNumberMode = radiusValueNegativeNumberMode;
			ss.radiusValueFormatLocale = radiusValueFormatLocale;
			ss.legendItemBaseLine = legendItemBaseLine;
		}

		public override void Transition(SnapshotBase newSnapshot, double percent)
		{
			// call superclass
			base.Transition(newSnapshot, percent);

			// cast object to subclass
			ScatterSeriesSnapshot ss = (ScatterSeriesSnapshot)newSnapshot;

			// transition native properties
			ss.minBubbleRadius = CPMathUtility.TransitionNativeNumber(this.minBubbleRadius, ss.minBubbleRadius, percent);
			ss.maxBubbleRadius = CPMathUtility.TransitionNativeNumber(this.maxBubbleRadius, ss.maxBubbleRadius, percent);
		}

		protected override bool CanHaveAxisTitle()
		{
			return true;
		}

		/// <summary>
		/// Only the first series decides whether the size scale is shown.
		/// </summary>
		public bool IsSizeScaleVisible()
		{
			// check if the 0th series is a bubble
			return this.seriesList.Count > 0 && ((SeriesObject)this.seriesList[0]).type == CombinedDataItemType.Bubble;
		}

		/// <summary>
		/// Lays out legend items in rows, wrapping when a row passes Width. It then reserves the
		/// legend height from the plot, unless that would exceed a quarter of the height or there
		/// is nothing to show.
		/// </summary>
		public override void CalculateLegendSizeInfo()
		{
			// initialize values
			legendWidthToRemove = 0;
			legendHeighToRemove = 0;
			int legendCount = 0;
			if (legendLocation != LegendLocation.None)
			{
				// loop thru and get rectangles of elements
				densifiedLegendFontSize = (legendFontSize < 0.0f) ? fontSize : (float)(legendFontSize * density);
				float maxHeight = 0.0f;
				legendLabelColor = fontColor;
				legendFontName = fontName;
				legendItemSpacing = (float)CurrentTheme.Padding15;
				legendMarkerSize = 9.0f * density;
				legendSmallPadding = (float)CurrentTheme.Padding5;
				// additional padding of 2 at the start of each row
				float defaultPadding = 2.0f * density;
				double x = defaultPadding;
				double y = 0;
				int seriesCount = GetSeriesCount();

				// initialize axis title positions
				legendItemsTitlePositions[0] = float.NaN;
				legendItemsTitlePositions[1] = float.NaN;
				legendItemsTitlePositions[2] = float.NaN;
				legendItemsTitlePositions[3] = float.NaN;

				// Items are placed only when an items title is set. Without one, no item frames
				// are written and legendCount stays 0.
				if (!ChartsUtility.StringIsNullOrEmpty(this.legendItemsTitle))
				{
					// put a colon at the end and measure
					string label = this.legendItemsTitle + ":";
					var actualSize = NativeUtility.Utility().MeasureTextIgnoreBaseline(label, fontName, densifiedLegendFontSize);

					// update legend bounds
					legendItemsTitlePositions[0] = (float)x;
					legendItemsTitlePositions[1] = (float)y;
					legendItemsTitlePositions[2] = actualSize.Width;
					legendItemsTitlePositions[3] = actualSize.Height;
					x += actualSize.Width + legendItemSpacing;

					NativeSize circleIconSize = GetLegendIconSize(LegendIconShape.Circle);
					for (int i = 0; i < seriesCount; i++)
					{
						float[] legendFrames = GetLegendPositions(i);
						int numberOfItemsInSeries = GetNumberOfLegendItemsInSeries(i);
						legendCount += numberOfItemsInSeries;
						for (int j = 0; j < numberOfItemsInSeries; j++)
						{
							// Each item takes four consecutive slots in the series legend frame
							// array: x, y, width and height.
							int index = j * 4;

							// apply flipping here
							int indexOrderTouse = flipIndexOrder ? (numberOfItemsInSeries - (j + 1)) : j;

							string itemLabel = GetLabelForLegend(i, indexOrderTouse);
							if (ChartsUtility.StringIsNullOrEmpty(itemLabel))
							{
								// An empty label gets NaN frames, so the item is skipped at draw
								// time and takes no space.
								legendFrames[index + 0] = float.NaN;
								legendFrames[index + 1] = float.NaN;
								legendFrames[index + 2] = float.NaN;
								legendFrames[index + 3] = float.NaN;
								continue;
							}

							// measure the string
							actualSize = NativeUtility.Utility().MeasureTextIgnoreBaseline(itemLabel, fontName, densifiedLegendFontSize);
							float frameWidth = (float)Math.Ceiling(circleIconSize.Width + legendSmallPadding + actualSize.Width);

							// update legend bounds
							legendFrames[index + 0] = (float)x;
							legendFrames[index + 1] = (float)y;
							legendFrames[index + 2] = frameWidth;
							legendFrames[index + 3] = actualSize.Height;

							// update max height
							maxHeight = Math.Max(maxHeight, Math.Max(legendMarkerSize, actualSize.Height));

							// update x values
							x += frameWidth + legendItemSpacing;

							// capture last legend going off screen and update
							if (x > Width)
							{
								x = defaultPadding;
								y += maxHeight + legendSmallPadding;

								// re-update position
								legendFrames[index + 0] = (float)x;
								legendFrames[index + 1] = (float)y;

								x += frameWidth + legendItemSpacing;
							}

							legendItemBaseLine = Math.Max(legendItemBaseLine, NativeUtility.Utility().GetTextBaseline(itemLabel, fontName, densifiedLegendFontSize));
						}
					}

					// A zero baseline means no label reported one, so the font size is used
					// instead.
					if (legendItemBaseLine == 0)
					{
						legendItemBaseLine = densifiedLegendFontSize;
					}
				}

				// bubble size scale case
				bool isSizeScaleVisible = IsSizeScaleVisible();
				if (isSizeScaleVisible && !ChartsUtility.StringIsNullOrEmpty(legendSizeScaleTitle))
				{
					if (legendCount > 0)
					{
						// only want to set down a row if this isn't the start of a row
						y += maxHeight + (legendSmallPadding * 2);
					}

					// put a colon at the end and measure
					string label = this.legendSizeScaleTitle + ":";
					var actualSize = NativeUtility.Utility().MeasureTextIgnoreBaseline(label, fontName, densifiedLegendFontSize);

					// update legend bounds - add a cut off to want for the bubble density next
					this.legendSizeScaleTitlePositions[0] = ChartsUtility.StringIsNullOrEmpty(this.legendItemsTitle) == false ? this.legendItemsTitlePositions[0] : (float)x;
					this.legendSizeScaleTitlePositions[1] = (float)y;
					this.legendSizeScaleTitlePositions[2] = actualSize.Width;
					this.legendSizeScaleTitlePositions[3] = actualSize.Height;

					// re-calculate radius range
					CalculateMinMaxRadiusStrings();

					// measure the widths now
					actualSize = NativeUtility.Utility().MeasureTextIgnoreBaseline(this.minRadiusText, fontName, densifiedLegendFontSize);
					this.minRadiusValueTextWidth = actualSize.Width;

					actualSize = NativeUtility.Utility().MeasureTextIgnoreBaseline(this.maxRadiusText, fontName, densifiedLegendFontSize);
					this.maxRadiusValueTextWidth = actualSize.Width;
				}

				switch (legendLocation)
				{
					default:
						break;
					case LegendLocation.Top:
					case LegendLocation.Bottom:
						{
							// set size of legend and remove from plot size -- only vertical spacing is set
							legendLocationFrameWidth = Width;
							legendLocationFrameHeight = (float)(maxHeight + legendItemSpacing + y);

							// A legend taller than a quarter of the chart, or one with nothing to
							// show, is dropped entirely and takes no space.
							if (legendLocationFrameHeight > (Height * 0.25) || (legendCount < 1 && !isSizeScaleVisible))
							{
								legendLocationFrameHeight = 0;
							}
							else
							{
								legendHeighToRemove = legendLocationFrameHeight;
							}
						}
						break;
				}
			}

			// set instance variables for location types that need it
			// either below or above
			legendTopOffset = (legendLocation == LegendLocation.Top) ? (float)legendLocationFrameHeight : 0;
			legendLocationFrameY = (legendLocation == LegendLocation.Bottom) ? (Height - (float)legendLocationFrameHeight) : 0;
		}

		/// <summary>
		/// Result is set in minRadiusText and maxRadiusText.
		/// </summary>
		private void CalculateMinMaxRadiusStrings()
		{
			// The radius labels use zero fraction digits. NaN gives a null text.
			this.minRadiusText = (!double.IsNaN(this.minRadiusValue)) ?
				ChartsUtility.LabelForValue(this.minRadiusValue, CPMKFormattingType.Number, this.radiusValueNegativeNumberMode, this.radiusValueFormatType, 0, this.radiusValueCurrencySymbol, this.radiusValueFormatLocale) :
				null;

			this.maxRadiusText = (!Double.IsNaN(this.maxRadiusValue)) ?
				ChartsUtility.LabelForValue(this.maxRadiusValue, CPMKFormattingType.Number, this.radiusValueNegativeNumberMode, this.radiusValueFormatType, 0, this.radiusValueCurrencySymbol, this.radiusValueFormatLocale) :
				null;
		}
	}
}
