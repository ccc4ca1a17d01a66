' WPF binding converter that turns a Color into a SolidColorBrush so a colour value can feed a
' brush-typed target; any input that is not a Color yields Nothing.
Imports System.Windows.Data
Imports System.Windows.Media

Public Class ForeColorsConverter
    Implements IValueConverter

    Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If TypeOf value Is Color Then
            Return New SolidColorBrush(CType(value, Color))
        End If
        Return Nothing
    End Function

    Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' One-way only: turning a brush back into a Color is not supported and always returns
        ' Nothing.
        Return Nothing
    End Function
End Class
