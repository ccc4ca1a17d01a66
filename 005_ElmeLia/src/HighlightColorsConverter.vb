' WPF binding converter that maps a rich-text HighlightColor value to the brush used to paint it.
' Each listed highlight colour becomes a SolidColorBrush of a fixed WPF colour, while None returns
' the ImageBrush passed as the converter parameter, so the binding supplies the "no highlight"
' look. Any other input, or an enum value not listed, gives Nothing.
Imports System.Windows.Data
Imports System.Windows.Media
Imports Infragistics.Documents.RichText

Public Class HighlightColorsConverter
    Implements IValueConverter

    ''' <summary>
    ''' One-way only: a brush cannot be turned back into a HighlightColor.
    ''' </summary>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return Nothing
    End Function

    Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If TypeOf value Is HighlightColor Then
            ' The boxed enum is converted to Integer and back to HighlightColor so the Select Case
            ' compares typed enum values.
            Dim highlight As HighlightColor = CType(CType(value, Integer), HighlightColor)
            Select Case highlight
                Case HighlightColor.None
                    ' The binding must pass an ImageBrush as ConverterParameter; another brush
                    ' type makes this cast throw.
                    Return CType(parameter, ImageBrush)
                Case HighlightColor.BlackBackground
                    Return New SolidColorBrush(Colors.Black)
                Case HighlightColor.BlueBackground
                    Return New SolidColorBrush(Colors.Blue)
                Case HighlightColor.CyanBackground
                    Return New SolidColorBrush(Colors.Cyan)
                Case HighlightColor.GreenBackground
                    Return New SolidColorBrush(Colors.Green)
                Case HighlightColor.MagentaBackground
                    Return New SolidColorBrush(Colors.Magenta)
                Case HighlightColor.RedBackground
                    Return New SolidColorBrush(Colors.Red)
                Case HighlightColor.YellowBackground
                    Return New SolidColorBrush(Colors.Yellow)
                Case HighlightColor.WhiteBackground
                    Return New SolidColorBrush(Colors.White)
                Case HighlightColor.DarkBlueBackground
                    Return New SolidColorBrush(Colors.DarkBlue)
                Case HighlightColor.DarkYellowBackground
                    ' The nearest WPF named colours are used where no exact match exists, such as
                    ' DarkGoldenrod for dark yellow.
                    Return New SolidColorBrush(Colors.DarkGoldenrod)
                Case HighlightColor.GrayBackground_50
                    Return New SolidColorBrush(Colors.DarkGray)
                Case HighlightColor.GrayBackground_25
                    Return New SolidColorBrush(Colors.LightGray)
            End Select
        End If
        ' Reached for non-HighlightColor input and for enum values with no case above.
        Return Nothing
    End Function
End Class
