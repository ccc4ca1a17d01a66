/*
 * WPF one-way converter that returns a red brush when the path string is null or names neither an
 * existing file nor directory, and a LawnGreen brush otherwise; converting back throws
 * NotSupportedException.
 */
using System;
using System.Globalization;
using System.IO;
using System.Windows.Data;
using System.Windows.Media;

namespace VelviDex.Converters
{
    [ValueConversion(typeof(string), typeof(SolidColorBrush))]
    public class IsPathValidToBrushConverter : IValueConverter
    {
        #region IValueConverter Members

        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {           
            if (value == null || (!System.IO.File.Exists(value.ToString()) && !System.IO.Directory.Exists(value.ToString())))
                return new SolidColorBrush(Colors.Red);
            else
                return new SolidColorBrush(Colors.LawnGreen);
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new System.NotSupportedException();
        }

        #endregion
    }
}
