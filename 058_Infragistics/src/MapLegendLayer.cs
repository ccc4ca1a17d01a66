/*
 * Draws a map legend from a MapSnapshot that already holds the positions, texts, widths and colors
 * it needs. RenderLayer draws in a fixed order: an optional bold title, then a colour range, then
 * one icon and label per included legend item, then an optional size scale of circles. The colour
 * range is drawn only for range-of-values or interpolation colorization: a min text, then shade
 * rectangles or a gradient bar, then a max text. The gradient brush is cached in a field and its
 * colors and stops are rewritten on every draw. RenderCustomShape builds polygons and stars for
 * several icon shapes. CalculateSizeScaleSize measures the size scale so RenderLayer can use fewer
 * circles when it would be wider than the legend.
 */
using System;

namespace Infragistics
{
	public class MapLegendLayer : LegendLayer
	{
		/// <summary>
		/// Created on first use by GetGradientBrush and then reused, so each caller must set Colors
		/// and Stops again before filling.
		/// </summary>
		public CPLinearGradientBrush _gradient;

		/// <summary>
		/// Builds the brush only once, with empty color and stop lists; every call then replaces
		/// Colors with exactly the two given colors, and Stops are left for the caller.
		/// </summary>
		private CPLinearGradientBrush GetGradientBrush(int startColor, int endColor)
		{
			if (this._gradient == null)
			{
				var cplinearGradientBrush = new CPLinearGradientBrush();
				// The stops that RenderLayer adds are on the same 0–100 scale, as percentages of
				// the legend width.
				cplinearGradientBrush.Start = new NativePoint(0f, 0f);
				cplinearGradientBrush.End = new NativePoint(100f, 100f);
				var colors = new CPList();
				cplinearGradientBrush.Colors = colors;
				var stops = new CPList();
				cplinearGradientBrush.Stops = stops;
				this._gradient = cplinearGradientBrush;
			}

			this._gradient.Colors.Clear();
			this._gradient.Colors.Add(startColor);
			this._gradient.Colors.Add(endColor);
			return (this._gradient);
		}

		/// <summary>
		/// Nothing is drawn when the legend location is None or the width or height is zero or
		/// negative.
		/// </summary>
		public override void RenderLayer(ChartCanvasView canvas, global::System.CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
		{
			var mapSnapshot = (MapSnapshot)snapshot;
			var location = mapSnapshot.legendLocation;
			if (location != LegendLocation.None && w > 0f && h > 0f)
			{
				float currentX = x;
				// The legendTitlePositions entries are used as x, y, text width and row height, in
				// that order.
				if (!ChartsUtility.StringIsNullOrEmpty(mapSnapshot.legendTitle))
				{
					// The title x is taken as stored, whereas legend item positions below are
					// offsets added to x and y.
					currentX = mapSnapshot.legendTitlePositions[0];
					canvas.DrawText(ctx, currentX, mapSnapshot.legendTitlePositions[1], 0f, mapSnapshot.legendTitle + ":", mapSnapshot.legendLabelColor, mapSnapshot.densifiedLegendFontSize, ThemeManager.Theme(canvas.ContextId).DrawingBoldFont, mapSnapshot.legendTitlePositions[3]);
					// Moves past the title text plus two small paddings before the range part
					// starts.
					currentX += mapSnapshot.legendTitlePositions[2] + mapSnapshot.legendSmallPadding + mapSnapshot.legendSmallPadding;
				}

				if (mapSnapshot.colorizationType == MapColorizationType.RangeOfValues || mapSnapshot.colorizationType == MapColorizationType.Interpolation)
				{
					// When min equals max, the whole range part is skipped: min text, shades or
					// gradient, and max text.
					if (mapSnapshot.minValue != mapSnapshot.maxValue)
					{
						canvas.DrawText(ctx, currentX, mapSnapshot.legendTitlePositions[1], 0f, mapSnapshot.minValueText, mapSnapshot.legendLabelColor, mapSnapshot.densifiedLegendFontSize, mapSnapshot.legendFontName, mapSnapshot.legendTitlePositions[3]);
						currentX += mapSnapshot.minValueTextWidth + mapSnapshot.legendSmallPadding;
						NativeSize legendIconSize = mapSnapshot.GetLegendIconSize(LegendIconShape.Rectangle);
						// Centers the icon vertically in the title row, for example row y 5, row
						// height 20 and icon height 10 give iconY 10.
						var iconY = mapSnapshot.legendTitlePositions[1] + (mapSnapshot.legendTitlePositions[3] - legendIconSize.Height) / 2f;
						if (mapSnapshot.colorizationType == MapColorizationType.RangeOfValues)
						{
							// The shades come from the color of legend item 0, and each rectangle
							// is followed by a 1-unit gap; for example 5 shades of width 10
							// advance currentX by 55.
							var shades = MapUtilities.GetColorShades(mapSnapshot.GetColorForLegend(0), MapSnapshot.GetNumberOfShades());
							for (int i = 0; i < shades.Length; i++)
							{
								canvas.DrawRect(ctx, currentX, iconY, legendIconSize.Width, legendIconSize.Height, shades[i], 0, 0f);
								currentX += legendIconSize.Width + 1f;
							}
						}
						else
						{
							// The bar is as wide as the shade rectangles laid side by side,
							// without the 1-unit gaps.
							float gradientWidth = legendIconSize.Width * MapSnapshot.GetNumberOfShades();
							CPLinearGradientBrush gradientBrush = this.GetGradientBrush(mapSnapshot.colors[0], mapSnapshot.colors[1]);
							// Saving before building the path and restoring after the fill keeps
							// the path and brush state from reaching later drawing.
							canvas.SaveCanvas(ctx);
							canvas.ResetPath(ctx);
							canvas.MoveTo(ctx, currentX, iconY);
							canvas.LineTo(ctx, currentX, iconY + legendIconSize.Height);
							canvas.LineTo(ctx, currentX + gradientWidth, iconY + legendIconSize.Height);
							canvas.LineTo(ctx, currentX + gradientWidth, iconY);
							canvas.ClosePath(ctx);
							gradientBrush.Stops.Clear();
							// Stops are the bar's start and end as percentages of w measured from
							// x; for example x 0, w 200, currentX 50 and bar width 100 give stops
							// 25 and 75.
							gradientBrush.Stops.Add((float) (currentX - x) / w * 100f);
							gradientBrush.Stops.Add((float) (currentX - x + gradientWidth) / w * 100f);
							canvas.FillGradientShape(ctx, gradientBrush, w, h);
							canvas.RestoreCanvas(ctx);
							currentX += gradientWidth;
						}

						// Adds padding between the colour range and the max text.
						currentX += mapSnapshot.legendSmallPadding;
						canvas.DrawText(ctx, currentX, mapSnapshot.legendTitlePositions[1], 0f, mapSnapshot.maxValueText, mapSnapshot.legendLabelColor, mapSnapshot.densifiedLegendFontSize, mapSnapshot.legendFontName, mapSnapshot.legendTitlePositions[3]);
					}
				}

				// Icon centers sit half a marker size to the right of each item's x.
				float halfMarkerSize = mapSnapshot.legendMarkerSize / 2f;
				for (int j = 0; j < mapSnapshot.legendItems.Count; j++)
				{
					// Skipped items still take their slot in legendPositions, because the index
					// stays j.
					if (!mapSnapshot.IsIncluded(j))
					{
						continue;
					}

					var legendIconShape = mapSnapshot.GetLegendIconShape(j);
					NativeSize legendIconSize2 = mapSnapshot.GetLegendIconSize(legendIconShape);
					// legendPositions holds four floats per item, used here as x offset, y offset,
					// an unread third value and column height; item 2 reads entries 8 to 11.
					int positionIndex = j * 4;
					float itemX = x + mapSnapshot.legendPositions[positionIndex];
					float itemY = y + mapSnapshot.legendPositions[positionIndex + 1];
					float legendInfoColumnHeight = mapSnapshot.legendPositions[positionIndex + 3];
					// An item with a NaN coordinate gets neither an icon nor a label.
					if (!double.IsNaN(itemX) && !double.IsNaN(itemY))
					{
						int colorForLegend = mapSnapshot.GetColorForLegend(j);
						float radiusLegendIconShape = legendIconSize2.Width / 2f;
						var iconCenterX = itemX + halfMarkerSize;
						var iconCenterY = itemY + legendInfoColumnHeight / 2f;
						switch (legendIconShape)
						{
							// Any shape value not listed below falls back to a circle.
							case LegendIconShape.Circle:
							default:
								canvas.DrawCircle(ctx, iconCenterX, iconCenterY, radiusLegendIconShape, colorForLegend, 0, 0f);
								break;
							case LegendIconShape.Diamond:
								// Draws a triangle with a flat top edge and its apex at bottom
								// center; the fourth point repeats the first to close it, and all
								// coordinates are rounded to whole pixels.
								canvas.DrawCustomShape(ctx, (float) Math.Round((double) (iconCenterX - legendIconSize2.Width / 2f)), (float) Math.Round((double) (iconCenterY - legendIconSize2.Height / 2f)), (float) Math.Round((double) (iconCenterX + legendIconSize2.Width / 2f)), (float) Math.Round((double) (iconCenterY - legendIconSize2.Height / 2f)), (float) Math.Round((double) iconCenterX), (float) Math.Round((double) (iconCenterY + legendIconSize2.Height / 2f)), (float) Math.Round((double) (iconCenterX - legendIconSize2.Width / 2f)), (float) Math.Round((double) (iconCenterY - legendIconSize2.Height / 2f)), colorForLegend, colorForLegend, 1f);
								break;
							case LegendIconShape.Rectangle:
								// The top-left corner is rounded to whole pixels; fill and border
								// share the item color, with a 0.5 border width.
								canvas.DrawRect(ctx, (float) Math.Round((double) (iconCenterX - legendIconSize2.Width / 2f)), (float) Math.Round((double) (iconCenterY - legendIconSize2.Height / 2f)), legendIconSize2.Width, legendIconSize2.Height, colorForLegend, colorForLegend, 0.5f);
								break;
							case LegendIconShape.Octagon:
								// Four vertices starting at the top give a square standing on one
								// corner.
								this.RenderCustomShape(canvas, ctx, iconCenterX, iconCenterY, 4, (float) (Math.Max(legendIconSize2.Width, legendIconSize2.Height) / 2f), colorForLegend);
								break;
							case LegendIconShape.Pentagon:
								// Draws a triangle with a flat bottom edge and its apex at top
								// center, mirroring the Diamond case.
								canvas.DrawCustomShape(ctx, (float) Math.Round((double) (iconCenterX - legendIconSize2.Width / 2f)), (float) Math.Round((double) (iconCenterY + legendIconSize2.Height / 2f)), (float) Math.Round((double) (iconCenterX + legendIconSize2.Width / 2f)), (float) Math.Round((double) (iconCenterY + legendIconSize2.Height / 2f)), (float) Math.Round((double) iconCenterX), (float) Math.Round((double) (iconCenterY - legendIconSize2.Height / 2f)), (float) Math.Round((double) (iconCenterX - legendIconSize2.Width / 2f)), (float) Math.Round((double) (iconCenterY + legendIconSize2.Height / 2f)), colorForLegend, colorForLegend, 1f);
								break;
							case LegendIconShape.PentagonAlt:
								// Five vertices give a regular pentagon with a vertex at the top,
								// sized to 0.6 of the larger icon side.
								var pentagonAltRadius = (float) (Math.Max(legendIconSize2.Width, legendIconSize2.Height) * 0.6f);
								this.RenderCustomShape(canvas, ctx, iconCenterX, iconCenterY, 5, pentagonAltRadius, colorForLegend);
								break;
							case LegendIconShape.Star5:
								var star5Radius = Math.Max(legendIconSize2.Width, legendIconSize2.Height) / 2f;
								// Six vertices without inner points give a hexagon with a vertex
								// at the top.
								this.RenderCustomShape(canvas, ctx, iconCenterX, iconCenterY, 6, star5Radius, colorForLegend);
								break;
							case LegendIconShape.Star8:
								var star8Radius = Math.Max(legendIconSize2.Width, legendIconSize2.Height) / 2f;
								// Four outer points alternating with half-radius inner points give
								// an eight-vertex, four-pointed star.
								this.RenderCustomShape(canvas, ctx, iconCenterX, iconCenterY, 4, star8Radius, colorForLegend, true);
								break;
							case LegendIconShape.Star10:
								var star10Radius = (float) (Math.Max(legendIconSize2.Width, legendIconSize2.Height) * 0.6f);
								// Five outer points with inner points give a ten-vertex,
								// five-pointed star at 0.6 of the larger side.
								this.RenderCustomShape(canvas, ctx, iconCenterX, iconCenterY, 5, star10Radius, colorForLegend, true);
								break;
							case LegendIconShape.Star12:
								var star12Radius = Math.Max(legendIconSize2.Width, legendIconSize2.Height) / 2f;
								// Six outer points with inner points give a twelve-vertex,
								// six-pointed star.
								this.RenderCustomShape(canvas, ctx, iconCenterX, iconCenterY, 6, star12Radius, colorForLegend, true);
								break;
						}

						var labelForLegend = mapSnapshot.GetLabelForLegend(j, 0);
						// A null label becomes empty text, so the call below still gets a string.
						if (labelForLegend == null)
						{
							labelForLegend = "";
						}

						// The label starts one icon width plus small padding after the item x, at
						// the item's top, and uses the item's column height as its row height.
						canvas.DrawText(ctx, itemX + legendIconSize2.Width + mapSnapshot.legendSmallPadding, itemY, 0f, labelForLegend, mapSnapshot.legendLabelColor, mapSnapshot.densifiedLegendFontSize, mapSnapshot.legendFontName, legendInfoColumnHeight);
					}
				}

				// The size scale is drawn only when it has a title, and its stored x is used as
				// is, like the legend title.
				if (!ChartsUtility.StringIsNullOrEmpty(mapSnapshot.legendSizeScaleTitle))
				{
					float scaleX = mapSnapshot.legendSizeScaleTitlePositions[0];
					canvas.DrawText(ctx, scaleX, mapSnapshot.legendSizeScaleTitlePositions[1], 0f, mapSnapshot.legendSizeScaleTitle + ":", mapSnapshot.legendLabelColor, mapSnapshot.densifiedLegendFontSize, ThemeManager.Theme(canvas.ContextId).DrawingBoldFont, mapSnapshot.legendSizeScaleTitlePositions[3]);
					scaleX += mapSnapshot.legendSizeScaleTitlePositions[2] + mapSnapshot.legendSmallPadding + mapSnapshot.legendSmallPadding;
					canvas.DrawText(ctx, scaleX, mapSnapshot.legendSizeScaleTitlePositions[1], 0f, mapSnapshot.minRadiusText, mapSnapshot.legendLabelColor, mapSnapshot.densifiedLegendFontSize, mapSnapshot.legendFontName, mapSnapshot.legendSizeScaleTitlePositions[3]);
					scaleX += mapSnapshot.minRadiusValueTextWidth + mapSnapshot.legendSmallPadding;
					// Vertical center of the size-scale row, moved half a unit up.
					var scaleCenterY = (float) (mapSnapshot.legendSizeScaleTitlePositions[1] + mapSnapshot.legendSizeScaleTitlePositions[3] / 2f - 0.5f);
					// Solid circles use alpha 160 and hollow rings use alpha 50 over the label
					// color.
					int colorSolid = ColorUtility.ApplyAlphaToColor(160, mapSnapshot.legendLabelColor);
					int colorHollow = ColorUtility.ApplyAlphaToColor(50, mapSnapshot.legendLabelColor);
					// The gap between circles is 4 scaled by screen density, the same gap that
					// CalculateSizeScaleSize counts.
					var sizeScaleBorderWidth = 4.0F * NativeUtility.Utility().GetScreenDensity();
					float startingRadius = 2.5F;
					int circleCount = 5;
					var circleStep = 0.75F;
					// Tries 5 circles with step 0.75, then 3 with step 1.5, then 2 with step 3;
					// the single-circle fallback is not measured again, so it is drawn even if
					// still wider than w.
					if (this.CalculateSizeScaleSize(mapSnapshot, startingRadius, circleStep, circleCount) > w)
					{
						circleCount = 3;
						circleStep = 1.5F;
						if (this.CalculateSizeScaleSize(mapSnapshot, startingRadius, circleStep, circleCount) > w)
						{
							circleCount = 2;
							circleStep = 3;
							if (this.CalculateSizeScaleSize(mapSnapshot, startingRadius, circleStep, circleCount) > w)
							{
								circleCount = 1;
							}
						}
					}
					for (var i = 0; i < circleCount; i++)
					{
						// Reached only after the step became 3, so this draws a solid circle of
						// radius 2.5 inside a hollow ring of radius 5.5.
						if (circleCount == 1)
						{
							scaleX += startingRadius + circleStep;
							canvas.DrawCircle(ctx, scaleX, scaleCenterY, startingRadius, colorSolid, 0, 0f);
							startingRadius += circleStep;
							canvas.DrawCircle(ctx, scaleX, scaleCenterY, startingRadius, 0, colorHollow, 2f);
							scaleX += circleStep + sizeScaleBorderWidth * 1.5f;
						} else {
							scaleX += startingRadius;
							// The first and last circles are solid and 1 larger than their step
							// radius; the middle ones are hollow rings, so two circles are both
							// solid.
							if (i == 0 || i == circleCount - 1)
							{
								canvas.DrawCircle(ctx, scaleX, scaleCenterY, startingRadius + 1, colorSolid, 0, 0f);
							} else {
								canvas.DrawCircle(ctx, scaleX, scaleCenterY, startingRadius, 0, colorHollow, 2f);
							}

							// Each circle takes 2r plus the gap, matching the per-circle width in
							// CalculateSizeScaleSize, which does not count the extra 1 on solid
							// circles.
							scaleX += startingRadius + sizeScaleBorderWidth;
							startingRadius += circleStep;
						}
					}

					// Takes back the last gap and adds padding before the max text, as the
					// measurement does.
					scaleX += mapSnapshot.legendSmallPadding - sizeScaleBorderWidth;
					canvas.DrawText(ctx, scaleX, mapSnapshot.legendSizeScaleTitlePositions[1], 0f, mapSnapshot.maxRadiusText, mapSnapshot.legendLabelColor, mapSnapshot.densifiedLegendFontSize, mapSnapshot.legendFontName, mapSnapshot.legendSizeScaleTitlePositions[3]);
				}
			}
		}

		/// <summary>
		/// Places pointCount vertices evenly around the center, starting at 270 degrees, which is
		/// straight up because y = centerY - r there; with alternateHalfRadius the odd vertices use
		/// r/2, so 5 outer points give 10 vertices 36 degrees apart.
		/// </summary>
		private void RenderCustomShape(ChartCanvasView canvas, global::System.CanvasContext ctx, float centerX, float centerY, int numberOfOuterPoints, float r, int color, bool alternateHalfRadius = false)
		{
			int pointCount = alternateHalfRadius ? (numberOfOuterPoints * 2) : numberOfOuterPoints;
			float[] xs = new float[pointCount];
			float[] ys = new float[pointCount];
			float angleStep = 360f / pointCount;
			for (int i = 0; i < pointCount; i++)
			{
				float radius = (!alternateHalfRadius || i % 2 == 0) ? r : (r / 2f);
				// Converts degrees to radians before taking cosine and sine.
				xs[i] = centerX + radius * (float) Math.Cos((i * angleStep + 270f) * 3.1415926535897931 / 180.0);
				ys[i] = centerY + radius * (float) Math.Sin((i * angleStep + 270f) * 3.1415926535897931 / 180.0);
			}

			// The true argument closes the outline, and fill and stroke both use the item color.
			canvas.DrawCustomShape(ctx, xs, ys, true, color, color, 1f);
		}

		/// <summary>
		/// Measures the right edge of the size scale as drawn from the stored title x: title width,
		/// min text width, item spacing and padding, then each circle's diameter plus gap, then
		/// padding minus one gap plus max text width; for start 2.5, step 0.75 and 5 circles the
		/// radii sum to 20, so the diameters add 40.
		/// </summary>
		private float CalculateSizeScaleSize(MapSnapshot legendSnapshot, float startingRadius, float radiusIncrement, int circleCount)
		{
			float screenDensity = NativeUtility.Utility().GetScreenDensity();
			var radius = (float) startingRadius;
			var borderWidth = 4 * screenDensity;
			var totalWidth = legendSnapshot.legendSizeScaleTitlePositions[0] + legendSnapshot.legendSizeScaleTitlePositions[2] + legendSnapshot.minRadiusValueTextWidth + legendSnapshot.legendItemSpacing + legendSnapshot.legendSmallPadding;
			for (var i = 0; i < circleCount; i++)
			{
				totalWidth += radius * 2f + borderWidth;
				radius += radiusIncrement;
			}

			totalWidth += legendSnapshot.legendSmallPadding - borderWidth + legendSnapshot.maxRadiusValueTextWidth;
			return (float) totalWidth;
		}
	}
}
