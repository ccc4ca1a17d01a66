Partial Class FInventoryBackdated
    Inherits System.Windows.Forms.Form

    Private WithEvents UltraChart1 As Infragistics.Win.UltraWinChart.UltraChart
    Private WithEvents TrackBarScale As TrackBar
    Private WithEvents TrackBarZ As TrackBar
    Private WithEvents trackBarX As TrackBar
End Class
