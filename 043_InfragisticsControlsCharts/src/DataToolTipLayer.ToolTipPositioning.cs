/*
 * Works out where a chart's data tooltip goes. GetSeriesInfo walks the hovered series and collects
 * one data context per series. Along the way it tracks the lowest and highest value-axis position
 * and the last on-screen point, then reduces them to a single anchor point and a bar-orientation
 * flag. ResolveTooltipPosition takes a series anchor point, the cursor and the tooltip size. It
 * computes X and Y separately with the Pin, Track, Snap and EdgeSnap helpers and checks each
 * against the bounds. When a coordinate does not fit, it tries that axis's fallback chain of
 * modes. The hide methods reset CurrentPosition to NaN before re-rendering.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using Windows = System.Windows;
using System.Windows.Controls.Primitives;
using System.Windows.Markup;
using System.Windows.Automation.Peers;
using Infragistics.Windows.VersionChecking;
using System.Linq;

namespace Infragistics.Controls.Charts
{
	using Infragistics;

	/// <summary>
	/// Displays data tooltips for visualized data on charts.
	/// </summary>
	public partial class DataToolTipLayer : AnnotationLayer
	{
		/// <summary>
		/// Produces one info object for all of the given series together. The value extents, the
		/// orientation flag and actualPosition are shared across the loop, so every series
		/// contributes to a single anchor point. For category series the orientation is fixed by
		/// the first series whose category axis is valid. Later category series with a different
		/// orientation add no value position, but they still get a data context.
		/// </summary>
		private DataToolTipSeriesInfo GetSeriesInfo(Axis targetAxis, IList<Series> series, bool useInterpolation)
		{
			// These start at the extremes so the first non-NaN value sets both. If no value is
			// ever found, MinValue is the negative of MaxValue, so their midpoint comes out as 0.
			double minValuePosition = double.MaxValue;
			double maxValuePosition = double.MinValue;
			List<DataContext> dataContexts = new List<DataContext>();
			bool isBarSeries = false;
			bool isFirstIteration = true;
			// Stays NaN until some series reports a screen point. Each later series overwrites it,
			// so the last one to report wins.
			Point actualPosition = new Point(double.NaN, double.NaN);
			for (int i = 0; i < series.Count; i++)
			{
				object item;
				Series currentSeries;
				currentSeries = (Series)series[i];

				var vph = currentSeries.SeriesViewer.ActualHeight;
				var vpw = currentSeries.SeriesViewer.ActualWidth;


				// A category series may stand for several visual series, such as stacked fragments
				// or layers. Each of them is measured on its own.
				if (currentSeries.IsCategory)
				{
					Series catSeries = currentSeries;

					List<Series> allCatSeries = new List<Series>();
					if (catSeries.IsStacked)
					{
						// For a stacked series only its sub-series and their layers are collected,
						// not the stacked parent itself. Every callback returns true.
						bool done = catSeries.ForSubVisualSeries(
							(s) =>
							{
								allCatSeries.Add((Series)s);

								if (s.HasLayers)
								{
									s.ForLayers((s2) =>
									{
										allCatSeries.Add((Series)s2);
										return true;
									});
								}

								return true;
							});
					}
					else if (catSeries.HasLayers)
					{
						// A layered series is added ahead of its layers, so the parent is measured
						// first.
						allCatSeries.Add(catSeries);
						catSeries.ForLayers((s) =>
						{
							allCatSeries.Add((Series)s);
							return true;
						});
					}
					else
					{
						allCatSeries.Add(catSeries);
					}

					for (int k = 0; k < allCatSeries.Count; k++)
					{
						// Every collected series is cast to IHasCategoryAxis. One that does not
						// implement it throws InvalidCastException here.
						var cs = (IHasCategoryAxis)allCatSeries[k];
						Series xamSeries = (Series)allCatSeries[k];

						if (cs.CategoryAxis.IsValid())
						{
							// The first series with a valid category axis decides whether the
							// whole tooltip is laid out as bar (vertical) or column.
							if (isFirstIteration)
							{
								isBarSeries = xamSeries.IsVertical;
								isFirstIteration = false;
							}
							else if (isBarSeries != xamSeries.IsVertical)
							{
								// Ignore series that do not have the same orientation as the first one.
								// We cannot display the info in any other way.
								continue;
							}

							// Item1 says whether the series has a category position for the
							// current hover. Only then is Item2, a world position, used.
							Tuple<bool, Point> posInSeries = this.GetCategoryPosition(xamSeries);
							if (posInSeries.Item1)
							{
								// The world position is mapped to screen coordinates. It also
								// becomes the anchor for the axis that is not the value axis.
								actualPosition = xamSeries.FromWorldPosition(posInSeries.Item2);
								Point valuePosition = xamSeries.GetSeriesValuePosition(posInSeries.Item2, useInterpolation, false);
								// Bar series run their values along Y, so the Y extents are
								// tracked. Otherwise the X extents are tracked. NaN values are
								// skipped so they cannot poison Math.Min and Math.Max.
								if (isBarSeries)
								{
									if (!double.IsNaN(valuePosition.Y))
									{
										minValuePosition = Math.Min(minValuePosition, valuePosition.Y);
										maxValuePosition = Math.Max(maxValuePosition, valuePosition.Y);
									}
								}
								else
								{
									if (!double.IsNaN(valuePosition.X))
									{
										minValuePosition = Math.Min(minValuePosition, valuePosition.X);
										maxValuePosition = Math.Max(maxValuePosition, valuePosition.X);
									}
								}
							}
						}
					}
				}
				else
				{
					IList<Axis> axes = currentSeries.GetAxes();
					foreach (Axis ax in axes)
					{
						var apa = ax.IsValid();
					}
					{
						// Non-category series are measured at the raw CurrentPosition. They use
						// whatever isBarSeries an earlier category series set, which is false if
						// none did.
						Point valuePosition = currentSeries.GetSeriesValuePosition(CurrentPosition, useInterpolation, false);
						actualPosition = currentSeries.FromWorldPosition(CurrentPosition);
						if (isBarSeries)
						{
							if (!double.IsNaN(valuePosition.Y))
							{
								minValuePosition = Math.Min(minValuePosition, valuePosition.Y);
								maxValuePosition = Math.Max(maxValuePosition, valuePosition.Y);
							}
						}
						else
						{
							if (!double.IsNaN(valuePosition.X))
							{
								minValuePosition = Math.Min(minValuePosition, valuePosition.X);
								maxValuePosition = Math.Max(maxValuePosition, valuePosition.X);
							}
						}
					}
				}

				DataContext dc = null;
				//It's time to choose the closest item on the serie to the current viewer position.
				item = currentSeries.GetItem(CurrentPosition);
				// A series-built tooltip context is used only when the default tooltip is selected
				// and an item was found. Otherwise a bare context carries the item, possibly null,
				// and the series.
				if (currentSeries.IsDefaultToolTipSelected && item != null)
				{
					dc = currentSeries.GetTooltipContext(item);
				}
				else
				{
					dc = new DataContext();
					dc.Item = item;
					dc.Series = currentSeries;
				}

				// Each loop pass adds exactly one context, so DataContexts has one entry per input
				// series, in input order.
				dataContexts.Add(dc);
			}

			double xPosition = 0;
			double yPosition = 0;

			// For bars, Y is the midpoint of the value extents. For example, values at 40 and 100
			// give Y = 70. X falls back to Viewport.Right when no series reported a screen point.
			if (isBarSeries)
			{
                yPosition = (minValuePosition + maxValuePosition) / 2;
				xPosition = this.Viewport.Right;

				if (!double.IsNaN(actualPosition.X))
				{
					xPosition = actualPosition.X;
				}

				// A midpoint above 0 or below the viewport bottom becomes NaN to mark it as
				// off-plot.
				if (yPosition < 0 || yPosition > this.Viewport.Bottom)
				{
					yPosition = double.NaN;
				}
			}
			else
			{
				// For columns, X is the midpoint of the value extents. Y stays 0 unless a series
				// reported a screen point. An X outside 0 to Viewport.Right becomes NaN.
				xPosition = (minValuePosition + maxValuePosition) / 2;
				if (!double.IsNaN(actualPosition.Y))
				{
					yPosition = actualPosition.Y;
				}

				if (xPosition < 0 || xPosition > this.Viewport.Right)
				{
					xPosition = double.NaN;
				}
			}

			return new DataToolTipSeriesInfo
			{
				Position = new Point(xPosition, yPosition),
				ActualPosition = new Point(actualPosition.X, actualPosition.Y),
				DataContexts = dataContexts,
				IsBarSeries = isBarSeries
            };
        }

		#region ToolTips
		/// <summary>
		/// Hides the tooltips, if they are currently shown.
		/// </summary>
		public override void HideToolTips()
		{
			// Setting the position to NaN first means the following render pass sees no hover
			// point. Passing false lets the view hide the tooltips with animation.
			CurrentPosition = new Point(double.NaN, double.NaN);
			RenderSeries(false);
			DataTooltipView.HideTooltips(false);
		}

		/// <summary>
		/// Hides the tooltips, if they are currently shown, immediately without animation.
		/// </summary>
		public override void HideToolTipsImmediate()
		{
			// Same reset as HideToolTips, but passing true hides the tooltips without animation.
			CurrentPosition = new Point(double.NaN, double.NaN);
			RenderSeries(false);
			DataTooltipView.HideTooltips(true);
		}

		/// <summary>
		/// The viewport rectangle in view-relative coordinates, rebuilt from its top-left corner
		/// and size.
		/// </summary>
		internal Rect PlotAreaRect
		{
			get
			{
				Point topLeft = RectUtil.GetTopLeft(this.View.Viewport);
				Size rectSize = new Size(this.View.Viewport.Width, this.View.Viewport.Height);
				Rect plotAreaRect = new Rect(topLeft, rectSize);

				return plotAreaRect;
			}
		}

		internal Rect PlotAreaAbsoluteRect
		{
			get
			{
				Point topLeft = RectUtil.GetTopLeft(this.View.Viewport);
				Size rectSize = new Size(this.View.Viewport.Width, this.View.Viewport.Height);
				// Only the top-left corner is converted to absolute coordinates. The size carries
				// over unchanged.
				Rect plotAreaRect = new Rect(this.DataTooltipView.RelativeToAbsolute(topLeft), rectSize);

				return plotAreaRect;
			}
		}

		internal Rect ChartAbsoluteRect 
		{
			get 
			{
				// Covers the whole series viewer from its own origin, using the viewer's actual
				// width and height.
				Rect wholeChart = new Rect(0, 0, this.SeriesViewer.ActualWidth, this.SeriesViewer.ActualHeight);

				Point topLeft = RectUtil.GetTopLeft(wholeChart);
				Size rectSize = new Size(wholeChart.Width, wholeChart.Height);
				Rect chartAbsoluteRect = new Rect(this.DataTooltipView.RelativeToAbsolute(topLeft), rectSize);

				return chartAbsoluteRect;
			}
		}

		internal Rect ValidAreaAbsoluteRect
		{
			get
			{
				// Always anchored at (0, 0), sized by what the tooltip view reports as its valid
				// area.
				return new Rect(new Point(0, 0), this.DataTooltipView.GetValidAreaSize());
			}
		}

		private Rect ResolveConstraintBounds()
		{
			// Tooltip constraint bounds are currently the plot area rectangle.
			return this.PlotAreaRect;
		}

		private bool IsOutOfTopBound(Rect bounds, double offsetY, double yCoordinate)
		{
			// An empty bounds rectangle turns the check off, so every position passes.
			if (bounds == Rect.Empty)
				return false;

			double breakPoint = bounds.Top;
			// Compares the tooltip's top edge with bounds.Top. For example, top 10 and y 5 is out.
			bool c1 = yCoordinate < breakPoint;

			return c1;
		}

		private bool IsOutOfBottomBound(Rect bounds, double offsetY, double yCoordinate, Size tooltipSize)
		{
			if (bounds == Rect.Empty)
				return false;

			double breakPoint = bounds.Bottom;
			// Uses >=, so a tooltip whose bottom exactly touches bounds.Bottom counts as out. For
			// example, bottom 300, y 250 and height 50 is out.
			bool c1 = yCoordinate + tooltipSize.Height >= breakPoint;

			return c1;
		}

		private bool IsOutOfLeftBound(Rect bounds, double offsetX, double xCoordinate)
		{
			if (bounds == Rect.Empty)
				return false;

			double breakPoint = bounds.Left;
			bool c1 = xCoordinate < breakPoint;

			return c1;
		}

		private bool IsOutOfRightBound(Rect bounds, double offsetX, double xCoordinate, Size tooltipSize)
		{
			if (bounds == Rect.Empty)
				return false;

			double breakPoint = bounds.Right;
			// Uses strict >, so a tooltip that exactly reaches bounds.Right still fits. For
			// example, right 500, x 380 and width 120 gives 500, which is not out.
			bool c1 = xCoordinate + tooltipSize.Width > breakPoint;

			return c1;
		}

		// VERTICAL////////////////////////////////////////////////////////////////////////////////////////////////////

		private double YPinTop(Rect bounds, double offsetY)
		{
			// Screen Y grows downward, so adding the offset moves the tooltip down from the top
			// edge. For example, top 20 and offset 5 give 25.
			double yCoord = bounds.Top + offsetY;

			return yCoord;
		}

		private double YPinBottom(Rect bounds, double offsetY, Size tooltipSize)
		{
			// Puts the tooltip's bottom offsetY above the rect's bottom. For example, bottom 300,
			// height 40 and offset 5 give 255.
			double yCoord = bounds.Bottom - tooltipSize.Height - offsetY;

			return yCoord;
		}

		private double YPinMiddle(Rect bounds, Size tooltipSize)
		{
			// Centres the tooltip vertically in the rect with no offset. For example, top 0,
			// bottom 300 and height 40 give 130.
			double yCoord = ((bounds.Bottom + bounds.Top) / 2) - (tooltipSize.Height / 2);

			return yCoord;
		}

		private double YTrackTop(Rect bounds, double offsetY, Point cursorPosition, Size tooltipSize, bool checkBounds)
		{
			// Puts the tooltip's bottom offsetY above the cursor. For example, cursor 200, height
			// 40 and offset 10 give 150.
			double yCoord = cursorPosition.Y - tooltipSize.Height - offsetY;

			return yCoord;
		}

		private double YTrackBottom(Rect bounds, double offsetY, Point cursorPosition, Size tooltipSize, bool checkBounds)
		{
			// Puts the tooltip's top offsetY below the cursor.
			double yCoord = cursorPosition.Y + offsetY;

			return yCoord;
		}

		private double YTrackMiddle(Rect bounds, double offsetY, Point cursorPosition, Size tooltipSize, bool checkBounds)
		{
			// Centres the tooltip on the cursor's Y. The offset is not applied here.
			double yCoord = cursorPosition.Y - (tooltipSize.Height / 2);

			return yCoord;
		}

		private double YSnapTop(Rect bounds, double offsetY, Point seriesStartPosition, Size tooltipSize, bool checkBounds)
		{
			// Same as YTrackTop, but measured from the series anchor point instead of the cursor.
			double yCoord = seriesStartPosition.Y - tooltipSize.Height - offsetY;

			return yCoord;
		}

		private double YSnapBottom(Rect bounds, double offsetY, Point seriesStartPosition, Size tooltipSize, bool checkBounds)
		{
			// The tooltip's top sits offsetY below the series anchor.
			double yCoord = seriesStartPosition.Y + offsetY;

			return yCoord;
		}

		private double YSnapMiddle(Rect bounds, double offsetY, Point seriesStartPosition, Size tooltipSize, bool checkBounds)
		{
			// Centres on the series anchor's Y with no offset.
			double yCoord = seriesStartPosition.Y - (tooltipSize.Height / 2);

			return yCoord;
		}

		// HORIZONTAL//////////////////////////////////////////////////////////////////////////////////////////////////

		private double XPinLeft(Rect bounds, double offsetX)
		{
			// Moves right from the rect's left edge by offsetX.
			double xCoord = bounds.Left + offsetX;

			return xCoord;
		}

		private double XPinRight(Rect bounds, double offsetX, Size tooltipSize)
		{
			// Puts the tooltip's right edge offsetX inside the rect's right edge. For example,
			// right 500, width 120 and offset 10 give 370.
			double xCoord = bounds.Right - tooltipSize.Width - offsetX;

			return xCoord;
		}

		private double XPinMiddle(Rect bounds, double offsetX, Size tooltipSize)
		{
			// Unlike YPinMiddle, the offset is added after centring, so a non-zero PositionOffsetX
			// shifts it right.
			double xCoord = ((bounds.Right + bounds.Left) / 2) - (tooltipSize.Width / 2) + offsetX;

			return xCoord;
		}

		private double XTrackLeft(Rect bounds, double offsetX, Point cursorPosition, Size tooltipSize, bool checkBounds)
		{
			// Puts the tooltip wholly left of the cursor with an offsetX gap. For example, cursor
			// 300, width 120 and offset 10 give 170.
			double xCoord = cursorPosition.X - tooltipSize.Width - offsetX;

			return xCoord;
		}

		private double XTrackRight(Rect bounds, double offsetX, Point cursorPosition, Size tooltipSize, bool checkBounds)
		{
			// The tooltip's left edge sits offsetX right of the cursor.
			double xCoord = cursorPosition.X + offsetX;

			return xCoord;
		}

		private double XTrackMiddle(Rect bounds, double offsetX, Point cursorPosition, Size tooltipSize, bool checkBounds)
		{
			// Centres on the cursor's X, then shifts by offsetX.
			double xCoord = cursorPosition.X - (tooltipSize.Width / 2) + offsetX;

			return xCoord;
		}

		private double XSnapLeft(Rect bounds, double offsetX, Point seriesStartPosition, Size tooltipSize, bool checkBounds)
		{
			// Puts the tooltip wholly left of the series anchor with an offsetX gap.
			double xCoord = seriesStartPosition.X - tooltipSize.Width - offsetX;

			return xCoord;
		}

		private double XSnapRight(Rect bounds, double offsetX, Point seriesStartPosition, Size tooltipSize, bool checkBounds)
		{
			// Starts offsetX right of the series anchor.
			double xCoord = seriesStartPosition.X + offsetX;

			return xCoord;
		}

		private double XSnapMiddle(Rect bounds, double offsetX, Point seriesStartPosition, Size tooltipSize, bool checkBounds)
		{
			// Centres on the series anchor's X, then shifts by offsetX.
			double xCoord = seriesStartPosition.X - (tooltipSize.Width / 2) + offsetX;

			return xCoord;
		}

		private double ResolveTooltipCoordinateY(DataTooltipGroupedPositionY position, double offsetY, double groupSize,
			Rect plotArea, Rect bounds, Size tooltipSize, Point cursorPosition, Point seriesStartPosition)
		{
			double yCoord = 0;
			// The Pin modes measure against plotArea, and every other mode measures against the
			// cursor or the series anchor. Any value not listed, including TrackBottom, falls to
			// the default branch.
			switch (position)
			{
				case DataTooltipGroupedPositionY.SnapTop:
					yCoord = this.YSnapTop(bounds, offsetY, seriesStartPosition, tooltipSize, true);
					break;
				case DataTooltipGroupedPositionY.SnapBottom:
					yCoord = this.YSnapBottom(bounds, offsetY, seriesStartPosition, tooltipSize, true);
					break;
				case DataTooltipGroupedPositionY.SnapMiddle:
					yCoord = this.YSnapMiddle(bounds, offsetY, seriesStartPosition, tooltipSize, true);
					break;
				case DataTooltipGroupedPositionY.TopEdgeSnapBottom:
					yCoord = this.YTopEdgeSnapBottom(bounds, groupSize, offsetY, seriesStartPosition, tooltipSize);
					break;
				case DataTooltipGroupedPositionY.TopEdgeSnapMiddle:
					yCoord = this.YTopEdgeSnapMiddle(bounds, groupSize, offsetY, seriesStartPosition, tooltipSize);
					break;
				case DataTooltipGroupedPositionY.TopEdgeSnapTop:
					yCoord = this.YTopEdgeSnapTop(bounds, groupSize, offsetY, seriesStartPosition, tooltipSize);
					break;
				case DataTooltipGroupedPositionY.BottomEdgeSnapBottom:
					yCoord = this.YBottomEdgeSnapBottom(bounds, groupSize, offsetY, seriesStartPosition, tooltipSize);
					break;
				case DataTooltipGroupedPositionY.BottomEdgeSnapMiddle:
					yCoord = this.YBottomEdgeSnapMiddle(bounds, groupSize, offsetY, seriesStartPosition, tooltipSize);
					break;
				case DataTooltipGroupedPositionY.BottomEdgeSnapTop:
					yCoord = this.YBottomEdgeSnapTop(bounds, groupSize, offsetY, seriesStartPosition, tooltipSize);
					break;
                case DataTooltipGroupedPositionY.PinTop:
					yCoord = this.YPinTop(plotArea, offsetY);
					break;
				case DataTooltipGroupedPositionY.PinBottom:
					yCoord = this.YPinBottom(plotArea, offsetY, tooltipSize);
					break;
				case DataTooltipGroupedPositionY.PinMiddle:
					yCoord = this.YPinMiddle(plotArea, tooltipSize);
					break;
				case DataTooltipGroupedPositionY.TrackTop:
					yCoord = this.YTrackTop(bounds, offsetY, cursorPosition, tooltipSize, true);
					break;
				case DataTooltipGroupedPositionY.TrackMiddle:
					yCoord = this.YTrackMiddle(bounds, offsetY, cursorPosition, tooltipSize, true);
					break;
				default: //DataTooltipGroupedPositionY.TrackBottom
					yCoord = this.YTrackBottom(bounds, offsetY, cursorPosition, tooltipSize, true);
					break;
			}
			return yCoord;
		}
		
		private double XRightEdgeSnapLeft(Rect bounds, double groupSize, double positionOffsetX,
			Point seriesStartPosition, Size tooltipSize)
		{
			// The right group edge lies half a category width right of the anchor. The tooltip
			// ends offsetX left of that edge. For example, anchor 200, group 60, width 100 and
			// offset 5 give 230 − 100 − 5 = 125.
			double xCoord = seriesStartPosition.X + (groupSize / 2) - tooltipSize.Width - positionOffsetX;

			return xCoord;
		}

		private double XRightEdgeSnapMiddle(Rect bounds, double groupSize, double positionOffsetX,
			Point seriesStartPosition, Size tooltipSize)
		{
			// Centres the tooltip on the right group edge, then shifts by offsetX.
			double xCoord = seriesStartPosition.X + (groupSize / 2) - (tooltipSize.Width / 2) + positionOffsetX;

			return xCoord;
		}

		private double XRightEdgeSnapRight(Rect bounds, double groupSize, double positionOffsetX,
			Point seriesStartPosition, Size tooltipSize)
		{
			// Starts the tooltip offsetX right of the right group edge.
			double xCoord = seriesStartPosition.X + (groupSize / 2) + positionOffsetX;

			return xCoord;
		}
		
		private double XLeftEdgeSnapLeft(Rect bounds, double groupSize, double positionOffsetX,
			Point seriesStartPosition, Size tooltipSize)
		{
			// The left group edge lies half a category width left of the anchor. The tooltip ends
			// offsetX before it. With groupSize 0 this equals XSnapLeft.
			double xCoord = seriesStartPosition.X - (groupSize / 2) - tooltipSize.Width - positionOffsetX;

			return xCoord;
		}

		private double XLeftEdgeSnapMiddle(Rect bounds, double groupSize, double positionOffsetX,
			Point seriesStartPosition, Size tooltipSize)
		{
			// Centres the tooltip on the left group edge, then shifts by offsetX.
			double xCoord = seriesStartPosition.X - (groupSize / 2) - (tooltipSize.Width / 2) + positionOffsetX;

			return xCoord;
		}

		private double XLeftEdgeSnapRight(Rect bounds, double groupSize, double positionOffsetX,
			Point seriesStartPosition, Size tooltipSize)
		{
			// Starts the tooltip at the left group edge plus offsetX.
			double xCoord = seriesStartPosition.X - (groupSize / 2) + positionOffsetX;

			return xCoord;
		}
		
		private double YBottomEdgeSnapTop(Rect bounds, double groupSize, double positionOffsetY,
			Point seriesStartPosition, Size tooltipSize)
		{
			// Puts the tooltip's bottom offsetY above the lower group edge, which lies at anchor Y
			// + groupSize/2.
			double yCoord = seriesStartPosition.Y + (groupSize / 2) - tooltipSize.Height - positionOffsetY;

			return yCoord;
		}

		private double YBottomEdgeSnapMiddle(Rect bounds, double groupSize, double positionOffsetY,
			Point seriesStartPosition, Size tooltipSize)
		{
			// Centres the tooltip on the lower group edge, then shifts by offsetY.
			double yCoord = seriesStartPosition.Y + (groupSize / 2) - (tooltipSize.Height / 2) + positionOffsetY;

			return yCoord;
		}

		private double YBottomEdgeSnapBottom(Rect bounds, double groupSize, double positionOffsetY,
			Point seriesStartPosition, Size tooltipSize)
		{
			// Starts the tooltip offsetY below the lower group edge.
			double yCoord = seriesStartPosition.Y + (groupSize / 2) + positionOffsetY;

			return yCoord;
		}

		private double YTopEdgeSnapTop(Rect bounds, double groupSize, double positionOffsetY,
			Point seriesStartPosition, Size tooltipSize)
		{
			// Puts the tooltip wholly above the upper group edge, at anchor Y − groupSize/2, with
			// an offsetY gap.
			double yCoord = seriesStartPosition.Y - (groupSize / 2) - tooltipSize.Height - positionOffsetY;

			return yCoord;
		}

		private double YTopEdgeSnapMiddle(Rect bounds, double groupSize, double positionOffsetY,
			Point seriesStartPosition, Size tooltipSize)
		{
			// Centres the tooltip on the upper group edge, then shifts by offsetY.
			double yCoord = seriesStartPosition.Y - (groupSize / 2) - (tooltipSize.Height / 2) + positionOffsetY;

			return yCoord;
		}

		private double YTopEdgeSnapBottom(Rect bounds, double groupSize, double positionOffsetY,
			Point seriesStartPosition, Size tooltipSize)
		{
			// The tooltip's top sits at the upper group edge plus offsetY.
			double yCoord = seriesStartPosition.Y - (groupSize / 2) + positionOffsetY;

			return yCoord;
		}
		private double ResolveTooltipCoordinateX(DataTooltipGroupedPositionX position, double offsetX, double groupSize,
			Rect plotArea, Rect bounds, Size tooltipSize, Point cursorPosition, Point seriesStartPosition)
		{
			double xCoord = 0;
			// PinLeft measures from plotArea, while PinRight and PinMiddle measure from bounds.
			// Any value not listed, including SnapRight, uses the default branch.
			switch (position)
			{
				case DataTooltipGroupedPositionX.TrackLeft:
					xCoord = this.XTrackLeft(bounds, offsetX, cursorPosition, tooltipSize, true);
					break;

				case DataTooltipGroupedPositionX.TrackRight:
					xCoord = this.XTrackRight(bounds, offsetX, cursorPosition, tooltipSize, true);
					break;

				case DataTooltipGroupedPositionX.TrackMiddle:
					xCoord = this.XTrackMiddle(bounds, offsetX, cursorPosition, tooltipSize, true);
					break;
                case DataTooltipGroupedPositionX.PinLeft:
					xCoord = this.XPinLeft(plotArea, offsetX);
					break;

				case DataTooltipGroupedPositionX.PinRight:
					xCoord = this.XPinRight(bounds, offsetX, tooltipSize);
					break;

				case DataTooltipGroupedPositionX.PinMiddle:
					xCoord = this.XPinMiddle(bounds, offsetX, tooltipSize);
					break;

				case DataTooltipGroupedPositionX.LeftEdgeSnapRight:
					xCoord = this.XLeftEdgeSnapRight(bounds, groupSize, offsetX, seriesStartPosition, tooltipSize);
					break;

				case DataTooltipGroupedPositionX.LeftEdgeSnapMiddle:
					xCoord = this.XLeftEdgeSnapMiddle(bounds, groupSize, offsetX, seriesStartPosition, tooltipSize);
					break;

				case DataTooltipGroupedPositionX.LeftEdgeSnapLeft:
					xCoord = this.XLeftEdgeSnapLeft(bounds, groupSize, offsetX, seriesStartPosition, tooltipSize);
					break;
				case DataTooltipGroupedPositionX.RightEdgeSnapRight:
					xCoord = this.XRightEdgeSnapRight(bounds, groupSize, offsetX, seriesStartPosition, tooltipSize);
					break;

				case DataTooltipGroupedPositionX.RightEdgeSnapMiddle:
					xCoord = this.XRightEdgeSnapMiddle(bounds, groupSize, offsetX, seriesStartPosition, tooltipSize);
					break;

				case DataTooltipGroupedPositionX.RightEdgeSnapLeft:
					xCoord = this.XRightEdgeSnapLeft(bounds, groupSize, offsetX, seriesStartPosition, tooltipSize);
					break;

				case DataTooltipGroupedPositionX.SnapLeft:
					xCoord = this.XSnapLeft(bounds, offsetX, seriesStartPosition, tooltipSize, true);
					break;

				case DataTooltipGroupedPositionX.SnapMiddle:
					xCoord = this.XSnapMiddle(bounds, offsetX, seriesStartPosition, tooltipSize, true);
					break;

				default: //DataTooltipGroupedPositionX.SnapRight:
					xCoord = this.XSnapRight(bounds, offsetX, seriesStartPosition, tooltipSize, true);
					break;
			}

			return xCoord;
		}

		/// <summary>
		/// Chooses the final top-left point of the tooltip. X and Y are resolved independently, so
		/// a fallback on one axis never changes the mode used on the other.
		/// </summary>
		private Point ResolveTooltipPosition(Rect bounds, Size tooltipSize, Point cursorPosition, Point seriesStartPosition)
		{
			DataTooltipGroupedPositionX positionModeX = this.ActualGroupedPositionModeX;
			DataTooltipGroupedPositionY positionModeY = this.ActualGroupedPositionModeY;

			Axis axis = this.GetAutoTargetAxis();
			double groupSize = 0;
			// The group size is a category width and is only measured for category axes. Otherwise
			// it stays 0, and each EdgeSnap mode gives the same result as its plain Snap mode.
			if (axis != null && axis.IsCategory)
			{
				if (this.SeriesViewer != null)
				{
					groupSize = ((ICategoryScaler)axis).GetCategorySize(this.SeriesViewer.ActualWindowRect, this.Viewport, this.GetEffectiveViewport());

					// In Mode0 the group width is forced to 0, so both group edges coincide with
					// the anchor point.
					if (((ICategoryScaler)axis).CategoryMode == CategoryMode.Mode0)
					{
						groupSize = 0d;
					}
				}
			}

			// Offsets depend on the mode, so they are resolved again whenever a fallback mode is
			// tried.
			double offsetX = this.ResolvePositionOffsetX(positionModeX);
			double offsetY = this.ResolvePositionOffsetY(positionModeY);

			Rect plotArea = this.PlotAreaRect;

			double xCoord = ResolveTooltipCoordinateX(positionModeX, offsetX, groupSize, plotArea, bounds, tooltipSize,
				cursorPosition, seriesStartPosition);

			double yCoord = ResolveTooltipCoordinateY(positionModeY, offsetY, groupSize, plotArea, bounds, tooltipSize,
				cursorPosition, seriesStartPosition);

			// The initial modes are validated against bounds. IsYPositionValid is expected to do
			// the vertical counterpart of IsXPositionValid.
			bool xValid = this.IsXPositionValid(bounds, offsetX, xCoord, tooltipSize);
			bool yValid = this.IsYPositionValid(bounds, offsetY, yCoord, tooltipSize);

			// preferred position/offset don't fit, fallback to default setting if available
			if (!xValid)
			{
				// Tries each fallback mode in order and stops at the first one that fits. If none
				// fits, the coordinate from the last mode tried is returned anyway.
				var fallbackXChain = this.GetFallbackChainX(positionModeX);

				for (int i = 0; !xValid && i < fallbackXChain.Length; i++)
				{
					positionModeX = fallbackXChain[i];
					offsetX = this.ResolvePositionOffsetX(positionModeX);

					xCoord = ResolveTooltipCoordinateX(positionModeX, offsetX, groupSize, plotArea, bounds, tooltipSize,
						cursorPosition, seriesStartPosition);

					xValid = this.IsXPositionValid(bounds, offsetX, xCoord, tooltipSize);
				}
			}

			if (!yValid)
			{
                // Same retry loop for Y, using its own chain.
                var fallbackYChain = this.GetFallbackChainY(positionModeY);

				for (int i = 0; !yValid && i < fallbackYChain.Length; i++)
				{
					positionModeY = fallbackYChain[i];
					offsetY = this.ResolvePositionOffsetY(positionModeY);

					yCoord = ResolveTooltipCoordinateY(positionModeY, offsetY, groupSize, plotArea, bounds, tooltipSize,
						cursorPosition, seriesStartPosition);

					yValid = this.IsYPositionValid(bounds, offsetY, yCoord, tooltipSize);
				}
			}

			return new Point(xCoord, yCoord);
		}

		/// <summary>
		/// A tooltip offset.
		/// </summary>
		/// <param name="position">A tooltip position.</param>
		/// <returns>Offset value.</returns>
		private double ResolvePositionOffsetY(DataTooltipGroupedPositionY position)
		{
			// An explicit non-NaN PositionOffsetY overrides every mode, including the middle modes
			// that would otherwise get 0.
			if (!double.IsNaN(this.PositionOffsetY))
			{
				return this.PositionOffsetY;
			}

			// Middle-aligned modes get 0, so centring stays exact. The exception is
			// TopEdgeSnapMiddle, which receives the default offset. YPinMiddle ignores any offset
			// it would be given.
			switch (position)
			{
				case DataTooltipGroupedPositionY.SnapTop:
					return this.DefaultPositionOffsetY;
				case DataTooltipGroupedPositionY.SnapBottom:
					return this.DefaultPositionOffsetY;
				case DataTooltipGroupedPositionY.SnapMiddle:
					return 0d;

				case DataTooltipGroupedPositionY.TopEdgeSnapBottom:
					return this.DefaultPositionOffsetY;
				case DataTooltipGroupedPositionY.TopEdgeSnapMiddle:
					return this.DefaultPositionOffsetY;
				case DataTooltipGroupedPositionY.TopEdgeSnapTop:
					return this.DefaultPositionOffsetY;

				case DataTooltipGroupedPositionY.BottomEdgeSnapBottom:
					return this.DefaultPositionOffsetY;
				case DataTooltipGroupedPositionY.BottomEdgeSnapMiddle:
					return 0d;
				case DataTooltipGroupedPositionY.BottomEdgeSnapTop:
					return this.DefaultPositionOffsetY;

				case DataTooltipGroupedPositionY.TrackTop:
					return this.DefaultPositionOffsetY;
				case DataTooltipGroupedPositionY.TrackBottom:
					return this.DefaultPositionOffsetY;
				case DataTooltipGroupedPositionY.TrackMiddle:
					return 0d;

				case DataTooltipGroupedPositionY.PinTop:
					return this.DefaultPositionOffsetY;
				case DataTooltipGroupedPositionY.PinBottom:
					return this.DefaultPositionOffsetY;
				case DataTooltipGroupedPositionY.PinMiddle:
					return 0d;

				default:
					return this.DefaultPositionOffsetY;
			}
		}
		
		/// <summary>
		/// A tooltip offset OnX.
		/// </summary>
		/// <param name="position">A tooltip position.</param>
		/// <returns>Offset value.</returns>
		private double ResolvePositionOffsetX(DataTooltipGroupedPositionX position)
		{
			// A non-NaN PositionOffsetX wins for every mode.
			if (!double.IsNaN(this.PositionOffsetX))
			{
				return this.PositionOffsetX;
			}

			// Each Middle mode gets 0 and every other mode gets DefaultPositionOffsetX.
			switch (position)
			{
				case DataTooltipGroupedPositionX.LeftEdgeSnapLeft:
					return this.DefaultPositionOffsetX;
				case DataTooltipGroupedPositionX.LeftEdgeSnapMiddle:
					return 0d;
				case DataTooltipGroupedPositionX.LeftEdgeSnapRight:
					return this.DefaultPositionOffsetX;

				case DataTooltipGroupedPositionX.PinLeft:
					return this.DefaultPositionOffsetX;
				case DataTooltipGroupedPositionX.PinMiddle:
					return 0d;
				case DataTooltipGroupedPositionX.PinRight:
					return this.DefaultPositionOffsetX;

				case DataTooltipGroupedPositionX.RightEdgeSnapLeft:
					return this.DefaultPositionOffsetX;
				case DataTooltipGroupedPositionX.RightEdgeSnapMiddle:
					return 0d;
				case DataTooltipGroupedPositionX.RightEdgeSnapRight:
					return this.DefaultPositionOffsetX;
				
				case DataTooltipGroupedPositionX.SnapLeft:
					return this.DefaultPositionOffsetX;
				case DataTooltipGroupedPositionX.SnapMiddle:
					return 0d;
				case DataTooltipGroupedPositionX.SnapRight:
					return this.DefaultPositionOffsetX;

				case DataTooltipGroupedPositionX.TrackLeft:
					return this.DefaultPositionOffsetX;
				case DataTooltipGroupedPositionX.TrackMiddle:
					return 0d;
				case DataTooltipGroupedPositionX.TrackRight:
					return this.DefaultPositionOffsetX;

				default:
					return this.DefaultPositionOffsetX;
			}
		}		

		private DataTooltipGroupedPositionY[] GetFallbackChainY(DataTooltipGroupedPositionY positionModeY)
		{
			// Starts as a one-element chain holding the mode itself. Pin modes and any unlisted
			// value keep it, so their fallback just recomputes the same coordinate.
			DataTooltipGroupedPositionY[] fallbackChainY = new DataTooltipGroupedPositionY[]
			{
				positionModeY
			};

			switch (positionModeY)
			{
				// snap
				case DataTooltipGroupedPositionY.SnapTop:
					// Snap and Track chains try the opposite side first, then the remaining
					// alignment.
					fallbackChainY = new DataTooltipGroupedPositionY[] 
					{
						DataTooltipGroupedPositionY.SnapBottom,
						DataTooltipGroupedPositionY.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionY.SnapBottom:
					fallbackChainY = new DataTooltipGroupedPositionY[]  
					{
						DataTooltipGroupedPositionY.SnapTop,
						DataTooltipGroupedPositionY.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionY.SnapMiddle:
					fallbackChainY = new DataTooltipGroupedPositionY[] 
					{
						DataTooltipGroupedPositionY.SnapTop,
						DataTooltipGroupedPositionY.SnapBottom
					};
					break;

				// group edge (top)
				case DataTooltipGroupedPositionY.TopEdgeSnapBottom:
					// Edge chains jump to the opposite group edge and finish on a plain Snap mode.
					// That last mode is SnapMiddle, except BottomEdgeSnapTop, which ends on
					// SnapBottom.
					fallbackChainY = new DataTooltipGroupedPositionY[] {
						DataTooltipGroupedPositionY.BottomEdgeSnapTop,
						DataTooltipGroupedPositionY.BottomEdgeSnapBottom,
						DataTooltipGroupedPositionY.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionY.TopEdgeSnapMiddle:
					fallbackChainY = new DataTooltipGroupedPositionY[] {
						DataTooltipGroupedPositionY.BottomEdgeSnapMiddle,
						DataTooltipGroupedPositionY.BottomEdgeSnapBottom,
						DataTooltipGroupedPositionY.TopEdgeSnapTop,
						DataTooltipGroupedPositionY.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionY.TopEdgeSnapTop:
					fallbackChainY = new DataTooltipGroupedPositionY[] {
						DataTooltipGroupedPositionY.BottomEdgeSnapBottom,
						DataTooltipGroupedPositionY.BottomEdgeSnapTop,
						DataTooltipGroupedPositionY.SnapMiddle
					};
					break;

				// group edge (bottom)
				case DataTooltipGroupedPositionY.BottomEdgeSnapBottom:
					fallbackChainY = new DataTooltipGroupedPositionY[] {
						DataTooltipGroupedPositionY.TopEdgeSnapTop,
						DataTooltipGroupedPositionY.TopEdgeSnapBottom,
						DataTooltipGroupedPositionY.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionY.BottomEdgeSnapMiddle:
					fallbackChainY = new DataTooltipGroupedPositionY[] {
						DataTooltipGroupedPositionY.TopEdgeSnapMiddle,
						DataTooltipGroupedPositionY.TopEdgeSnapTop,
						DataTooltipGroupedPositionY.BottomEdgeSnapBottom,
						DataTooltipGroupedPositionY.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionY.BottomEdgeSnapTop:
					fallbackChainY = new DataTooltipGroupedPositionY[] {
						DataTooltipGroupedPositionY.TopEdgeSnapBottom,
						DataTooltipGroupedPositionY.TopEdgeSnapTop,
						DataTooltipGroupedPositionY.SnapBottom
					};
					break;

				// track
				case DataTooltipGroupedPositionY.TrackTop:
					fallbackChainY = new DataTooltipGroupedPositionY[] { 
						DataTooltipGroupedPositionY.TrackBottom, 
						DataTooltipGroupedPositionY.TrackMiddle,
					};
					break;
				case DataTooltipGroupedPositionY.TrackBottom:
					fallbackChainY = new DataTooltipGroupedPositionY[] {
						DataTooltipGroupedPositionY.TrackTop,
						DataTooltipGroupedPositionY.TrackMiddle
					};
					break;
				case DataTooltipGroupedPositionY.TrackMiddle:
					fallbackChainY = new DataTooltipGroupedPositionY[] {
						DataTooltipGroupedPositionY.TrackTop,
						DataTooltipGroupedPositionY.TrackBottom
					};
					break;

				// pin
				case DataTooltipGroupedPositionY.PinTop:
					break;
				case DataTooltipGroupedPositionY.PinBottom:
					break;
				case DataTooltipGroupedPositionY.PinMiddle:
					break;

            }

			return fallbackChainY;
		}
		
		private DataTooltipGroupedPositionX[] GetFallbackChainX(DataTooltipGroupedPositionX positionModeX)
		{
			// Same structure as GetFallbackChainY. Pin modes and unlisted values fall back only to
			// themselves.
			DataTooltipGroupedPositionX[] fallbackChainX = new DataTooltipGroupedPositionX[]
			{
				positionModeX
			};

			switch (positionModeX)
			{
				// snap
				case DataTooltipGroupedPositionX.SnapLeft:
					fallbackChainX = new DataTooltipGroupedPositionX[] 
					{
						DataTooltipGroupedPositionX.SnapRight,
						DataTooltipGroupedPositionX.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionX.SnapRight:
					fallbackChainX = new DataTooltipGroupedPositionX[]  
					{
						DataTooltipGroupedPositionX.SnapLeft,
						DataTooltipGroupedPositionX.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionX.SnapMiddle:
					fallbackChainX = new DataTooltipGroupedPositionX[] 
					{
						DataTooltipGroupedPositionX.SnapLeft,
						DataTooltipGroupedPositionX.SnapRight
					};
					break;

				// group edge (left)
				case DataTooltipGroupedPositionX.LeftEdgeSnapRight:
					// Edge chains switch to the opposite group edge. LeftEdgeSnapRight ends on
					// SnapLeft, RightEdgeSnapLeft ends on SnapRight, and the others end on
					// SnapMiddle.
					fallbackChainX = new DataTooltipGroupedPositionX[] {
						DataTooltipGroupedPositionX.RightEdgeSnapLeft,
						DataTooltipGroupedPositionX.RightEdgeSnapRight,
						DataTooltipGroupedPositionX.SnapLeft
					};
					break;
				case DataTooltipGroupedPositionX.LeftEdgeSnapMiddle:
					fallbackChainX = new DataTooltipGroupedPositionX[] {
						DataTooltipGroupedPositionX.RightEdgeSnapMiddle,
						DataTooltipGroupedPositionX.RightEdgeSnapRight,
						DataTooltipGroupedPositionX.LeftEdgeSnapLeft,
						DataTooltipGroupedPositionX.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionX.LeftEdgeSnapLeft:
					fallbackChainX = new DataTooltipGroupedPositionX[] {
						DataTooltipGroupedPositionX.RightEdgeSnapRight,
						DataTooltipGroupedPositionX.RightEdgeSnapLeft,
						DataTooltipGroupedPositionX.SnapMiddle
					};
					break;

				// group edge (right)
				case DataTooltipGroupedPositionX.RightEdgeSnapRight:
					fallbackChainX = new DataTooltipGroupedPositionX[] {
						DataTooltipGroupedPositionX.LeftEdgeSnapLeft,
						DataTooltipGroupedPositionX.LeftEdgeSnapRight,
						DataTooltipGroupedPositionX.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionX.RightEdgeSnapMiddle:
					fallbackChainX = new DataTooltipGroupedPositionX[] {
						DataTooltipGroupedPositionX.LeftEdgeSnapMiddle,
						DataTooltipGroupedPositionX.LeftEdgeSnapLeft,
						DataTooltipGroupedPositionX.RightEdgeSnapRight,
						DataTooltipGroupedPositionX.SnapMiddle
					};
					break;
				case DataTooltipGroupedPositionX.RightEdgeSnapLeft:
					fallbackChainX = new DataTooltipGroupedPositionX[] {
						DataTooltipGroupedPositionX.LeftEdgeSnapRight,
						DataTooltipGroupedPositionX.LeftEdgeSnapLeft,
						DataTooltipGroupedPositionX.SnapRight
					};
					break;

				// track
				case DataTooltipGroupedPositionX.TrackLeft:
					fallbackChainX = new DataTooltipGroupedPositionX[] { 
						DataTooltipGroupedPositionX.TrackRight, 
						DataTooltipGroupedPositionX.TrackMiddle 
					};
					break;
				case DataTooltipGroupedPositionX.TrackRight:
					fallbackChainX = new DataTooltipGroupedPositionX[] { 
						DataTooltipGroupedPositionX.TrackLeft, 
						DataTooltipGroupedPositionX.TrackMiddle 
					};
					break;
				case DataTooltipGroupedPositionX.TrackMiddle:
					fallbackChainX = new DataTooltipGroupedPositionX[] { 
						DataTooltipGroupedPositionX.TrackLeft,
						DataTooltipGroupedPositionX.TrackRight 
					};
					break;

				// pin
				case DataTooltipGroupedPositionX.PinLeft:
					break;
				case DataTooltipGroupedPositionX.PinRight:
					break;
				case DataTooltipGroupedPositionX.PinMiddle:
					break;

            }

			return fallbackChainX;
		}

		private bool IsXPositionValid(Rect bounds, double offsetX, double posX, Size tooltipSize)
		{
			// Valid only when the tooltip clears the left bound and stays within the right bound.
			// For example, bounds 0 to 500 with x 390 and width 120 fail on the right, since 510 >
			// 500. Empty bounds always pass.
			bool xValid = !this.IsOutOfLeftBound(bounds, offsetX, posX)
							&& !this.IsOutOfRightBound(bounds, offsetX, posX, tooltipSize);
			return xValid;
		}
		#endregion
	}
}
