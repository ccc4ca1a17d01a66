Partial Class FInventoryBackdated
    Inherits System.Windows.Forms.Form

    Private WithEvents TrackBarY As System.Windows.Forms.TrackBar

    Private WithEvents CHART_INV_EVOL As Infragistics.Win.UltraWinChart.UltraChart
End Class
