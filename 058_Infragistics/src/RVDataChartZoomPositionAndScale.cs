/*
 * Holds a chart's zoom state as horizontal and vertical position and scale. The four-argument
 * constructor sets all four doubles together; the parameterless one leaves each at zero.
 */
namespace Infragistics
{
    public class RVDataChartZoomPositionAndScale
    {
        public double ZoomPositionHorizontal { get; set; }
        public double ZoomPositionVertical { get; set; }
        public double ZoomScaleHorizontal { get; set; }
        public double ZoomScaleVertical { get; set; }

        public RVDataChartZoomPositionAndScale()
        {
        }

        public RVDataChartZoomPositionAndScale(double positionHorizontal, double positionVertical, double scaleHorizontal, double scaleVertical)
        {
            ZoomPositionHorizontal = positionHorizontal;
            ZoomPositionVertical = positionVertical;
            ZoomScaleHorizontal = scaleHorizontal;
            ZoomScaleVertical = scaleVertical;
        }
    }
}
