' Chart label renderer that puts the series label on one line and the data value, rounded to whole
' hours with group separators, below it.
Imports Infragistics.UltraChart.Resources
Imports Infragistics.Win.UltraWinChart
Imports System.Drawing.Color
Imports Infragistics.UltraChart.Shared.Events

Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Core.Primitives
Imports Infragistics.UltraChart.Core.Layers

' CLASS USED TO DEFINE LABELS MODIFIED 'SERIES LABEL
Public Class Labels
    Implements IRenderLabel
    Public Function ToString(ByVal context As System.Collections.Hashtable) As String Implements Infragistics.UltraChart.Resources.IRenderLabel.ToString


        ' For example, label A with value 1234.6 gives A, then 1,235 Hours.
        Return CStr(context("SERIES_LABEL")) & vbNewLine &
                CDec(context("DATA_VALUE")).ToString("N0") & " Hours"

    End Function
End Class
