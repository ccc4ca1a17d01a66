/*
 * Configures a pie chart with labels at the inside end and no slice explosion, and routes its
 * hover and touch-up callbacks into the slice base visualization's adorner logic. Settings supply
 * the start angle. Each tooltip goes on the side opposite its slice: a slice whose center is at or
 * right of the pie center gets a Left popup, any other gets Right. The origin is the chart's point
 * for that side, with X rounded and then nudged by a small amount that depends on the slice index.
 */
using Infragistics.ReportPlus.DataLayer;
using System;

namespace Infragistics
{
	public class PieChartVisualization : SliceBaseVisualization
	{
		/// <summary>
		/// Assigned in CreateChart; ApplySettings and the tooltip methods dereference it, so they
		/// need the chart to be created first.
		/// </summary>
		private PieChart _pieChart;

		public PieChartVisualization(string contextId)
			: base(contextId)
		{
		}

		protected override SliceChartBase CreateChart()
		{
			_pieChart = new PieChart(ContextId);
			_pieChart.LabelLocation = PieChartLabelLocation.InsideEnd;
			_pieChart.ExplosionExtent = 0.0f;
			_pieChart.ExplodedSliceDisplayStyle = ExplodedDisplayStyle.Collapsed;

			// add the handler for adorners creation and update
			_pieChart.AddUpdateAdornmentsHandler(delegate(double x, double y, bool isTouch)
			{
				ShowHoverAdorners(x, y, isTouch);
			});

			// Touch-up displays adorners only in instant hover mode, after hit-testing the point
			// and removing null tooltip entries.
			_pieChart.AddUpdateAdornmentsOnTouchUpHandler(delegate(double x, double y)
			{
				if (_useInstantHoverInteractions)
				{
					CPList tooltipsObject = GetTooltipItemsAtPoint(x, y);
					RemoveNullTooltipObjects(tooltipsObject);
					CreateAndDisplayAdorners(tooltipsObject, x, y, true, true);
				}
			});
			UIUtility.SetAccessibilityName (_pieChart, "pie");
			return _pieChart;
		}

		public override void ApplySettings()
		{
			base.ApplySettings();
			
			// An unset start position falls back to 270 degrees; any other value is cast directly
			// to the angle offset.
			if (!NativeDataLayerUtility.IsNullInt(Settings.PieStartPosition))
			{
				_pieChart.AngleOffset = (float)NativeDataLayerUtility.UnwrapInt(Settings.PieStartPosition);
			}
			else
			{
				_pieChart.AngleOffset = 270.0f;//default
			}
		}

		protected override CPPopupPosition ToolTipPreferredPopupLocation()
		{
			return CPPopupPosition.Right;
		}

		/// <summary>
		/// Returns (0,0) when the tooltip object is not a list or is empty.
		/// </summary>
		protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
		{
			if (tooltipsObject is CPList)
			{
				var pieTooltipInfo = (CPList)tooltipsObject;
				if (pieTooltipInfo.Count > 0)
				{
					CPPopupPosition tooltipLocation = GetTooltipPreferredPopupLocation(tooltipsObject, x, y);
					NativePoint pt = _pieChart.GetTooltipPointForLocation(tooltipLocation);
					// The index becomes a small X offset: index 3 adds 0.0003 to the rounded X,
					// and a negative index such as -2 is changed to 200, which adds 0.02.
					int sliceIndex = ((TooltipItem)pieTooltipInfo[0]).index;
					if (sliceIndex < 0) // this should be avoided
					{
						// The value of the fractional part is between 0 and 0.0001 so for
						// the right tooltips, the closest to the center of the pie will be in front
						sliceIndex = (Math.Abs(sliceIndex)) * 100;
					}
					// we have to round in order to float operations to work
					return new NativePoint((float)(System.Math.Round(pt.X) + 0.0001f * sliceIndex), pt.Y);
				}
			}
			return new NativePoint(0.0f, 0.0f);
		}

		protected override CPPopupPosition GetTooltipPreferredPopupLocation(object tooltipsObject, double x, double y)
		{
			if (tooltipsObject is CPList)
			{
				var pieTooltipInfo = (CPList)tooltipsObject;
				new CPList();

				if (pieTooltipInfo.Count > 0)
				{
					TooltipItem tooltipInfo = (TooltipItem)pieTooltipInfo[0];
					NativePoint pt = SliceChart.GetCenterOfSliceAtIndex(tooltipInfo.index);
					// Equal X values count as the right half, so a slice centered exactly on the
					// pie's vertical axis gets a Left popup.
					if (_pieChart.GetCenterPoint().X <= pt.X)
					{
						return CPPopupPosition.Left;
					}
					return CPPopupPosition.Right;
				}
			}
			// Non-list or empty tooltip objects fall back to the base's choice.
			return base.GetTooltipPreferredPopupLocation(tooltipsObject, x, y);
		}
	}
}
