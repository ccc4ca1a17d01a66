/*
 * Creates a funnel chart whose slice sizes follow the values and whose labels sit at the center.
 * Its hover and touch-up callbacks feed the slice base visualization's shared adorner logic. Each
 * tooltip is anchored to the hovered slice and centered across it. The primary tooltip sits below
 * the slice's bottom edge and the secondary one at its top edge, both pushed down by half the
 * densified tooltip offset. Bottom is the preferred popup side.
 */
namespace Infragistics
{
	public class FunnelChartVisualization : SliceBaseVisualization
	{
		/// <summary>
		/// Set by CreateChart; the origin calculation reads slice bounds from it, so it must not be
		/// used before the chart exists.
		/// </summary>
		private FunnelChart _funnelChart;

		public FunnelChartVisualization(string contextId)
			: base(contextId)
		{
		}

		protected override SliceChartBase CreateChart()
		{
			_funnelChart = new FunnelChart(ContextId);
			_funnelChart.DisplayMode = FunnelChartDisplayMode.ProportionalByValue;
			_funnelChart.LabelLocation = FunnelChartLabelLocation.Center;
			_funnelChart.AddUpdateAdornmentsHandler(delegate(double x, double y, bool isTouch)
			{
				ShowHoverAdorners(x, y, isTouch);
			});
			// Touch-up shows adorners only when instant hover interactions are on: it hit-tests
			// the touch point, drops null entries, then displays.
			_funnelChart.AddUpdateAdornmentsOnTouchUpHandler(delegate(double x, double y)
			{
				if (_useInstantHoverInteractions)
				{
					CPList tooltipsObject = GetTooltipItemsAtPoint(x, y);
					RemoveNullTooltipObjects(tooltipsObject);
					CreateAndDisplayAdorners(tooltipsObject, x, y, true, true);
				}
			});
			return _funnelChart;
		}

		protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
		{
			return GetOriginPoint(tooltipsObject, x, y, false);
		}

		protected override NativePoint GetSecondaryTooltipOriginPoint(object tooltipsObject, double x, double y)
		{
			return GetOriginPoint(tooltipsObject, x, y, true);
		}

		/// <summary>
		/// Keeps the raw touch point when the tooltip object is not a CPList or is empty; otherwise
		/// only the first item's slice index is used.
		/// </summary>
		private NativePoint GetOriginPoint(object tooltipsObject, double x, double y, bool isSecondary)
		{
			if (tooltipsObject is CPList)
			{
				var pieTooltipInfo = (CPList)tooltipsObject;
				new CPList();

				if (pieTooltipInfo.Count > 0)
				{

					TooltipItem tooltipInfo = (TooltipItem)pieTooltipInfo[0];
					NativeRect bounds = _funnelChart.GetSliceBounds(tooltipInfo.index);
					float originX = bounds.X + bounds.Width / 2f;
					// With bounds Y=10 and Height=40, the primary origin's Y is 50 plus the offset
					// and the secondary's is 10 plus the offset.
					double originY = (isSecondary ? bounds.Y : bounds.Y + bounds.Height) + NativeUIUtility.Utility().Densify(TOOLTIP_OFFSET / 2.0);
					return new NativePoint(originX, (float)originY);
				}
			}
			return new NativePoint((float)x, (float)y);
		}

		protected override CPPopupPosition ToolTipPreferredPopupLocation()
		{
			return CPPopupPosition.Bottom;
		}
	}
}
