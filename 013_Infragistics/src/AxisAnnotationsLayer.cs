using System;
using System.Collections.Generic;

namespace Infragistics
{
	/// <summary>
	/// Draws value or category labels on the axes where crosshairs cross them, and spreads labels
	/// apart vertically so they do not overlap.
	/// </summary>
	public class AxisAnnotationsLayer : CalculatedLayer
	{
		TextInstructionsWithBackground _textInstructions;

		bool _showBottomAnnotations;
		bool _showTopAnnotations;
		bool _showLeftAnnotations;
		bool _showRightAnnotations;

		private RectRotationBounds _bounds;

		public AxisAnnotationsLayer() : base()
		{
			_textInstructions = new TextInstructionsWithBackground();
			_textInstructions.alignment = TextVerticalAlignment.Top;

			_bounds = new RectRotationBounds();
		}

		public override float frameX(SnapshotBase snapshot)
		{
			return 0;
		}
		
			public override float frameY(SnapshotBase snapshot)
		{
			return 0;
		}
		
			public override float frameWidth(SnapshotBase snapshot)
		{
			return snapshot.Width;
		}
		
			public override float frameHeight(SnapshotBase snapshot)
		{
			return snapshot.Height;
		}
		
		

		public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
		{
			SeriesSnapshot seriesSnapshot = (SeriesSnapshot)snapshot;

			bool hasAnnotations = seriesSnapshot.crosshairsPoints.Count > 0;
			// Annotations are drawn only when crosshairs are visible in both directions. Because
			// of this, the Vertical and Horizontal checks below always pass.
			if (!hasAnnotations || CrosshairsVisibility.Both != seriesSnapshot.crosshairsVisibility)
			{
				return;
			}

			CrosshairsVisibility visibility = seriesSnapshot.crosshairsVisibility;
			
			_showBottomAnnotations = seriesSnapshot.hasBottomAxis && !seriesSnapshot.resolvedXAxisBottomLabelsHidden && seriesSnapshot.xAxisBottomFrameHeight > 0 && (CrosshairsVisibility.Vertical == visibility || CrosshairsVisibility.Both == visibility);
			_showTopAnnotations = seriesSnapshot.hasTopAxis && !seriesSnapshot.resolvedXAxisTopLabelsHidden && seriesSnapshot.xAxisTopFrameHeight > 0 && (CrosshairsVisibility.Vertical == visibility || CrosshairsVisibility.Both == visibility);
			_showLeftAnnotations = seriesSnapshot.hasLeftAxis && !seriesSnapshot.resolvedYAxisLeftLabelsHidden && seriesSnapshot.yAxisLeftFrameHeight > 0 && (CrosshairsVisibility.Horizontal == visibility || CrosshairsVisibility.Both == visibility);
			_showRightAnnotations = seriesSnapshot.hasRightAxis && !seriesSnapshot.resolvedYAxisRightLabelsHidden && seriesSnapshot.yAxisRightFrameHeight > 0 && (CrosshairsVisibility.Horizontal == visibility || CrosshairsVisibility.Both == visibility);

			if (!_showBottomAnnotations && !_showTopAnnotations && !_showLeftAnnotations && !_showRightAnnotations)
			{
				return;
			}

			_textInstructions.textColor = seriesSnapshot.crosshairsAnnotationForeColor;
			_textInstructions.font = seriesSnapshot.fontName;
			_textInstructions.fontSize = seriesSnapshot.fontSize;

			//Hold on two list of annotations that we are going to render
			CPList bottomTopList = new CPList();
			CPList leftRightList = new CPList();

			//go through each series in the chart and contruct the list of annotations for this axis
			for (int i = 0; i < seriesSnapshot.seriesCount; i++)
			{
				//see if we can find some points in the series
				SeriesObject series = (SeriesObject)seriesSnapshot.seriesList[i];
				double totalPrimary = Double.NaN;
				double totalPrimaryForStack100 = 0;
				double totalSecondary = Double.NaN;
				double totalSecondaryForStack100 = 0;

				// Financial and range series keep one point per property name. Other series keep
				// one per stack key.
				CPList properties = series.IsFinancialSeries() || series.IsRangeSeries() ? series.propertyNames : series.stackKeys;
				for (int j = 0; j < properties.Count; j++)
				{
					String key = (String)properties[j];
					//found a point from the series we are interested in
					if (NativeDictionaryUtility.ContainsKey(seriesSnapshot.crosshairsPoints, key))
					{
						TooltipItem tooltipItem = (TooltipItem)seriesSnapshot.crosshairsPoints[key];
						// Each label starts at its data point. The overlap pass below may move it.
						tooltipItem.adjustedYPosition = tooltipItem.point.Y;
						//check which axis to put this point
						if (series.yLocation == YAxisLocation.Left)
						{
							//check if we need to calculate the total
							//note that all points of stacked series should have the same y value
							//so that we don't have to calculate it for every single one
							if (Double.IsNaN(totalPrimary))
							{
								//we only need to calculate the total valud once
								totalPrimary = seriesSnapshot.GetSeriesTotal(tooltipItem.index, i);
							}

							// Running sum over the stack divided by the series total gives a
							// cumulative percentage. For example, values 20 and 30 with a total of
							// 100 give 20% and then 50%.
							totalPrimaryForStack100 += tooltipItem.value;
							double value = totalPrimaryForStack100 / totalPrimary * 100;
							tooltipItem.percentage = NativeUtility.Utility().ConvertNumberToString(value, 0, false) + "%";

							//add it to our primary list to be rendered
							bottomTopList.Add(tooltipItem);

						}
						else
						{
							//check if we need to calculate the total
							//note that all points of stacked series should have the same y value
							//so that we don't have to calculate it for every single one
							if (Double.IsNaN(totalSecondary))
							{
								//we only need to calculate the total valud once
								totalSecondary = seriesSnapshot.GetSeriesTotal(tooltipItem.index, i);
							}

							totalSecondaryForStack100 += tooltipItem.value;
							double value = totalSecondaryForStack100 / totalSecondary * 100;
							tooltipItem.percentage = NativeUtility.Utility().ConvertNumberToString(value, 0, false) + "%";

							//add it to our secondary list to be rendered
							leftRightList.Add(tooltipItem);
						}
					}
				}
			}

			//render the annotations wiith these lists
            RenderAnnotations(bottomTopList, canvas, ctx, seriesSnapshot);
            RenderAnnotations(leftRightList, canvas, ctx, seriesSnapshot);
		}

		void RenderAnnotations(CPList list, ChartCanvasView canvas, CanvasContext ctx, SeriesSnapshot seriesSnapshot)
		{
			//sort the annotations from smallest - largest y positions
			list = NativeSortUtility.SortListNumericDouble(new CPPropertySortConverter("pointY"), list, true);

			//some common variables
			float textHeight = seriesSnapshot.labelTextHeight;
			NativeRect bounds = seriesSnapshot.GetAdornmentBounds();
			_textInstructions.degrees = seriesSnapshot.labelAngle;

			//adjust the x position within adornment bounds and to be rendered
			//based on an index interval
			//render annotations on x axis (bottom and top only)
			float lastPoint = -1;
			for (int i = 0; i < list.Count; i++)
			{
				TooltipItem item = (TooltipItem)list[i];
				//check that the point is not too close to the last one
				if (i > 0 && lastPoint == item.bounds.X)
				{
					continue;
				}
				lastPoint = item.bounds.X;
				//check which axis it is at
				SeriesObject object1 = (SeriesObject)seriesSnapshot.seriesList[item.seriesIndex];
				bool found = false;
				float yPosition = -1;
				if (XAxisLocation.Bottom == object1.xLocation)
				{
					if (_showBottomAnnotations)
					{
						found = true;
						yPosition = seriesSnapshot.xAxisBottomFrameY;
					}
				}
				else if (XAxisLocation.Top == object1.xLocation)
				{
					if (_showTopAnnotations)
					{
						found = true;
						yPosition = seriesSnapshot.xAxisTopFrameY;
					}
				}
				if (found)
				{
					//prepare the text, background and visibility
					int backgroundColor = seriesSnapshot.crosshairsAnnotationBackColor;
					
					String text = null;
					CrosshairsVisibility visibility;
					if (ChartAxisMode.NumericYCategoryX == seriesSnapshot.mode)
					{
						//check if it needs to be displayed
						//using the label interval - a value of one or less means that it is being displayed
						if (item.index % seriesSnapshot.labelInterval == 0)
						{
							int intervalIndex = seriesSnapshot.AdjustIndexForInterval(item.index);
							if (seriesSnapshot.subsetIndices.Length != 0)
							{
								text = seriesSnapshot.LabelForItem(seriesSnapshot.subsetIndices[intervalIndex]);
							}
							else
							{
								text = seriesSnapshot.LabelForItem(item.index);
							}
						}
						else
						{
							text = seriesSnapshot.LabelForItem(item.index);
						}
						// With a single crosshair point, the label takes the series colour instead
						// of the shared background.
						if (seriesSnapshot.crosshairsPoints.Count == 1)
						{
							backgroundColor = item.color;
						}
					}
					else
					{
						//prepare the text to be displayed based on the formatting
						//and the value to be displayed
						//get the proper formatting values
						bool primaryAxis = XAxisLocation.Top == object1.xLocation && seriesSnapshot.useSecondaryAxisValueFormat;
						CPMKFormattingType mk = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatMKFormatting : seriesSnapshot.primaryAxisValueFormatMKFormatting;
						FormatSettingsNegativeNumberMode negative = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatNegativeMode : seriesSnapshot.primaryAxisValueFormatNegativeMode;
						FormatSettingsNumberType type = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatType : seriesSnapshot.primaryAxisValueFormatType;
						int fractionDigitsBuffer = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatFractionDigits : seriesSnapshot.primaryAxisValueFormatFractionDigits;
						String symbolBuffer = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatCurrencySymbol : seriesSnapshot.primaryAxisValueFormatCurrencySymbol;
						bool separatorBuffer = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatShowGroupingSeparator : seriesSnapshot.primaryAxisValueFormatShowGroupingSeparator;
						String localeBuffer = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatLocale : seriesSnapshot.primaryAxisValueFormatLocale;
						text = ChartsUtility.LabelForValue(item.x, mk, negative, type, fractionDigitsBuffer, separatorBuffer, symbolBuffer, localeBuffer);
						backgroundColor = object1.colors[0];
					}
					visibility = ChartsUtility.GetSupportedCrosshairsVisibility(item.seriesType);

					// Rotated labels get a connector bar from the axis down to the plot edge. For
					// Top alignment the y is pushed past the rotated text's top extent.
					if (0 != seriesSnapshot.labelAngle)
					{
						if (CrosshairsVisibility.None == visibility || CrosshairsVisibility.Vertical == visibility)
						{
							//make adjustments to the rendering position of the annotation
							NativeSize size = NativeUtility.Utility().MeasureTextIgnoreBaseline(text, _textInstructions.font, _textInstructions.fontSize);

							float x = item.point.X;
							float y = yPosition;
							if (TextVerticalAlignment.Top == _textInstructions.alignment)
							{
								float radians = CPMathUtility.ConvertDegreesToRadians(_textInstructions.degrees);
								ChartsUtility.CalculateBoundsOfRect(_bounds, x, y, size.Width, size.Height, radians);
								y += (y - _bounds.minY);
							}
							canvas.DrawRect(ctx, x, y, seriesSnapshot.crosshairsThickness, (XAxisLocation.Top == object1.xLocation ? bounds.Y - y : bounds.Y + bounds.Height - y), backgroundColor, 0, 0);
						}
					}

					//render the annotation
					RenderAnnotationHelper(canvas, ctx, item.point.X, yPosition, text, backgroundColor);

				}
			}

			//render annotations on y axis (left and right only)
			_textInstructions.degrees = 0;
			int count = list.Count;
			if (count > 1)
			{
				// Each label needs its height plus padding. The allowed range extends half of that
				// beyond the canvas on each side, so edge labels stay centred on the plot bounds.
				double used = textHeight + ThemeManager.Theme(seriesSnapshot.ContextId).Padding5;
				double min = seriesSnapshot.canvasFrameY - used / 2;
				double max = seriesSnapshot.canvasFrameY + seriesSnapshot.canvasFrameHeight + used / 2;
				bool didOutOfBounds = false;
				for (int i = 1; i < count; i++)
				{
					TooltipItem prevAnn = (TooltipItem)list[i - 1];
					TooltipItem currAnn = (TooltipItem)list[i];
					// Labels with equal values are merged: the later one is dropped and the
					// earlier one takes the shared background colour. i is decremented so the new
					// neighbour is checked.
					if (prevAnn.value == currAnn.value)
					{
						prevAnn.color = seriesSnapshot.crosshairsAnnotationBackColor;
						list.Remove(currAnn);
						count--;
						i--;
						continue;
					}


					float delta = (currAnn.adjustedYPosition - prevAnn.adjustedYPosition);
					if (delta < used)
					{
						// Pushes the pair apart by about half the shortfall each, plus one extra
						// unit split between them. For example, used 20 and delta 10 moves each
						// label about 5.5. The current label is capped at max, and what it could
						// not take shifts the previous one further.
						double half = (used - delta + 1) / 2;
						currAnn.adjustedYPosition = (float)Math.Min(currAnn.adjustedYPosition + half, max);
						double over = max - currAnn.adjustedYPosition;
						if (over > 0)
						{
							over = 0;
						}
						double prevY = prevAnn.adjustedYPosition - half + over;
						prevAnn.adjustedYPosition = (float)Math.Max(prevY, min);
						over = prevY - min;
						if (over < 0)
						{
							currAnn.adjustedYPosition += (float)over;
							didOutOfBounds = true;
						}
						// Steps back two places so earlier pairs get rechecked after a move. Once
						// clamping has hit the top and the pass is back at the start, it instead
						// stacks every label evenly from min.
						i = Math.Max(0, i - 2);
						if (0 == i && didOutOfBounds)
						{
							//start from the beginning
							double start = min;
							for (; i < count; i++)
							{
								TooltipItem ann = (TooltipItem)list[i];
								ann.adjustedYPosition = (float)start;
								start += used;
							}
							break;
						}
					}
				}
			}

			//render the processed text
			for (int i = 0; i < list.Count; i++)
			{
				TooltipItem item = (TooltipItem)list[i];
				//check which axis it is at
				SeriesObject object1 = (SeriesObject)seriesSnapshot.seriesList[item.seriesIndex];
				bool found = false;
				float xPosition = -1;
				if (YAxisLocation.Left == object1.yLocation)
				{
					if (_showLeftAnnotations)
					{
						found = true;
						xPosition = seriesSnapshot.yAxisLeftFrameX + seriesSnapshot.yAxisLeftFrameWidth / 2;
					}
				}
				else if (YAxisLocation.Right == object1.yLocation)
				{
					if (_showRightAnnotations)
					{
						found = true;
						xPosition = seriesSnapshot.yAxisRightFrameX + seriesSnapshot.yAxisRightFrameWidth / 2;
					}
				}
				if (found)
				{
					//prepare the text, background and visibility
					int backgroundColor = item.color;
					
					String text = null;
					if (seriesSnapshot.actualStack100ModeEnabled)
					{
						text = item.percentage;
					}
					else
					{
						//prepare the text to be displayed based on the formatting
						//and the value to be displayed
						//get the proper formatting values
						bool primaryAxis = YAxisLocation.Right == object1.yLocation && seriesSnapshot.useSecondaryAxisValueFormat;
						CPMKFormattingType mk = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatMKFormatting : seriesSnapshot.primaryAxisValueFormatMKFormatting;
						FormatSettingsNegativeNumberMode negative = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatNegativeMode : seriesSnapshot.primaryAxisValueFormatNegativeMode;
						FormatSettingsNumberType type = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatType : seriesSnapshot.primaryAxisValueFormatType;
						int fractionDigitsBuffer = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatFractionDigits : seriesSnapshot.primaryAxisValueFormatFractionDigits;
						String symbolBuffer = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatCurrencySymbol : seriesSnapshot.primaryAxisValueFormatCurrencySymbol;
						bool separatorBuffer = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatShowGroupingSeparator : seriesSnapshot.primaryAxisValueFormatShowGroupingSeparator;
						String localeBuffer = primaryAxis ? seriesSnapshot.secondaryAxisValueFormatLocale : seriesSnapshot.primaryAxisValueFormatLocale;
						text = ChartsUtility.LabelForValue(seriesSnapshot.mode == ChartAxisMode.NumericYNumericX ? item.y : item.value, mk, negative, type, fractionDigitsBuffer, separatorBuffer, symbolBuffer, localeBuffer);
					}

					//render the annotation
					RenderAnnotationHelper(canvas, ctx, xPosition, item.adjustedYPosition - textHeight / 2, text, backgroundColor);
				}
			}
		}
		
		void RenderAnnotationHelper(ChartCanvasView canvas, CanvasContext ctx, float x, float y, String text, int color)
		{
			_textInstructions.x = x;
			_textInstructions.y = y;
			_textInstructions.text = text;
			_textInstructions.backgroundColor = color;
			_textInstructions.Draw(canvas, ctx);
		}
	}
}
