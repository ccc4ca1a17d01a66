' Maps raw thresholds and an actual value onto a gauge with three bands. Each value is divided by
' oDIVISOR and rounded to one decimal, so the bands and the needle share one scale. Callers set
' the public fields, then call REFRESH_GAUGE.
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.SqlClient

Public Class UC_Gauge
    Public oGREEN_MAX, oYELLOW_MAX, oRED_MAX, oINVENTORY_ACTUAL, oDIVISOR As Decimal
    Public Sub New()

        InitializeComponent()

    End Sub

    Sub REFRESH_GAUGE()
        Try
            Dim i As Decimal = Decimal.Round(oGREEN_MAX, 1)

            Gauge_INVENTORY.MinimumValue = 0
            ' A zero oDIVISOR throws DivideByZeroException, which is caught below and shown in a
            ' message box. Example: oRED_MAX 1500 with oDIVISOR 100 gives a maximum of 15.0.
            Gauge_INVENTORY.MaximumValue = Decimal.Round((oRED_MAX / oDIVISOR), 1)
            Gauge_INVENTORY.Ranges(0).StartValue = 0
            Gauge_INVENTORY.Ranges(0).EndValue = Decimal.Round((oGREEN_MAX / oDIVISOR), 1)
            Gauge_INVENTORY.Ranges(1).StartValue = Decimal.Round((oGREEN_MAX / oDIVISOR), 1)
            Gauge_INVENTORY.Ranges(1).EndValue = Decimal.Round((oYELLOW_MAX / oDIVISOR), 1)
            Gauge_INVENTORY.Ranges(2).StartValue = Decimal.Round((oYELLOW_MAX / oDIVISOR), 1)
            Gauge_INVENTORY.Ranges(2).EndValue = Decimal.Round((oRED_MAX / oDIVISOR), 1)
            Gauge_INVENTORY.Value = Decimal.Round((oINVENTORY_ACTUAL / oDIVISOR), 1)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

    End Sub
End Class
