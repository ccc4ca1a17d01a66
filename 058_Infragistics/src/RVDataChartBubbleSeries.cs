/*
 * Wraps a charting-library bubble series so the rest of the program can drive it through plain
 * setters. The constructors create or adopt the native series, and SetupNativeElement gives it
 * circle markers, a theme-timed entrance animation and a radius scale. The Set... methods then
 * bind the X, Y, radius and label member paths and attach numeric axes, taking each axis wrapper's
 * native object from GetNativeElement.
 */
using System.Windows;

namespace Infragistics
{
	public class RVDataChartBubbleSeries : RVDataChartMarkerSeries,
											IRVDataVisualizationNativeElement
	{
		
		private Reveal.Controls.Charts.BubbleSeries _bubbleSeries;

		public RVDataChartBubbleSeries(string contextId) 
						: base(contextId)
		{
			_bubbleSeries = new Reveal.Controls.Charts.BubbleSeries();
			SetupNativeElement(_bubbleSeries);
		}

		/// <summary>
		/// Adopts the passed native object only when it is a BubbleSeries, and then uses it as is
		/// without running SetupNativeElement. Any other value, null included, gets a fresh series
		/// that is fully set up.
		/// </summary>
		public RVDataChartBubbleSeries(string contextId, object bubbleSeries) : base(contextId)
		{
			if (bubbleSeries != null && bubbleSeries is Reveal.Controls.Charts.BubbleSeries)
			{
				_bubbleSeries = (Reveal.Controls.Charts.BubbleSeries)bubbleSeries;
			}
			else
			{
				_bubbleSeries = new Reveal.Controls.Charts.BubbleSeries();
				SetupNativeElement(null);
			}
		}

		public object GetNativeElement()
		{
			return _bubbleSeries;
		}

		/// <summary>
		/// The argument is ignored; the method always configures the _bubbleSeries field, so that
		/// field must be assigned before this is called.
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			// marker types
			SetMarkerType(RVDataChartMarkerShape.Circle);

			// animation
			_bubbleSeries.TransitionInDuration =
				System.TimeSpan.FromSeconds(ThemeManager.Theme(ContextId).VisualizeAnimationDuration);

			// sizing
			var sizeScale = new Reveal.Controls.Charts.SizeScale();
			// The radius scale maps the values found at the radius member path onto the bubble
			// radius range bounded by the scatter visualization's minimum and maximum constants.
			sizeScale.MinimumValue = ScatterDataChartVisualization.BUBBLE_RADIUS_MINIMUM;
			sizeScale.MaximumValue = ScatterDataChartVisualization.BUBBLE_RADIUS_MAXIMUM;
			_bubbleSeries.RadiusScale = sizeScale;
		}
		
		public override object GetSeriesElement()
		{
			return _bubbleSeries;
		}

		protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
		{
			// Converts the platform-neutral point into a WPF Point for the library's hit test,
			// then casts the item under that pixel to DataVisualizationItemData.
			return (DataVisualizationItemData)_bubbleSeries.GetItemFromSeriesPixel(new System.Windows.Point(point.X, point.Y));
		}
		
		public object GetXAxis()
		{
			return _bubbleSeries.XAxis;
		}

		public object GetYAxis()
		{
			return _bubbleSeries.YAxis;
		}

		public void SetLabelMemberPath(string memberPath)
		{
			_bubbleSeries.LabelMemberPath = memberPath;
		}
		
		public void SetRadiusMemberPath(string memberPath)
		{
			_bubbleSeries.RadiusMemberPath = memberPath;
		}
		
		public void SetXMemberPath(string memberPath)
		{
			_bubbleSeries.XMemberPath = memberPath;
		}
		
		public void SetYMemberPath(string memberPath)
		{
			_bubbleSeries.YMemberPath = memberPath;
		}

		public void SetXAxis(RVDataChartNumericXAxis xaxis)
		{
			// The cast throws InvalidCastException if the wrapper's native element is not a
			// NumericXAxis.
			_bubbleSeries.XAxis = (Reveal.Controls.Charts.NumericXAxis)xaxis.GetNativeElement();
		}

		public void SetYAxis(RVDataChartNumericYAxis yaxis)
		{
			_bubbleSeries.YAxis = (Reveal.Controls.Charts.NumericYAxis)yaxis.GetNativeElement();
		}
	}
}
