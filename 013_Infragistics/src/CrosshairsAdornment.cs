/*
 * Draws crosshair lines across the adornment bounds for each point in the snapshot's
 * crosshairsPoints, but only once a touch point is set and crosshairsVisibility is Both. It first
 * collects the points and combines the crosshair directions their series types support. It then
 * draws horizontal lines from the points sorted by pointY and vertical lines from the points
 * sorted by pointX. Points that share a coordinate are drawn as one line in the shared annotation
 * color, and a line is shortened on an axis side that none of its series uses.
 */
using System;

namespace Infragistics
{
	public class CrosshairsAdornment : AdornmentBase
	{
		public override void RenderLayer(ChartCanvasView canvas, System.CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
		{
			SeriesSnapshot seriesSnapshot = (SeriesSnapshot)snapshot;
			// A coordinate of -1 means no touch is active, so nothing is drawn.
			if (seriesSnapshot.touchPoint.X == -1 || seriesSnapshot.touchPoint.Y == -1)
			{
				return;
			}
			if (CrosshairsVisibility.Both != seriesSnapshot.crosshairsVisibility)
			{
				return;
			}

			CPList keys = NativeDictionaryUtility.GetKeys(seriesSnapshot.crosshairsPoints);

			CPList points = new CPList();
			// This starts at None and changes only inside the loop. With no points it stays None,
			// both drawing blocks run with nCount 0, and nothing is drawn.
			CrosshairsVisibility visibility = CrosshairsVisibility.None;
			for (int i = 0; i < keys.Count; i++)
			{
				String s = (String)keys[i];
				TooltipItem item = (TooltipItem)seriesSnapshot.crosshairsPoints[s];
				points.Add(item);
				// Joins the crosshairs each series type supports; a type reporting None is not
				// restricted. Once it becomes Both, later items cannot change it.
				if (CrosshairsVisibility.Both != visibility)
				{
					CrosshairsVisibility itemVis = ChartsUtility.GetSupportedCrosshairsVisibility(item.seriesType);
					switch (visibility)
					{
						case CrosshairsVisibility.Horizontal:
							if (CrosshairsVisibility.Horizontal != itemVis)
							{
								visibility = CrosshairsVisibility.Both;
							}
							break;
						case CrosshairsVisibility.Vertical:
							if (CrosshairsVisibility.Vertical != itemVis)
							{
								visibility = CrosshairsVisibility.Both;
							}
							break;
						case CrosshairsVisibility.None:
							visibility = CrosshairsVisibility.None == itemVis ? CrosshairsVisibility.Both : itemVis;
							break;
						default:
							//do nothing
							break;
					}
				}
			}
			int nCount = points.Count;

			

			// Horizontal lines are drawn for None, Horizontal or Both. Only a combined result of
			// Vertical skips them.
			if (CrosshairsVisibility.Vertical != visibility)
			{
				points = NativeSortUtility.SortListNumericDouble(new CPPropertySortConverter("pointY"), points, true);

				//draw all of the horizontal crosshairs as horizontal lines
				for (int i = 0; i < nCount;)
				{
					TooltipItem item = (TooltipItem)points[i];
					int color = item.color;
					int p = 1;
					YAxisLocation yLocation = ((SeriesObject)seriesSnapshot.seriesList[item.seriesIndex]).yLocation;
					bool yLocationLeft= YAxisLocation.Left == yLocation;
					bool yLocationRight= !yLocationLeft;
					// The outer loop has no increment. This step and the inner while loop move i
					// past the whole run of items that share this pointY, so each run draws
					// exactly one line.
					i++;
					while(i < nCount && ((TooltipItem)points[i]).pointY == item.pointY)
					{
						TooltipItem nextItem = (TooltipItem)points[i];
						p++;
						if (YAxisLocation.Left == ((SeriesObject)seriesSnapshot.seriesList[nextItem.seriesIndex]).yLocation)
						{
							yLocationLeft = true;
						}
						else
						{
							yLocationRight = true;
						}
						//at least two series show the crosshairs at this point
						i++;
					}

					float itemX = x;
					float itemW = w;
					// When two or more series meet at the same y, their separate colors are
					// replaced by crosshairsAnnotationBackColor.
					if (p > 1)
					{
						color = seriesSnapshot.crosshairsAnnotationBackColor;
					}
					// When no series in the run uses the right axis, the line is cut short on the
					// right. When none uses the left axis, the start moves right instead. Example:
					// innerAxisPadding 4 and a left frame width of 40 give xp = 24, so x = 10, w =
					// 300 becomes itemX = 34, itemW = 276.
					if (!yLocationRight)
					{
						itemW -= (seriesSnapshot.innerAxisPadding + seriesSnapshot.yAxisRightFrameWidth / 2);
					}
					else if (!yLocationLeft)
					{
						float xp = seriesSnapshot.innerAxisPadding + seriesSnapshot.yAxisLeftFrameWidth / 2;
						itemX += xp;
						itemW -= xp;
					}
					// The y position is clamped into [y, y + h]. Example: y = 20, h = 100 and
					// point.Y = 150 draw the line at 120.
					canvas.DrawRect(ctx, itemX, Math.Min(y + h, Math.Max(item.point.Y, y)), itemW, seriesSnapshot.crosshairsThickness, color, 0, 0);
				}
			}

			// Vertical lines are skipped only when the combined result is Horizontal. The list is
			// sorted again by pointX and walked in runs, in the same way as the horizontal pass.
			if (CrosshairsVisibility.Horizontal != visibility)
			{
				points = NativeSortUtility.SortListNumericDouble(new CPPropertySortConverter("pointX"), points, true);

				//draw all of the vertical cursors as vertical lines
				for (int i = 0; i < nCount;)
				{
					TooltipItem item = (TooltipItem)points[i];
					int color = item.color;
					int p = 1;
					XAxisLocation xLocation = ((SeriesObject)seriesSnapshot.seriesList[item.seriesIndex]).xLocation;
					bool xLocationBottom = XAxisLocation.Bottom == xLocation;
					bool xLocationTop = !xLocationBottom;
					i++;
					while (i < nCount && ((TooltipItem)points[i]).pointX == item.pointX)
					{
						TooltipItem nextItem = (TooltipItem)points[i];
						p++;
						if (XAxisLocation.Bottom == ((SeriesObject)seriesSnapshot.seriesList[nextItem.seriesIndex]).xLocation)
						{
							xLocationBottom = true;
						}
						else
						{
							xLocationTop = true;
						}
						//at least two series show the crosshairs at this point
						i++;
					}

					float itemY = y;
					float itemH = h;
					if (p > 1)
					{
						color = seriesSnapshot.crosshairsAnnotationBackColor;
					}
					// Vertical lines are trimmed only when the labels are not rotated. With a
					// nonzero labelAngle they span the full height h.
					if (0 == seriesSnapshot.labelAngle)
					{
						if (!xLocationBottom)
						{
							itemH -= (seriesSnapshot.innerAxisPadding + seriesSnapshot.xAxisBottomFrameHeight / 2);
						}

						if (!xLocationTop)
						{
							float hp = seriesSnapshot.innerAxisPadding + seriesSnapshot.xAxisTopFrameHeight / 2;
							itemY += hp;
							itemH -= hp;
						}
					}
					// The x position is clamped into [x, x + w] in the same way as y above.
					canvas.DrawRect(ctx, Math.Min(x + w, Math.Max(item.point.X, x)), itemY, seriesSnapshot.crosshairsThickness, itemH, color, 0, 0);
				}
			}
		}
	}
}
