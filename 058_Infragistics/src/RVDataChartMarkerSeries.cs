/*
 * Adds marker styling to a data chart series. Each setter fetches the series element from the base
 * class, casts it to MarkerSeries and writes one marker property. Integer colors are converted to
 * native colors and wrapped in solid brushes. SetMarkerType maps the wrapper's shape enum onto the
 * chart's MarkerType values.
 */
using Infragistics.Reveal.Controls.Charts;
using System.Windows.Media;

namespace Infragistics
{
    public class RVDataChartMarkerSeries : RVDataChartSeries
    {
        public RVDataChartMarkerSeries(string contextId) : base(contextId)
        {
        }


        /// <summary>
        /// The integer color goes through NativeColorUtility and is wrapped in a new
        /// SolidColorBrush on each call. The series element must be a MarkerSeries: the as-cast
        /// otherwise yields null, and the assignment then throws.
        /// </summary>
        public void SetMarkerBrush(int color)
        {
            (GetSeriesElement() as MarkerSeries).MarkerBrush = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        /// <summary>
        /// Uses the same color conversion as the fill, applied to the marker outline brush.
        /// </summary>
        public void SetMarkerOutline(int color)
        {
            (GetSeriesElement() as MarkerSeries).MarkerOutline = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }


        /// <summary>
        /// The thickness is passed through without any range check.
        /// </summary>
        public void SetMarkerThickness(double thickness)
        {
            (GetSeriesElement() as MarkerSeries).MarkerThickness = thickness;
        }


        public void SetMarkerType(RVDataChartMarkerShape shape)
        {
            var markerType = GetSeriesElement() as MarkerSeries;
            // A shape value with no case below leaves the current marker type unchanged.
            switch (shape)
            {
                case RVDataChartMarkerShape.None:
                    markerType.MarkerType = MarkerType.None;
                    break;
                case RVDataChartMarkerShape.Hidden:
                    markerType.MarkerType = MarkerType.HiddenMarker;
                    break;
                case RVDataChartMarkerShape.Circle:
                // Line shares the Circle branch, so a Line shape is drawn as a circle marker.
                case RVDataChartMarkerShape.Line:
                    markerType.MarkerType = MarkerType.Circle;
                    break;
                case RVDataChartMarkerShape.Square:
                    markerType.MarkerType = MarkerType.Square;
                    break;
                case RVDataChartMarkerShape.Triangle:
                    markerType.MarkerType = MarkerType.Triangle;
                    break;
                case RVDataChartMarkerShape.Diamond:
                    markerType.MarkerType = MarkerType.Diamond;
                    break;
                case RVDataChartMarkerShape.Pyramid:
                    markerType.MarkerType = MarkerType.Pyramid;
                    break;
                case RVDataChartMarkerShape.Pentagon:
                    markerType.MarkerType = MarkerType.Pentagon;
                    break;
                case RVDataChartMarkerShape.Hexagon:
                    markerType.MarkerType = MarkerType.Hexagon;
                    break;
                case RVDataChartMarkerShape.Tetragram:
                    markerType.MarkerType = MarkerType.Tetragram;
                    break;
                case RVDataChartMarkerShape.Pentagram:
                    markerType.MarkerType = MarkerType.Pentagram;
                    break;
                case RVDataChartMarkerShape.Hexagram:
                    markerType.MarkerType = MarkerType.Hexagram;
                    break;
            }

        }
    }
}
