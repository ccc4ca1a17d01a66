/*
 * Wraps a category item highlight layer whose highlight is a circular marker, red until SetBrush
 * supplies a color. The layer is tied to one series, either by direct reference or by that series'
 * title.
 */
namespace Infragistics
{
	/// <summary>
	/// A highlight layer which renders each item as it's corresponding data marker
	/// </summary>
	public class RVDataChartCategoryItemHighlightLayer : IRVDataVisualizationNativeElement
	{
		private Reveal.Controls.Charts.CategoryItemHighlightLayer _highlightLayer;

		public RVDataChartCategoryItemHighlightLayer()
		{
			_highlightLayer = new Reveal.Controls.Charts.CategoryItemHighlightLayer();
			SetupNativeElement(_highlightLayer);
		}

		public object GetNativeElement()
		{
			return _highlightLayer;
		}

		public void SetupNativeElement(object nativeElement)
		{
			// Highlights use the marker style with circle markers.
			_highlightLayer.HighlightType = Reveal.Controls.Charts.CategoryItemHighlightType.Marker;
			_highlightLayer.MarkerType = Reveal.Controls.Charts.MarkerType.Circle;
			_highlightLayer.Brush =
				new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red); // default color
		}

		public void SetBrush(int color)
		{
			_highlightLayer.Brush =
				new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
		}
		
		public void SetTargetSeries(IRVDataVisualizationNativeElement series)
		{
			object seriesNative = series.GetNativeElement();
			// Ordinary series are targeted by reference. Stacked fragments are targeted by the
			// wrapper's title, and that branch needs the wrapper to be an RVDataChartSeries for
			// the cast to work. Any other native type leaves the target unchanged.
			if (seriesNative is Reveal.Controls.Charts.Series)
			{
				_highlightLayer.TargetSeries = (Reveal.Controls.Charts.Series) seriesNative;
			}
			else if (seriesNative is Reveal.Controls.Charts.StackedFragmentSeries)
			{
				_highlightLayer.TargetSeriesName = ((RVDataChartSeries)series).GetTitle();
			}
		}
	}
}
