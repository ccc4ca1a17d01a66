Partial Class FLaborTickets
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Expand", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Collapse", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim PaintElement21 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement()
        Dim GradientEffect11 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect()
        Dim PaintElement22 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement()
        '
        'DGV_LABOR_ANALYSIS
        '
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.DefaultSelectedBackColor = System.Drawing.Color.Empty
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.DefaultSelectedForeColor = System.Drawing.Color.Empty
        Appearance135.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.GroupByBox.Appearance = Appearance135
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance137.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.GroupByBox.PromptAppearance = Appearance137
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.AllowMultiCellOperations = CType((Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.Copy Or Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.CopyWithHeaders), Infragistics.Win.UltraWinGrid.AllowMultiCellOperation)
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.SingleSummary
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Appearance129.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.CellAppearance = Appearance129
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.CellPadding = 0
        Appearance126.FontData.SizeInPoints = 10.0!
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.GroupByRowAppearance = Appearance126
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.GroupBySummaryDisplayStyle = Infragistics.Win.UltraWinGrid.GroupBySummaryDisplayStyle.SummaryCells
        Appearance127.TextHAlignAsString = "Center"
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.HeaderAppearance = Appearance127
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.RootRowsFootersOnly), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance130.FontData.BoldAsString = "True"
        Appearance130.TextHAlignAsString = "Right"
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.SummaryFooterAppearance = Appearance130
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.SummaryFooterSpacingAfter = 0
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.SummaryFooterSpacingBefore = 0
        Appearance131.FontData.BoldAsString = "True"
        Appearance131.TextHAlignAsString = "Right"
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.Override.SummaryValueAppearance = Appearance131
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.UseFixedHeaders = True
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DGV_LABOR_ANALYSIS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_LABOR_ANALYSIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_LABOR_ANALYSIS.Location = New System.Drawing.Point(3, 33)
        Me.DGV_LABOR_ANALYSIS.Name = "DGV_LABOR_ANALYSIS"
        Me.DGV_LABOR_ANALYSIS.Size = New System.Drawing.Size(1204, 547)
        Me.DGV_LABOR_ANALYSIS.TabIndex = 0
        Me.DGV_LABOR_ANALYSIS.Text = "Labor Analytics"
        Me.UltraCalcManager1.ContainingControl = Me
        '
        'INDIRECT_ANALYSISDataGridView
        '
        Me.INDIRECT_ANALYSISDataGridView.AutoGenerateColumns = False
        Me.INDIRECT_ANALYSISDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.INDIRECT_ANALYSISDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DepartmentDataGridViewTextBoxColumn, Me.IndirectDescDataGridViewTextBoxColumn, Me.EmployeeDataGridViewTextBoxColumn, Me.TotHoursWorkedDataGridViewTextBoxColumn})
        Me.INDIRECT_ANALYSISDataGridView.DataSource = Me.INDIRECT_ANALYSISBindingSource
        Me.INDIRECT_ANALYSISDataGridView.Location = New System.Drawing.Point(57, 72)
        Me.INDIRECT_ANALYSISDataGridView.Name = "INDIRECT_ANALYSISDataGridView"
        Me.INDIRECT_ANALYSISDataGridView.Size = New System.Drawing.Size(857, 145)
        Me.INDIRECT_ANALYSISDataGridView.TabIndex = 24
        Me.UltraCalcManager1.SetUseInCalcManager(Me.INDIRECT_ANALYSISDataGridView, True)
        '
        'DepartmentDataGridViewTextBoxColumn
        '
        Me.DepartmentDataGridViewTextBoxColumn.DataPropertyName = "Department"
        Me.DepartmentDataGridViewTextBoxColumn.HeaderText = "Department"
        Me.DepartmentDataGridViewTextBoxColumn.Name = "DepartmentDataGridViewTextBoxColumn"
        '
        'IndirectDescDataGridViewTextBoxColumn
        '
        Me.IndirectDescDataGridViewTextBoxColumn.DataPropertyName = "IndirectDesc"
        Me.IndirectDescDataGridViewTextBoxColumn.HeaderText = "IndirectDesc"
        Me.IndirectDescDataGridViewTextBoxColumn.Name = "IndirectDescDataGridViewTextBoxColumn"
        '
        'EmployeeDataGridViewTextBoxColumn
        '
        Me.EmployeeDataGridViewTextBoxColumn.DataPropertyName = "Employee"
        Me.EmployeeDataGridViewTextBoxColumn.HeaderText = "Employee"
        Me.EmployeeDataGridViewTextBoxColumn.Name = "EmployeeDataGridViewTextBoxColumn"
        '
        'TotHoursWorkedDataGridViewTextBoxColumn
        '
        Me.TotHoursWorkedDataGridViewTextBoxColumn.DataPropertyName = "TotHoursWorked"
        Me.TotHoursWorkedDataGridViewTextBoxColumn.HeaderText = "TotHoursWorked"
        Me.TotHoursWorkedDataGridViewTextBoxColumn.Name = "TotHoursWorkedDataGridViewTextBoxColumn"
        '
        'INDIRECT_ANALYSISBindingSource
        '
        Me.INDIRECT_ANALYSISBindingSource.DataMember = "INDIRECT_ANALYSIS"
        Me.INDIRECT_ANALYSISBindingSource.DataSource = Me.DsLaborTickets
        '
        'DsLaborTickets
        '
        Me.DsLaborTickets.DataSetName = "DsLaborTickets"
        Me.DsLaborTickets.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'LABOR_ANALYSISBindingSource
        '
        Me.LABOR_ANALYSISBindingSource.DataMember = "LABOR_ANALYSIS"
        Me.LABOR_ANALYSISBindingSource.DataSource = Me.DsLaborTickets
        '
        'Btn_Expand
        '
        Me.Btn_Expand.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Expand.Location = New System.Drawing.Point(1157, 9)
        Me.Btn_Expand.Name = "Btn_Expand"
        Me.Btn_Expand.Size = New System.Drawing.Size(18, 18)
        Me.Btn_Expand.TabIndex = 97
        Me.Btn_Expand.Text = "+"
        UltraToolTipInfo1.ToolTipText = "Expand"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Expand, UltraToolTipInfo1)
        '
        'Btn_Collapse
        '
        Me.Btn_Collapse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Collapse.Location = New System.Drawing.Point(1181, 9)
        Me.Btn_Collapse.Name = "Btn_Collapse"
        Me.Btn_Collapse.Size = New System.Drawing.Size(18, 18)
        Me.Btn_Collapse.TabIndex = 96
        Me.Btn_Collapse.Text = "-"
        UltraToolTipInfo2.ToolTipText = "Collapse"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Collapse, UltraToolTipInfo2)
        '
        'Lbl_Tot_rows_DGV_LABOR_ANALYSIS
        '
        Me.Lbl_Tot_rows_DGV_LABOR_ANALYSIS.AutoSize = True
        Me.Lbl_Tot_rows_DGV_LABOR_ANALYSIS.Location = New System.Drawing.Point(10, 11)
        Me.Lbl_Tot_rows_DGV_LABOR_ANALYSIS.Name = "Lbl_Tot_rows_DGV_LABOR_ANALYSIS"
        Me.Lbl_Tot_rows_DGV_LABOR_ANALYSIS.Size = New System.Drawing.Size(56, 13)
        Me.Lbl_Tot_rows_DGV_LABOR_ANALYSIS.TabIndex = 84
        Me.Lbl_Tot_rows_DGV_LABOR_ANALYSIS.Text = "Total rows"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.UltraTilePanel1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1210, 583)
        '
        'UltraTilePanel1
        '
        Me.UltraTilePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTilePanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTilePanel1.Name = "UltraTilePanel1"
        Me.UltraTilePanel1.NormalModeDimensions = New System.Drawing.Size(2, 2)
        Me.UltraTilePanel1.Size = New System.Drawing.Size(1210, 583)
        Me.UltraTilePanel1.TabIndex = 14
        Me.UltraTilePanel1.Tiles.Add(Me.UltraTile1)
        Me.UltraTilePanel1.Tiles.Add(Me.UltraTile2)
        Me.UltraTilePanel1.Tiles.Add(Me.UltraTile3)
        Me.UltraTilePanel1.Tiles.Add(Me.UltraTile4)
        '
        'UltraTile1
        '
        Me.UltraTile1.Caption = "Direct vs, Indirect"
        Me.UltraTile1.Control = Me.CHART_DIRECT_VS_INDIRECT
        Me.UltraTile1.Controls.Add(Me.CHART_DIRECT_VS_INDIRECT)
        Me.UltraTile1.Name = "UltraTile1"
        Me.UltraTile1.PositionInNormalMode = New System.Drawing.Point(0, 0)
        Me.UltraTile1.TabIndex = 0
        '
        'CHART_DIRECT_VS_INDIRECT
        '
        Me.CHART_DIRECT_VS_INDIRECT.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.FunnelChart
        Me.CHART_DIRECT_VS_INDIRECT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement21.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        PaintElement21.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.CHART_DIRECT_VS_INDIRECT.Axis.PE = PaintElement21
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.ItemFormatString = ""
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.SeriesLabels.FormatString = ""
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.SeriesLabels.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Labels.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.LineThickness = 1
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.MajorGridLines.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.MinorGridLines.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.SeriesLabels.FormatString = ""
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.SeriesLabels.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Labels.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.LineThickness = 1
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.MajorGridLines.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.MinorGridLines.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_DIRECT_VS_INDIRECT.Axis.X2.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.SeriesLabels.FormatString = ""
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.SeriesLabels.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Labels.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.LineThickness = 1
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.MajorGridLines.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Margin.Near.Value = 1.8181818181818181R
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.MinorGridLines.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.TickmarkInterval = 50.0R
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.SeriesLabels.FormatString = ""
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.SeriesLabels.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Labels.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.LineThickness = 1
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.MajorGridLines.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.MinorGridLines.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.TickmarkInterval = 50.0R
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Y2.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.ItemFormatString = ""
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.SeriesLabels.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Labels.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.LineThickness = 1
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.MajorGridLines.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.MinorGridLines.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.ItemFormatString = ""
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.SeriesLabels.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Labels.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.LineThickness = 1
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.MajorGridLines.Visible = True
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.MinorGridLines.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_DIRECT_VS_INDIRECT.Axis.Z2.Visible = False
        Me.CHART_DIRECT_VS_INDIRECT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CHART_DIRECT_VS_INDIRECT.ColorModel.AlphaLevel = CType(255, Byte)
        Me.CHART_DIRECT_VS_INDIRECT.ColorModel.ColorBegin = System.Drawing.Color.Empty
        Me.CHART_DIRECT_VS_INDIRECT.ColorModel.ColorEnd = System.Drawing.Color.Empty
        Me.CHART_DIRECT_VS_INDIRECT.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomLinear
        Me.CHART_DIRECT_VS_INDIRECT.ColorModel.Scaling = Infragistics.UltraChart.Shared.Styles.ColorScaling.Normal
        Me.CHART_DIRECT_VS_INDIRECT.Effects.Effects.Add(GradientEffect11)
        Me.CHART_DIRECT_VS_INDIRECT.Location = New System.Drawing.Point(0, 18)
        Me.CHART_DIRECT_VS_INDIRECT.Name = "CHART_DIRECT_VS_INDIRECT"
        Me.CHART_DIRECT_VS_INDIRECT.Size = New System.Drawing.Size(590, 258)
        Me.CHART_DIRECT_VS_INDIRECT.TabIndex = 13
        Me.CHART_DIRECT_VS_INDIRECT.TitleBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.CHART_DIRECT_VS_INDIRECT.TitleBottom.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_DIRECT_VS_INDIRECT.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        Me.CHART_DIRECT_VS_INDIRECT.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        '
        'UltraTile2
        '
        Me.UltraTile2.Caption = "By Department"
        Me.UltraTile2.Control = Me.CHART_BY_DEPARTMENT
        Me.UltraTile2.Controls.Add(Me.CHART_BY_DEPARTMENT)
        Me.UltraTile2.Name = "UltraTile2"
        Me.UltraTile2.PositionInNormalMode = New System.Drawing.Point(1, 1)
        Me.UltraTile2.TabIndex = 1
        '
        'CHART_BY_DEPARTMENT
        '
        Me.CHART_BY_DEPARTMENT.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.BarChart
        Me.CHART_BY_DEPARTMENT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHART_BY_DEPARTMENT.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement22.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        PaintElement22.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.CHART_BY_DEPARTMENT.Axis.PE = PaintElement22
        Me.CHART_BY_DEPARTMENT.Axis.X.Extent = 16
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.ItemFormatString = "<DATA_VALUE:0>"
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Custom
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.OrientationAngle = 45
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.SeriesLabels.FormatString = ""
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Custom
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.SeriesLabels.OrientationAngle = 35
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.SeriesLabels.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_BY_DEPARTMENT.Axis.X.Labels.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.X.LineThickness = 1
        Me.CHART_BY_DEPARTMENT.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_BY_DEPARTMENT.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_BY_DEPARTMENT.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_BY_DEPARTMENT.Axis.X.MajorGridLines.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_BY_DEPARTMENT.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_BY_DEPARTMENT.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_BY_DEPARTMENT.Axis.X.MinorGridLines.Visible = False
        Me.CHART_BY_DEPARTMENT.Axis.X.TickmarkInterval = 40.0R
        Me.CHART_BY_DEPARTMENT.Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_BY_DEPARTMENT.Axis.X.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Custom
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.SeriesLabels.FormatString = ""
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Custom
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.SeriesLabels.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_BY_DEPARTMENT.Axis.X2.Labels.Visible = False
        Me.CHART_BY_DEPARTMENT.Axis.X2.LineThickness = 1
        Me.CHART_BY_DEPARTMENT.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_BY_DEPARTMENT.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_BY_DEPARTMENT.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_BY_DEPARTMENT.Axis.X2.MajorGridLines.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_BY_DEPARTMENT.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_BY_DEPARTMENT.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_BY_DEPARTMENT.Axis.X2.MinorGridLines.Visible = False
        Me.CHART_BY_DEPARTMENT.Axis.X2.TickmarkInterval = 40.0R
        Me.CHART_BY_DEPARTMENT.Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_BY_DEPARTMENT.Axis.X2.Visible = False
        Me.CHART_BY_DEPARTMENT.Axis.Y.Extent = 106
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.ItemFormatString = ""
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.SeriesLabels.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_BY_DEPARTMENT.Axis.Y.Labels.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.Y.LineThickness = 1
        Me.CHART_BY_DEPARTMENT.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_BY_DEPARTMENT.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.CHART_BY_DEPARTMENT.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_BY_DEPARTMENT.Axis.Y.MajorGridLines.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.Y.Margin.Near.Value = 1.8181818181818181R
        Me.CHART_BY_DEPARTMENT.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.CHART_BY_DEPARTMENT.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.CHART_BY_DEPARTMENT.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.CHART_BY_DEPARTMENT.Axis.Y.MinorGridLines.Visible = False
        Me.CHART_BY_DEPARTMENT.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.CHART_BY_DEPARTMENT.Axis.Y.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Custom
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.SeriesLabels.Visible = True
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.CHART_BY_DEPARTMENT.Axis.Y2.Labels.Visible = False
        Me.CHART_BY_DEPARTMENT.Axis.Y2.LineThickness = 1
    End Sub

End Class
