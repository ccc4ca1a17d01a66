/*
 * Turns a numeric X-axis value from a WPF binding into its date label through SurfaceData's shared
 * date list. Converting back is not supported and throws.
 */
using BravoBex.FancyCharts.SurfaceCharts.ViewModels;
using System;
using System.Globalization;
using System.Windows.Data;

namespace BravoBex.FancyCharts.SurfaceCharts.Converters
{
    public class X_AxisConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return SurfaceData.Get_X_Value(value);
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }
}
