Partial Class FLaborTickets
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        Dim GradientEffect2 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect
        Dim PaintElement2 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim ChartArea6 As Infragistics.UltraChart.Resources.Appearance.ChartArea = New Infragistics.UltraChart.Resources.Appearance.ChartArea
        Dim AxisItem7 As Infragistics.UltraChart.Resources.Appearance.AxisItem = New Infragistics.UltraChart.Resources.Appearance.AxisItem
        Dim AxisItem8 As Infragistics.UltraChart.Resources.Appearance.AxisItem = New Infragistics.UltraChart.Resources.Appearance.AxisItem
        Dim PaintElement3 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim PaintElement4 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim ChartLayerAppearance2 As Infragistics.UltraChart.Resources.Appearance.ChartLayerAppearance = New Infragistics.UltraChart.Resources.Appearance.ChartLayerAppearance
        Dim GradientEffect7 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("UTILIZATION_BY_DPT", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DirectHours")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IndirectHours")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotHours")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DirectRatio")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "DirectHours", 1, True, "UTILIZATION_BY_DPT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings2 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "IndirectHours", 2, True, "UTILIZATION_BY_DPT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SummarySettings3 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "TotHours", 3, True, "UTILIZATION_BY_DPT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ReportDataSource2 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        CHART_SETUP_VS_RUN.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        CHART_SETUP_VS_RUN.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_SETUP_VS_RUN.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        CHART_SETUP_VS_RUN.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        CHART_SETUP_VS_RUN.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_SETUP_VS_RUN.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        CHART_SETUP_VS_RUN.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_SETUP_VS_RUN.Axis.Z2.Labels.SeriesLabels.Visible = True
        CHART_SETUP_VS_RUN.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_SETUP_VS_RUN.Axis.Z2.Labels.Visible = False
        CHART_SETUP_VS_RUN.Axis.Z2.LineThickness = 1
        CHART_SETUP_VS_RUN.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        CHART_SETUP_VS_RUN.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        CHART_SETUP_VS_RUN.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_SETUP_VS_RUN.Axis.Z2.MajorGridLines.Visible = True
        CHART_SETUP_VS_RUN.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        CHART_SETUP_VS_RUN.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        CHART_SETUP_VS_RUN.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_SETUP_VS_RUN.Axis.Z2.MinorGridLines.Visible = False
        CHART_SETUP_VS_RUN.Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        CHART_SETUP_VS_RUN.Axis.Z2.Visible = False
        CHART_SETUP_VS_RUN.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        CHART_SETUP_VS_RUN.ColorModel.AlphaLevel = CType(255, Byte)
        CHART_SETUP_VS_RUN.ColorModel.ColorBegin = System.Drawing.SystemColors.ActiveCaption
        CHART_SETUP_VS_RUN.ColorModel.ColorEnd = System.Drawing.Color.Green
        CHART_SETUP_VS_RUN.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomLinear
        CHART_SETUP_VS_RUN.ColorModel.Scaling = Infragistics.UltraChart.Shared.Styles.ColorScaling.Decreasing
        CHART_SETUP_VS_RUN.Effects.Effects.Add(GradientEffect2)
        CHART_SETUP_VS_RUN.Location = New System.Drawing.Point(0, 18)
        CHART_SETUP_VS_RUN.Name = "CHART_SETUP_VS_RUN"
        CHART_SETUP_VS_RUN.Size = New System.Drawing.Size(590, 258)
        CHART_SETUP_VS_RUN.TabIndex = 14
        CHART_SETUP_VS_RUN.TitleBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        CHART_SETUP_VS_RUN.TitleBottom.HorizontalAlign = System.Drawing.StringAlignment.Center
        CHART_SETUP_VS_RUN.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        CHART_SETUP_VS_RUN.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CHART_UTIL_BY_CELL)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraSplitter1)
        Me.UltraTabPageControl3.Controls.Add(Me.DGV_UTILIZATION_BY_DPT)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1210, 583)
        '
        'CHART_UTIL_BY_CELL
        '
        Me.CHART_UTIL_BY_CELL.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.BarChart
        Me.CHART_UTIL_BY_CELL.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement2.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        PaintElement2.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        CHART_UTIL_BY_CELL.Axis.PE = PaintElement2
        CHART_UTIL_BY_CELL.Axis.X.Extent = 33
        CHART_UTIL_BY_CELL.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        CHART_UTIL_BY_CELL.Axis.X.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        CHART_UTIL_BY_CELL.Axis.X.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        CHART_UTIL_BY_CELL.Axis.X.Labels.OrientationAngle = 45
        CHART_UTIL_BY_CELL.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.X.Labels.SeriesLabels.FormatString = ""
        CHART_UTIL_BY_CELL.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        CHART_UTIL_BY_CELL.Axis.X.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        CHART_UTIL_BY_CELL.Axis.X.Labels.SeriesLabels.OrientationAngle = 35
        CHART_UTIL_BY_CELL.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Far
        CHART_UTIL_BY_CELL.Axis.X.Labels.SeriesLabels.Visible = True
        CHART_UTIL_BY_CELL.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Near
        CHART_UTIL_BY_CELL.Axis.X.Labels.Visible = True
        CHART_UTIL_BY_CELL.Axis.X.LineThickness = 1
        CHART_UTIL_BY_CELL.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        CHART_UTIL_BY_CELL.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.X.MajorGridLines.Visible = True
        CHART_UTIL_BY_CELL.Axis.X.Margin.Far.Value = -2.1505376344086025R
        CHART_UTIL_BY_CELL.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        CHART_UTIL_BY_CELL.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.X.MinorGridLines.Visible = False
        CHART_UTIL_BY_CELL.Axis.X.TickmarkInterval = 10.0R
        CHART_UTIL_BY_CELL.Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        CHART_UTIL_BY_CELL.Axis.X.Visible = True
        CHART_UTIL_BY_CELL.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        CHART_UTIL_BY_CELL.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        CHART_UTIL_BY_CELL.Axis.X2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        CHART_UTIL_BY_CELL.Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        CHART_UTIL_BY_CELL.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        CHART_UTIL_BY_CELL.Axis.X2.Labels.SeriesLabels.FormatString = ""
        CHART_UTIL_BY_CELL.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        CHART_UTIL_BY_CELL.Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        CHART_UTIL_BY_CELL.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.X2.Labels.SeriesLabels.Visible = True
        CHART_UTIL_BY_CELL.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.X2.Labels.Visible = False
        CHART_UTIL_BY_CELL.Axis.X2.LineThickness = 1
        CHART_UTIL_BY_CELL.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        CHART_UTIL_BY_CELL.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.X2.MajorGridLines.Visible = True
        CHART_UTIL_BY_CELL.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        CHART_UTIL_BY_CELL.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.X2.MinorGridLines.Visible = False
        CHART_UTIL_BY_CELL.Axis.X2.TickmarkInterval = 10.0R
        CHART_UTIL_BY_CELL.Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        CHART_UTIL_BY_CELL.Axis.X2.Visible = False
        CHART_UTIL_BY_CELL.Axis.Y.Extent = 70
        CHART_UTIL_BY_CELL.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        CHART_UTIL_BY_CELL.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        CHART_UTIL_BY_CELL.Axis.Y.Labels.ItemFormatString = ""
        CHART_UTIL_BY_CELL.Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        CHART_UTIL_BY_CELL.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 6.75!)
        CHART_UTIL_BY_CELL.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        CHART_UTIL_BY_CELL.Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        CHART_UTIL_BY_CELL.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.Y.Labels.SeriesLabels.Visible = True
        CHART_UTIL_BY_CELL.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.Y.Labels.Visible = True
        CHART_UTIL_BY_CELL.Axis.Y.LineThickness = 1
        CHART_UTIL_BY_CELL.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        CHART_UTIL_BY_CELL.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.Y.MajorGridLines.Visible = True
        CHART_UTIL_BY_CELL.Axis.Y.Margin.Near.Value = 1.8181818181818181R
        CHART_UTIL_BY_CELL.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        CHART_UTIL_BY_CELL.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.Y.MinorGridLines.Visible = False
        CHART_UTIL_BY_CELL.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        CHART_UTIL_BY_CELL.Axis.Y.Visible = True
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.ItemFormatString = "<ITEM_LABEL>"
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.SeriesLabels.Visible = True
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.Y2.Labels.Visible = False
        CHART_UTIL_BY_CELL.Axis.Y2.LineThickness = 1
        CHART_UTIL_BY_CELL.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        CHART_UTIL_BY_CELL.Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.Y2.MajorGridLines.Visible = True
        CHART_UTIL_BY_CELL.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        CHART_UTIL_BY_CELL.Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.Y2.MinorGridLines.Visible = False
        CHART_UTIL_BY_CELL.Axis.Y2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        CHART_UTIL_BY_CELL.Axis.Y2.Visible = False
        CHART_UTIL_BY_CELL.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        CHART_UTIL_BY_CELL.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        CHART_UTIL_BY_CELL.Axis.Z.Labels.ItemFormatString = ""
        CHART_UTIL_BY_CELL.Axis.Z.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        CHART_UTIL_BY_CELL.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        CHART_UTIL_BY_CELL.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        CHART_UTIL_BY_CELL.Axis.Z.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        CHART_UTIL_BY_CELL.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.Z.Labels.SeriesLabels.Visible = True
        CHART_UTIL_BY_CELL.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.Z.Labels.Visible = False
        CHART_UTIL_BY_CELL.Axis.Z.LineThickness = 1
        CHART_UTIL_BY_CELL.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        CHART_UTIL_BY_CELL.Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.Z.MajorGridLines.Visible = True
        CHART_UTIL_BY_CELL.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        CHART_UTIL_BY_CELL.Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.Z.MinorGridLines.Visible = False
        CHART_UTIL_BY_CELL.Axis.Z.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        CHART_UTIL_BY_CELL.Axis.Z.Visible = False
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.ItemFormatString = ""
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.SeriesLabels.Visible = True
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.Axis.Z2.Labels.Visible = False
        CHART_UTIL_BY_CELL.Axis.Z2.LineThickness = 1
        CHART_UTIL_BY_CELL.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        CHART_UTIL_BY_CELL.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.Z2.MajorGridLines.Visible = True
        CHART_UTIL_BY_CELL.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        CHART_UTIL_BY_CELL.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        CHART_UTIL_BY_CELL.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        CHART_UTIL_BY_CELL.Axis.Z2.MinorGridLines.Visible = False
        CHART_UTIL_BY_CELL.Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        CHART_UTIL_BY_CELL.Axis.Z2.Visible = False
        CHART_UTIL_BY_CELL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        CHART_UTIL_BY_CELL.ColorModel.AlphaLevel = CType(150, Byte)
        CHART_UTIL_BY_CELL.ColorModel.ColorBegin = System.Drawing.Color.Red
        CHART_UTIL_BY_CELL.ColorModel.ColorEnd = System.Drawing.Color.Green
        CHART_UTIL_BY_CELL.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.LinearRange
        CHART_UTIL_BY_CELL.ColorModel.Scaling = Infragistics.UltraChart.Shared.Styles.ColorScaling.Increasing
        AxisItem7.DataType = Infragistics.UltraChart.Shared.Styles.AxisDataType.Numeric
        AxisItem7.Key = "axis1"
        AxisItem7.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        AxisItem7.Labels.ItemFormatString = ""
        AxisItem7.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        AxisItem7.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        AxisItem7.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        AxisItem7.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        AxisItem7.Labels.SeriesLabels.Visible = True
        AxisItem7.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        AxisItem7.Labels.Visible = True
        AxisItem7.MajorGridLines.AlphaLevel = CType(255, Byte)
        AxisItem7.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        AxisItem7.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        AxisItem7.MajorGridLines.Visible = True
        AxisItem7.MinorGridLines.AlphaLevel = CType(255, Byte)
        AxisItem7.MinorGridLines.Color = System.Drawing.Color.LightGray
        AxisItem7.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        AxisItem7.MinorGridLines.Visible = False
        AxisItem7.OrientationType = Infragistics.UltraChart.Shared.Styles.AxisNumber.XAxis
        AxisItem7.SetLabelAxisType = Infragistics.UltraChart.Core.Layers.SetLabelAxisType.Automatic
        AxisItem8.DataType = Infragistics.UltraChart.Shared.Styles.AxisDataType.Numeric
        AxisItem8.Key = "axis2"
        AxisItem8.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        AxisItem8.Labels.ItemFormatString = ""
        AxisItem8.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        AxisItem8.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        AxisItem8.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        AxisItem8.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        AxisItem8.Labels.SeriesLabels.Visible = True
        AxisItem8.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        AxisItem8.Labels.Visible = True
        AxisItem8.MajorGridLines.AlphaLevel = CType(255, Byte)
        AxisItem8.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        AxisItem8.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        AxisItem8.MajorGridLines.Visible = True
        AxisItem8.MinorGridLines.AlphaLevel = CType(255, Byte)
        AxisItem8.MinorGridLines.Color = System.Drawing.Color.LightGray
        AxisItem8.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        AxisItem8.MinorGridLines.Visible = False
        AxisItem8.OrientationType = Infragistics.UltraChart.Shared.Styles.AxisNumber.YAxis
        AxisItem8.SetLabelAxisType = Infragistics.UltraChart.Core.Layers.SetLabelAxisType.Automatic
        ChartArea6.Axes.Add(AxisItem7)
        ChartArea6.Axes.Add(AxisItem8)
        PaintElement3.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        ChartArea6.GridPE = PaintElement3
        ChartArea6.Key = "area1"
        ChartArea6.PE = PaintElement4
        CHART_UTIL_BY_CELL.CompositeChart.ChartAreas.Add(ChartArea6)
        ChartLayerAppearance2.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.BarChart
        ChartLayerAppearance2.Key = "chartLayer1"
        CHART_UTIL_BY_CELL.CompositeChart.ChartLayers.AddRange(New Infragistics.UltraChart.Resources.Appearance.ChartLayerAppearance() {ChartLayerAppearance2})
        CHART_UTIL_BY_CELL.DataSource = Me.UTILIZATION_BY_DPTBindingSource
        CHART_UTIL_BY_CELL.Dock = System.Windows.Forms.DockStyle.Fill
        CHART_UTIL_BY_CELL.Effects.Effects.Add(GradientEffect7)
        CHART_UTIL_BY_CELL.EnableCrossHair = True
        CHART_UTIL_BY_CELL.Legend.AlphaLevel = CType(100, Byte)
        CHART_UTIL_BY_CELL.Legend.BackgroundColor = System.Drawing.Color.Empty
        CHART_UTIL_BY_CELL.Legend.BorderColor = System.Drawing.Color.Empty
        CHART_UTIL_BY_CELL.Legend.BorderThickness = 0
        CHART_UTIL_BY_CELL.Legend.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!)
        CHART_UTIL_BY_CELL.Legend.Location = Infragistics.UltraChart.Shared.Styles.LegendLocation.Bottom
        CHART_UTIL_BY_CELL.Legend.Margins.Bottom = 0
        CHART_UTIL_BY_CELL.Legend.Margins.Left = 100
        CHART_UTIL_BY_CELL.Legend.Margins.Right = 0
        CHART_UTIL_BY_CELL.Legend.Margins.Top = 0
        CHART_UTIL_BY_CELL.Legend.SpanPercentage = 10
        CHART_UTIL_BY_CELL.Legend.Visible = True
        CHART_UTIL_BY_CELL.Location = New System.Drawing.Point(0, 254)
        CHART_UTIL_BY_CELL.Name = "CHART_UTIL_BY_CELL"
        CHART_UTIL_BY_CELL.Size = New System.Drawing.Size(1210, 329)
        CHART_UTIL_BY_CELL.TabIndex = 15
        CHART_UTIL_BY_CELL.TitleBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        CHART_UTIL_BY_CELL.TitleBottom.HorizontalAlign = System.Drawing.StringAlignment.Center
        CHART_UTIL_BY_CELL.TitleBottom.Text = "Hours"
        CHART_UTIL_BY_CELL.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        CHART_UTIL_BY_CELL.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        '
        'UTILIZATION_BY_DPTBindingSource
        '
        Me.UTILIZATION_BY_DPTBindingSource.DataMember = "UTILIZATION_BY_DPT"
        Me.UTILIZATION_BY_DPTBindingSource.DataSource = Me.DsLaborTickets
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = New System.Drawing.Point(0, 248)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 0
        Me.UltraSplitter1.Size = New System.Drawing.Size(1210, 6)
        Me.UltraSplitter1.TabIndex = 1
        '
        'DGV_UTILIZATION_BY_DPT
        '
        Me.DGV_UTILIZATION_BY_DPT.CalcManager = Me.UltraCalcManager1
        Me.DGV_UTILIZATION_BY_DPT.DataSource = Me.UTILIZATION_BY_DPTBindingSource
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 246
        Appearance1.TextHAlignAsString = "Right"
        UltraGridColumn2.CellAppearance = Appearance1
        UltraGridColumn2.Format = "N1"
        UltraGridColumn2.Header.Caption = "Direct Hours"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 242
        Appearance2.TextHAlignAsString = "Right"
        UltraGridColumn3.CellAppearance = Appearance2
        UltraGridColumn3.Format = "N1"
        UltraGridColumn3.Header.Caption = "Indirect Hours"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 260
        Appearance3.TextHAlignAsString = "Right"
        UltraGridColumn4.CellAppearance = Appearance3
        UltraGridColumn4.Format = "N1"
        UltraGridColumn4.Header.Caption = "Total Hours"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 208
        Appearance4.TextHAlignAsString = "Right"
        UltraGridColumn5.CellAppearance = Appearance4
        UltraGridColumn5.Format = "P0"
        UltraGridColumn5.Header.Caption = "Direct Ratio (%)"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 233
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5})
        UltraGridBand1.Override.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.False
        UltraGridBand1.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows
        UltraGridBand1.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Appearance5.FontData.BoldAsString = "True"
        Appearance5.TextHAlignAsString = "Right"
        SummarySettings1.Appearance = Appearance5
        SummarySettings1.DisplayFormat = "{0:###,##0.0}"
        Appearance6.FontData.BoldAsString = "True"
        Appearance6.TextHAlignAsString = "Right"
        SummarySettings2.Appearance = Appearance6
        SummarySettings2.DisplayFormat = "{0:###,##0.0}"
        Appearance7.FontData.BoldAsString = "True"
        Appearance7.TextHAlignAsString = "Right"
        SummarySettings3.Appearance = Appearance7
        SummarySettings3.DisplayFormat = "{0:###,##0.0}"
        UltraGridBand1.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1, SummarySettings2, SummarySettings3})
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.SingleSummary
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.Override.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_UTILIZATION_BY_DPT.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DGV_UTILIZATION_BY_DPT.Dock = System.Windows.Forms.DockStyle.Top
        Me.DGV_UTILIZATION_BY_DPT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_UTILIZATION_BY_DPT.Location = New System.Drawing.Point(0, 0)
        Me.DGV_UTILIZATION_BY_DPT.Name = "DGV_UTILIZATION_BY_DPT"
        Me.DGV_UTILIZATION_BY_DPT.Size = New System.Drawing.Size(1210, 248)
        Me.DGV_UTILIZATION_BY_DPT.TabIndex = 0
        Me.DGV_UTILIZATION_BY_DPT.Text = "Utilization by Department"
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.Label13)
        Me.UltraTabPageControl6.Controls.Add(Me.CHK_BY_EMPL_IND_ANAL)
        Me.UltraTabPageControl6.Controls.Add(Me.ReportViewer2)
        Me.UltraTabPageControl6.Controls.Add(Me.INDIRECT_ANALYSISDataGridView)
        Me.UltraTabPageControl6.Controls.Add(Me.Label8)
        Me.UltraTabPageControl6.Controls.Add(Me.Btn_Excel2)
        Me.UltraTabPageControl6.Controls.Add(Me.Btn_PDF2)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(1210, 583)
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(11, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(780, 32)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Note: This report is based on the visible (filtered) Labor Tickets from the Labor" &
    " Analysis tab.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OutlierTickets can be manually excluded by checking the " &
    "Skip check-box (column) with the main grid." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'CHK_BY_EMPL_IND_ANAL
        '
        Me.CHK_BY_EMPL_IND_ANAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHK_BY_EMPL_IND_ANAL.AutoSize = True
        Me.CHK_BY_EMPL_IND_ANAL.Location = New System.Drawing.Point(856, 16)
        Me.CHK_BY_EMPL_IND_ANAL.Name = "CHK_BY_EMPL_IND_ANAL"
        Me.CHK_BY_EMPL_IND_ANAL.Size = New System.Drawing.Size(124, 17)
        Me.CHK_BY_EMPL_IND_ANAL.TabIndex = 25
        Me.CHK_BY_EMPL_IND_ANAL.Text = "Details by Employee"
        '
        'ReportViewer2
        '
        Me.ReportViewer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ReportDataSource2.Name = "DataSet1"
        ReportDataSource2.Value = Nothing
        Me.ReportViewer2.LocalReport.DataSources.Add(ReportDataSource2)
        Me.ReportViewer2.LocalReport.ReportEmbeddedResource = "WelvoVex.Report1.rdlc"
        Me.ReportViewer2.Location = New System.Drawing.Point(3, 51)
        Me.ReportViewer2.Name = "ReportViewer2"
        Me.ReportViewer2.ServerReport.BearerToken = Nothing
        Me.ReportViewer2.ShowBackButton = False
        Me.ReportViewer2.ShowContextMenu = False
        Me.ReportViewer2.ShowCredentialPrompts = False
        Me.ReportViewer2.ShowDocumentMapButton = False
        Me.ReportViewer2.ShowFindControls = False
        Me.ReportViewer2.ShowPageNavigationControls = False
        Me.ReportViewer2.ShowParameterPrompts = False
        Me.ReportViewer2.ShowPromptAreaButton = False
        Me.ReportViewer2.ShowRefreshButton = False
        Me.ReportViewer2.ShowStopButton = False
        Me.ReportViewer2.Size = New System.Drawing.Size(1204, 529)
        Me.ReportViewer2.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1014, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Save as:"
        '
        'Btn_Excel2
        '
        Me.Btn_Excel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Excel2.Appearance = Appearance8
        Me.Btn_Excel2.Location = New System.Drawing.Point(1137, 12)
        Me.Btn_Excel2.Name = "Btn_Excel2"
        Me.Btn_Excel2.Size = New System.Drawing.Size(62, 23)
        Me.Btn_Excel2.TabIndex = 23
        Me.Btn_Excel2.Text = "Excel"
        '
        'Btn_PDF2
        '
        Me.Btn_PDF2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.Image = My.Resources.Resources.PDF
        Me.Btn_PDF2.Appearance = Appearance9
        Me.Btn_PDF2.Location = New System.Drawing.Point(1069, 12)
        Me.Btn_PDF2.Name = "Btn_PDF2"
        Me.Btn_PDF2.Size = New System.Drawing.Size(62, 23)
        Me.Btn_PDF2.TabIndex = 22
        Me.Btn_PDF2.Text = "PDF"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.CHK_BY_EMPL)
        Me.UltraTabPageControl5.Controls.Add(Me.Label7)
        Me.UltraTabPageControl5.Controls.Add(Me.Label6)
        Me.UltraTabPageControl5.Controls.Add(Me.Btn_Excel)
        Me.UltraTabPageControl5.Controls.Add(Me.Btn_PDF)
        Me.UltraTabPageControl5.Controls.Add(Me.ReportViewer1)
        Me.UltraTabPageControl5.Controls.Add(Me.EFF_BY_DPT_BY_EMPL)
        Me.UltraTabPageControl5.Controls.Add(Me.Btn_export_SmallGrid)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1210, 583)
    End Sub

End Class
