/*
 * Base for stacked fragment wrappers. It sets marker properties on whatever GetSeriesElement
 * returns, cast to the native stacked fragment type. A subclass must return a
 * StackedFragmentSeries there, and have it assigned before any of these setters run. Integer
 * colors are turned into solid brushes through NativeColorUtility.
 */
namespace Infragistics
{
	public class RVDataChartStackedSeries : RVDataChartSeries
	{
		public RVDataChartStackedSeries(string contextId) : base(contextId)
		{
		}

		/// <summary>
		/// Builds a new solid brush from the converted integer color on each call and assigns it as
		/// the marker fill.
		/// </summary>
		public void SetMarkerBrush(int color)
		{
			((Infragistics.Reveal.Controls.Charts.StackedFragmentSeries)this.GetSeriesElement()).MarkerBrush = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
		}

		/// <summary>
		/// Same conversion as the marker brush, applied to the marker outline.
		/// </summary>
		public void SetMarkerOutline(int color)
		{
			((Infragistics.Reveal.Controls.Charts.StackedFragmentSeries)this.GetSeriesElement()).MarkerOutline = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
		}

		public void SetMarkerThickness(double thickness)
		{
			((Infragistics.Reveal.Controls.Charts.StackedFragmentSeries)this.GetSeriesElement()).MarkerThickness = thickness;
		}

		/// <summary>
		/// Maps the shared shape enum onto the native marker enum. Circle and Line both produce a
		/// circle marker. Hidden and any value without a case leave the current marker type
		/// untouched. Break and return end the method the same way here.
		/// </summary>
		public void SetMarkerType(Infragistics.RVDataChartMarkerShape shape)
		{
			Infragistics.Reveal.Controls.Charts.StackedFragmentSeries stackedFragmentSeries = (Infragistics.Reveal.Controls.Charts.StackedFragmentSeries)this.GetSeriesElement();
			switch (shape)
			{
				case RVDataChartMarkerShape.None:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.None;
					break;
				}
				case RVDataChartMarkerShape.Circle:
				case RVDataChartMarkerShape.Line:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.Circle;
					break;
				}
				case RVDataChartMarkerShape.Square:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.Square;
					return;
				}
				case RVDataChartMarkerShape.Triangle:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.Triangle;
					return;
				}
				case RVDataChartMarkerShape.Diamond:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.Diamond;
					return;
				}
				case RVDataChartMarkerShape.Pyramid:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.Pyramid;
					return;
				}
				case RVDataChartMarkerShape.Pentagon:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.Pentagon;
					return;
				}
				case RVDataChartMarkerShape.Hexagon:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.Hexagon;
					return;
				}
				case RVDataChartMarkerShape.Tetragram:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.Tetragram;
					return;
				}
				case RVDataChartMarkerShape.Pentagram:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.Pentagram;
					return;
				}
				case RVDataChartMarkerShape.Hexagram:
				{
					stackedFragmentSeries.MarkerType = Infragistics.Reveal.Controls.Charts.MarkerType.Hexagram;
					return;
				}
				// Hidden keeps whatever marker type is already set on the fragment.
				case RVDataChartMarkerShape.Hidden:
				{
					return;
				}
				default:
				{
					return;
				}
			}
		}
	}
}
