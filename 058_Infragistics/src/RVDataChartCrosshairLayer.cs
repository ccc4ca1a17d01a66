/*
 * Wraps a crosshair layer, with setters for line visibility, line and annotation colors,
 * annotation padding and the series to follow. SetupNativeElement draws one-unit lines and does
 * not skip unknown values. The X and Y axis annotations share the same padding and text color, but
 * each has its own background setter. SetTargetSeries chooses between targeting by reference and
 * by title, depending on whether the series is stacked.
 */
using System.Windows;

namespace Infragistics
{
    /// <summary>
    /// A interactivity layer that can display both crosshair lines and annotations on its axes.
    /// </summary>
    public class RVDataChartCrosshairLayer : IRVDataVisualizationNativeElement
    {
        private Reveal.Controls.Charts.CrosshairLayer _crosshairLayer;

        public RVDataChartCrosshairLayer()
        {
            _crosshairLayer = new Reveal.Controls.Charts.CrosshairLayer();
            SetupNativeElement(_crosshairLayer);
        }

        public object GetNativeElement()
        {
            return _crosshairLayer;
        }

        public void SetupNativeElement(object nativeElement)
        {
            // Lines are one unit thick, and unknown values are not skipped when the crosshair
            // tracks data.
            _crosshairLayer.Thickness = 1;
            _crosshairLayer.SkipUnknownValues = false;
        }

        public void SetAnnotationPadding(double left, double top, double right, double bottom)
        {
            // Both axis annotations get the same padding, built as separate Thickness values in
            // left, top, right, bottom order.
            _crosshairLayer.XAxisAnnotationPadding = new System.Windows.Thickness(left, top, right, bottom);
            _crosshairLayer.YAxisAnnotationPadding = new System.Windows.Thickness(left, top, right, bottom);
        }

        public void SetBrush(int color)
        {
            _crosshairLayer.Brush = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        public void SetIsAxisAnnotationEnabled(bool enable)
        {
            _crosshairLayer.IsAxisAnnotationEnabled = enable;
        }

        public void SetHorizontalLineVisibility(bool isVisible)
        {
            // Hidden rather than Collapsed, so the line disappears without giving up its layout
            // space.
            _crosshairLayer.HorizontalLineVisibility = isVisible ? Visibility.Visible : Visibility.Hidden;
        }

        public void SetTargetSeries(IRVDataVisualizationNativeElement series)
        {
            object seriesNative = series.GetNativeElement();
            // The wrapper must be an RVDataChartSeries, or this cast throws. Non-stacked series
            // are targeted by native reference, while stacked ones are matched by their title.
            if(!((RVDataChartSeries)series).IsStacked())
            {
                _crosshairLayer.TargetSeries = (Reveal.Controls.Charts.Series)seriesNative;
            }
            else
            {
                _crosshairLayer.TargetSeriesName = ((RVDataChartSeries)series).GetTitle();
            }
        }

        public void SetAnnotationTextColor(int color)
        {
            // X and Y annotations receive the same color, each through its own new brush.
            _crosshairLayer.XAxisAnnotationTextColor = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
            _crosshairLayer.YAxisAnnotationTextColor = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        public void SetUseInterpolation(bool interpolate)
        {
            // Tells the crosshair whether to interpolate values between data points.
            _crosshairLayer.UseInterpolation = interpolate;
        }
        
        public void SetVerticalLineStroke(int color)
        {
            _crosshairLayer.VerticalLineStroke = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        public void SetVerticalLineVisibility(bool isVisible)
        {
            // Hidden rather than Collapsed, matching the horizontal line setter.
            _crosshairLayer.VerticalLineVisibility = isVisible ? Visibility.Visible : Visibility.Hidden;
        }

        public void SetXAxisAnnotationBackground(int color)
        {
            _crosshairLayer.XAxisAnnotationBackground = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        public void SetYAxisAnnotationBackground(int color)
        {
            _crosshairLayer.YAxisAnnotationBackground = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }       
    }
}
