/*
 * Wraps the chart library's axis label settings so that callers can set them with plain values.
 * Colors arrive as ints and alignment and location as the program's own enums, and each setter
 * turns its value into the matching WPF or chart type on one settings object created in the
 * constructor.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class RVDataChartAxisLabelSettings : IRVDataVisualizationNativeElement
    {
        /// <summary>
        /// The single settings object that every setter writes to and GetNativeElement returns.
        /// </summary>
        Infragistics.Reveal.Controls.Charts.AxisLabelSettings _axisLabelSettings = null;

        public RVDataChartAxisLabelSettings()
        {
            _axisLabelSettings = new Infragistics.Reveal.Controls.Charts.AxisLabelSettings();
        }

        public object GetNativeElement()
        {
            return _axisLabelSettings;
        }

        /// <summary>
        /// Does nothing, because the settings object is already created in the constructor.
        /// </summary>
        public void SetupNativeElement(object nativeElement)
        {
        }

        public void SetForeground(int color)
        {
            // The int color goes through NativeColorUtility and becomes a new solid brush on every
            // call.
            _axisLabelSettings.Foreground = new System.Windows.Media.SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
        }

        public void SetFontFamily(System.Windows.Media.FontFamily fontFamily)
        {
            _axisLabelSettings.FontFamily = fontFamily;
        }

        public void SetFontName(String name)
        {
        }                

        public void SetFontSize(int fontSize)
        {
            _axisLabelSettings.FontSize = (double)fontSize;
        }

        /// <summary>
        /// Enum values other than Center, Left and Right leave the alignment unchanged.
        /// </summary>
        public void SetHorizontalAlignment(RVDataChartHorizontalAlignment alignment)
        {
            if (alignment == RVDataChartHorizontalAlignment.Center)
                _axisLabelSettings.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            else if (alignment == RVDataChartHorizontalAlignment.Left)
                _axisLabelSettings.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
            else if (alignment == RVDataChartHorizontalAlignment.Right)
                _axisLabelSettings.HorizontalAlignment = System.Windows.HorizontalAlignment.Right;
        }

        public void SetIsVisible(bool visible)
        {
            // Collapsed rather than Hidden, so hidden labels take up no layout space.
            _axisLabelSettings.Visibility = (visible ? Visibility.Visible : Visibility.Collapsed);
        }

        public void SetMargin(double left, double top, double right, double bottom)
        {
            _axisLabelSettings.Margin = new Thickness(left, top, right, bottom);
        }

        /// <summary>
        /// Left and Right put the labels outside the plot area on that side, and InsideBottom puts
        /// them inside. Any other value leaves the location unchanged.
        /// </summary>
        public void SetNumericAxisLocation(RVDataChartNumericAxisLocation location)
        {
            if (location == RVDataChartNumericAxisLocation.Left)
                _axisLabelSettings.Location = Infragistics.Reveal.Controls.Charts.AxisLabelsLocation.OutsideLeft;
            else if (location == RVDataChartNumericAxisLocation.Right)
                _axisLabelSettings.Location = Infragistics.Reveal.Controls.Charts.AxisLabelsLocation.OutsideRight;
            else if (location == RVDataChartNumericAxisLocation.InsideBottom)
                _axisLabelSettings.Location = Infragistics.Reveal.Controls.Charts.AxisLabelsLocation.InsideBottom;
        }

        public void SetExtent(double extent)
        {
            // Passed to the chart as it is, with no range checks.
            _axisLabelSettings.Extent = extent;
        }
    }
}
