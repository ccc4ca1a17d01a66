Imports Infragistics.Win.UltraWinTabControl

Partial Class FLaborTickets
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()

        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand16 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("EFF_BY_DPT_BY_EMPL", -1)
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Department")
        Dim UltraGridColumn79 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Employee")
        Dim UltraGridColumn80 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Period")
        Dim UltraGridColumn81 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SETUP_EFF")
        Dim UltraGridColumn82 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RUN_EFF")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ReportDataSource2 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand17 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("DGV_LT_FIELDS_DEF", -1)
        Dim UltraGridColumn83 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FIELD_NAME")
        Dim UltraGridColumn84 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FIELD_LABEL")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FIELD_DEFINITION")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Exports to Excel all the data displayed in the Labor Analysis grid", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Generates a quick report with the data displayed in the Labor Analysis grid", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Generates a quick chart using groups within the Labor Analysis grid. Select Total Dollars or Total Hours.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        '
        'CHK_BY_EMPL
        '
        Me.CHK_BY_EMPL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHK_BY_EMPL.AutoSize = True
        Me.CHK_BY_EMPL.Location = New System.Drawing.Point(856, 16)
        Me.CHK_BY_EMPL.Name = "CHK_BY_EMPL"
        Me.CHK_BY_EMPL.Size = New System.Drawing.Size(124, 17)
        Me.CHK_BY_EMPL.TabIndex = 23
        Me.CHK_BY_EMPL.Text = "Details by Employee"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(780, 32)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Note: This report is based on the visible (filtered) Labor Tickets from the Labo" & _
    "r Analysis tab.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OutlierTickets can be manually excluded by checking the Skip check-b" & _
    "ox (column) with the main grid." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(1014, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Save as:"
        '
        'Btn_Excel
        '
        Me.Btn_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance40.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Excel.Appearance = Appearance40
        Me.Btn_Excel.Location = New System.Drawing.Point(1137, 12)
        Me.Btn_Excel.Name = "Btn_Excel"
        Me.Btn_Excel.Size = New System.Drawing.Size(62, 23)
        Me.Btn_Excel.TabIndex = 20
        Me.Btn_Excel.Text = "Excel"
        '
        'Btn_PDF
        '
        Me.Btn_PDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.Image = My.Resources.Resources.PDF
        Me.Btn_PDF.Appearance = Appearance13
        Me.Btn_PDF.Location = New System.Drawing.Point(1069, 12)
        Me.Btn_PDF.Name = "Btn_PDF"
        Me.Btn_PDF.Size = New System.Drawing.Size(62, 23)
        Me.Btn_PDF.TabIndex = 19
        Me.Btn_PDF.Text = "PDF"
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ReportDataSource1.Name = "DataSet1"
        ReportDataSource1.Value = Nothing
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "WelvoVex.Report1.rdlc"
        Me.ReportViewer1.Location = New System.Drawing.Point(3, 51)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ServerReport.BearerToken = Nothing
        Me.ReportViewer1.ShowBackButton = False
        Me.ReportViewer1.ShowContextMenu = False
        Me.ReportViewer1.ShowCredentialPrompts = False
        Me.ReportViewer1.ShowDocumentMapButton = False
        Me.ReportViewer1.ShowFindControls = False
        Me.ReportViewer1.ShowPageNavigationControls = False
        Me.ReportViewer1.ShowParameterPrompts = False
        Me.ReportViewer1.ShowPromptAreaButton = False
        Me.ReportViewer1.ShowRefreshButton = False
        Me.ReportViewer1.ShowStopButton = False
        Me.ReportViewer1.Size = New System.Drawing.Size(1204, 529)
        Me.ReportViewer1.TabIndex = 0
        '
        'EFF_BY_DPT_BY_EMPL
        '
        Me.EFF_BY_DPT_BY_EMPL.CalcManager = Me.UltraCalcManager1
        Me.EFF_BY_DPT_BY_EMPL.DataSource = Me.EFF_BY_DPT_BY_EMPLBindingSource
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Appearance = Appearance15
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn78.Header.VisiblePosition = 0
        UltraGridColumn78.Width = 121
        UltraGridColumn79.Header.VisiblePosition = 1
        UltraGridColumn79.Width = 119
        UltraGridColumn80.Header.VisiblePosition = 2
        UltraGridColumn80.Width = 84
        UltraGridColumn81.Header.VisiblePosition = 3
        UltraGridColumn81.Width = 124
        UltraGridColumn82.Header.VisiblePosition = 4
        UltraGridColumn82.Width = 107
        UltraGridBand16.Columns.AddRange(New Object() {UltraGridColumn78, UltraGridColumn79, UltraGridColumn80, UltraGridColumn81, UltraGridColumn82})
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.BandsSerializer.Add(UltraGridBand16)
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.MaxColScrollRegions = 1
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.CellAppearance = Appearance22
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.RowAppearance = Appearance25
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.EFF_BY_DPT_BY_EMPL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.EFF_BY_DPT_BY_EMPL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EFF_BY_DPT_BY_EMPL.Location = New System.Drawing.Point(4, 52)
        Me.EFF_BY_DPT_BY_EMPL.Name = "EFF_BY_DPT_BY_EMPL"
        Me.EFF_BY_DPT_BY_EMPL.Size = New System.Drawing.Size(557, 144)
        Me.EFF_BY_DPT_BY_EMPL.TabIndex = 1
        Me.EFF_BY_DPT_BY_EMPL.Text = "Efficiency by Department by Employee"
        '
        'EFF_BY_DPT_BY_EMPLBindingSource
        '
        Me.EFF_BY_DPT_BY_EMPLBindingSource.DataMember = "EFF_BY_DPT_BY_EMPL"
        Me.EFF_BY_DPT_BY_EMPLBindingSource.DataSource = Me.DsLaborTickets
        '
        'Btn_export_SmallGrid
        '
        Appearance27.Image = My.Resources.Resources.ExcelExport
        Me.Btn_export_SmallGrid.Appearance = Appearance27
        Me.Btn_export_SmallGrid.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_export_SmallGrid.Location = New System.Drawing.Point(567, 52)
        Me.Btn_export_SmallGrid.Name = "Btn_export_SmallGrid"
        Me.Btn_export_SmallGrid.Size = New System.Drawing.Size(100, 50)
        Me.Btn_export_SmallGrid.TabIndex = 83
        Me.Btn_export_SmallGrid.Text = "Export to Excel"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.Label12)
        Me.UltraTabPageControl7.Controls.Add(Me.Label9)
        Me.UltraTabPageControl7.Controls.Add(Me.buttonExcelEmployeeReport)
        Me.UltraTabPageControl7.Controls.Add(Me.buttonPDFEmployeeReport)
        Me.UltraTabPageControl7.Controls.Add(Me.reportViewerEmployee)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(1210, 583)
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(11, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(777, 23)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Use the Employee drop-down list to select the desired Employee Id."
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(1014, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Save as:"
        '
        'buttonExcelEmployeeReport
        '
        Me.buttonExcelEmployeeReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance28.Image = My.Resources.Resources.ExcelExport
        Me.buttonExcelEmployeeReport.Appearance = Appearance28
        Me.buttonExcelEmployeeReport.Location = New System.Drawing.Point(1137, 12)
        Me.buttonExcelEmployeeReport.Name = "buttonExcelEmployeeReport"
        Me.buttonExcelEmployeeReport.Size = New System.Drawing.Size(62, 23)
        Me.buttonExcelEmployeeReport.TabIndex = 24
        Me.buttonExcelEmployeeReport.Text = "Excel"
        '
        'buttonPDFEmployeeReport
        '
        Me.buttonPDFEmployeeReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance29.Image = My.Resources.Resources.PDF
        Me.buttonPDFEmployeeReport.Appearance = Appearance29
        Me.buttonPDFEmployeeReport.Location = New System.Drawing.Point(1069, 12)
        Me.buttonPDFEmployeeReport.Name = "buttonPDFEmployeeReport"
        Me.buttonPDFEmployeeReport.Size = New System.Drawing.Size(62, 23)
        Me.buttonPDFEmployeeReport.TabIndex = 23
        Me.buttonPDFEmployeeReport.Text = "PDF"
        '
        'reportViewerEmployee
        '
        Me.reportViewerEmployee.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ReportDataSource2.Name = "DataSet1"
        ReportDataSource2.Value = Nothing
        Me.reportViewerEmployee.LocalReport.DataSources.Add(ReportDataSource2)
        Me.reportViewerEmployee.LocalReport.ReportEmbeddedResource = "WelvoVex.Report1.rdlc"
        Me.reportViewerEmployee.Location = New System.Drawing.Point(3, 51)
        Me.reportViewerEmployee.Name = "reportViewerEmployee"
        Me.reportViewerEmployee.ServerReport.BearerToken = Nothing
        Me.reportViewerEmployee.ShowBackButton = False
        Me.reportViewerEmployee.ShowContextMenu = False
        Me.reportViewerEmployee.ShowCredentialPrompts = False
        Me.reportViewerEmployee.ShowDocumentMapButton = False
        Me.reportViewerEmployee.ShowFindControls = False
        Me.reportViewerEmployee.ShowPageNavigationControls = False
        Me.reportViewerEmployee.ShowParameterPrompts = False
        Me.reportViewerEmployee.ShowPromptAreaButton = False
        Me.reportViewerEmployee.ShowRefreshButton = False
        Me.reportViewerEmployee.ShowStopButton = False
        Me.reportViewerEmployee.Size = New System.Drawing.Size(1204, 529)
        Me.reportViewerEmployee.TabIndex = 22
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraTextEditor1)
        Me.UltraTabPageControl1.Controls.Add(Me.Label4)
        Me.UltraTabPageControl1.Controls.Add(Me.BtnSaveFieldDef)
        Me.UltraTabPageControl1.Controls.Add(Me.Btn_Refresh_Field_List)
        Me.UltraTabPageControl1.Controls.Add(Me.DGV_LT_FIELDS_DEF)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1210, 583)
        '
        'UltraTextEditor1
        '
        Me.UltraTextEditor1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraTextEditor1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DGV_LT_FIELDS_DEFBindingSource, "FIELD_DEFINITION", True))
        Me.UltraTextEditor1.Location = New System.Drawing.Point(451, 56)
        Me.UltraTextEditor1.Multiline = True
        Me.UltraTextEditor1.Name = "UltraTextEditor1"
        Me.UltraTextEditor1.ShowOverflowIndicator = True
        Me.UltraTextEditor1.Size = New System.Drawing.Size(704, 536)
        Me.UltraTextEditor1.TabIndex = 86
        '
        'DGV_LT_FIELDS_DEFBindingSource
        '
        Me.DGV_LT_FIELDS_DEFBindingSource.DataMember = "DGV_LT_FIELDS_DEF"
        Me.DGV_LT_FIELDS_DEFBindingSource.DataSource = Me.DsLaborTickets
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(448, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(149, 13)
        Me.Label4.TabIndex = 85
        Me.Label4.Text = "Definition for the selected field"
        '
        'BtnSaveFieldDef
        '
        Appearance30.Image = My.Resources.Resources.Refresh
        Me.BtnSaveFieldDef.Appearance = Appearance30
        Me.BtnSaveFieldDef.Location = New System.Drawing.Point(301, 13)
        Me.BtnSaveFieldDef.Name = "BtnSaveFieldDef"
        Me.BtnSaveFieldDef.Size = New System.Drawing.Size(141, 37)
        Me.BtnSaveFieldDef.TabIndex = 83
        Me.BtnSaveFieldDef.Text = "Save New Definitions"
        '
        'Btn_Refresh_Field_List
        '
        Appearance31.Image = My.Resources.Resources.Refresh
        Me.Btn_Refresh_Field_List.Appearance = Appearance31
        Me.Btn_Refresh_Field_List.Location = New System.Drawing.Point(12, 13)
        Me.Btn_Refresh_Field_List.Name = "Btn_Refresh_Field_List"
        Me.Btn_Refresh_Field_List.Size = New System.Drawing.Size(141, 37)
        Me.Btn_Refresh_Field_List.TabIndex = 82
        Me.Btn_Refresh_Field_List.Text = "Refresh field List"
        '
        'DGV_LT_FIELDS_DEF
        '
        Me.DGV_LT_FIELDS_DEF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGV_LT_FIELDS_DEF.CalcManager = Me.UltraCalcManager1
        Me.DGV_LT_FIELDS_DEF.DataSource = Me.DGV_LT_FIELDS_DEFBindingSource
        Me.DGV_LT_FIELDS_DEF.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn83.Header.VisiblePosition = 0
        UltraGridColumn83.Width = 124
        UltraGridColumn84.Header.VisiblePosition = 1
        UltraGridColumn84.Width = 126
        UltraGridColumn34.Header.VisiblePosition = 2
        UltraGridColumn34.Width = 162
        UltraGridBand17.Columns.AddRange(New Object() {UltraGridColumn83, UltraGridColumn84, UltraGridColumn34})
        Me.DGV_LT_FIELDS_DEF.DisplayLayout.BandsSerializer.Add(UltraGridBand17)
        Me.DGV_LT_FIELDS_DEF.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_LT_FIELDS_DEF.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_LT_FIELDS_DEF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_LT_FIELDS_DEF.Location = New System.Drawing.Point(12, 56)
        Me.DGV_LT_FIELDS_DEF.Name = "DGV_LT_FIELDS_DEF"
        Me.DGV_LT_FIELDS_DEF.Size = New System.Drawing.Size(433, 536)
        Me.DGV_LT_FIELDS_DEF.TabIndex = 0
        '
        'DT_START
        '
        Appearance32.FontData.SizeInPoints = 9.0!
        Appearance32.TextHAlignAsString = "Center"
        Me.DT_START.Appearance = Appearance32
        Me.DT_START.AutoSize = False
        Me.DT_START.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.DT_START.Location = New System.Drawing.Point(94, 67)
        Me.DT_START.Name = "DT_START"
        Me.DT_START.Size = New System.Drawing.Size(141, 25)
        Me.DT_START.TabIndex = 3
        '
        'DT_END
        '
        Appearance33.FontData.SizeInPoints = 9.0!
        Appearance33.TextHAlignAsString = "Center"
        Me.DT_END.Appearance = Appearance33
        Me.DT_END.AutoSize = False
        Me.DT_END.DateTime = New Date(2011, 9, 12, 0, 0, 0, 0)
        Me.DT_END.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.DT_END.Location = New System.Drawing.Point(94, 98)
        Me.DT_END.Name = "DT_END"
        Me.DT_END.Size = New System.Drawing.Size(141, 25)
        Me.DT_END.TabIndex = 4
        Me.DT_END.Value = New Date(2011, 9, 12, 0, 0, 0, 0)
        '
        'Btn_export_to_excel
        '
        Appearance34.Image = My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel.Appearance = Appearance34
        Me.Btn_export_to_excel.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_export_to_excel.Location = New System.Drawing.Point(449, 67)
        Me.Btn_export_to_excel.Name = "Btn_export_to_excel"
        Me.Btn_export_to_excel.Size = New System.Drawing.Size(90, 56)
        Me.Btn_export_to_excel.TabIndex = 82
        Me.Btn_export_to_excel.Text = "Export to Excel"
        UltraToolTipInfo6.ToolTipText = "Exports to Excel all the data displayed in the Labor Analysis grid"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_export_to_excel, UltraToolTipInfo6)
        '
        'Btn_Refresh
        '
        Appearance35.Image = My.Resources.Resources.Refresh
        Me.Btn_Refresh.Appearance = Appearance35
        Me.Btn_Refresh.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_Refresh.Location = New System.Drawing.Point(256, 67)
        Me.Btn_Refresh.Name = "Btn_Refresh"
        Me.Btn_Refresh.Size = New System.Drawing.Size(90, 56)
        Me.Btn_Refresh.TabIndex = 81
        Me.Btn_Refresh.Text = "Refresh"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "Trx Start date:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 85
        Me.Label2.Text = "Trx End date:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label3.Location = New System.Drawing.Point(386, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 20)
        Me.Label3.TabIndex = 86
        Me.Label3.Text = "Labor Analytics"
        '
        'Lbl_HOURS_WORKED_SUMMARY
        '
        Me.Lbl_HOURS_WORKED_SUMMARY.AutoSize = True
        Me.Lbl_HOURS_WORKED_SUMMARY.Location = New System.Drawing.Point(943, 83)
        Me.Lbl_HOURS_WORKED_SUMMARY.Name = "Lbl_HOURS_WORKED_SUMMARY"
        Me.Lbl_HOURS_WORKED_SUMMARY.Size = New System.Drawing.Size(94, 13)
        Me.Lbl_HOURS_WORKED_SUMMARY.TabIndex = 87
        Me.Lbl_HOURS_WORKED_SUMMARY.Text = "Total Hrs Worked:"
        '
        'Lbl_TOT_LABOR_COST
        '
        Me.Lbl_TOT_LABOR_COST.AutoSize = True
        Me.Lbl_TOT_LABOR_COST.Location = New System.Drawing.Point(961, 103)
        Me.Lbl_TOT_LABOR_COST.Name = "Lbl_TOT_LABOR_COST"
        Me.Lbl_TOT_LABOR_COST.Size = New System.Drawing.Size(76, 13)
        Me.Lbl_TOT_LABOR_COST.TabIndex = 89
        Me.Lbl_TOT_LABOR_COST.Text = "Total Labor $: "
        '
        'TAB_CONTROL
        '
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl2)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl3)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl4)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl1)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl5)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl6)
        Me.TAB_CONTROL.Controls.Add(Me.UltraTabPageControl7)
        Me.TAB_CONTROL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CONTROL.Location = New System.Drawing.Point(0, 136)
        Me.TAB_CONTROL.Name = "TAB_CONTROL"
        Me.TAB_CONTROL.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TAB_CONTROL.Size = New System.Drawing.Size(1212, 606)
        Me.TAB_CONTROL.TabIndex = 93
        UltraTab1.Key = "Labor Analysis"
        UltraTab1.TabPage = Me.UltraTabPageControl4
        UltraTab1.Text = "Labor Analysis"
        UltraTab2.Key = "Dashboard"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Dashboard"
        UltraTab4.Key = "Utilization by Department"
        UltraTab4.TabPage = Me.UltraTabPageControl3
        UltraTab4.Text = "Utilization by Department"
        UltraTab3.Key = "Indirect Labor by Category"
        UltraTab3.TabPage = Me.UltraTabPageControl6
        UltraTab3.Text = "Indirect Labor by Category"
        UltraTab7.Key = "Efficiency Analysis"
        UltraTab7.TabPage = Me.UltraTabPageControl5
        UltraTab7.Text = "Efficiency Analysis"
        UltraTab5.Key = "Employee Summary"
        UltraTab5.TabPage = Me.UltraTabPageControl7
        UltraTab5.Text = "Employee Summary"
        UltraTab6.Key = "Fields Definitions Maintenance"
        UltraTab6.TabPage = Me.UltraTabPageControl1
        UltraTab6.Text = "Fields Definitions Maintenance"
        Me.TAB_CONTROL.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab4, UltraTab3, UltraTab7, UltraTab5, UltraTab6})
        Me.TAB_CONTROL.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1210, 583)
        '
        'LBL_TOT_LT
        '
        Me.LBL_TOT_LT.AutoSize = True
        Me.LBL_TOT_LT.Location = New System.Drawing.Point(253, 10)
        Me.LBL_TOT_LT.Name = "LBL_TOT_LT"
        Me.LBL_TOT_LT.Size = New System.Drawing.Size(73, 13)
        Me.LBL_TOT_LT.TabIndex = 95
        Me.LBL_TOT_LT.Text = "LBL_TOT_LT"
        Me.LBL_TOT_LT.Visible = False
        '
        'PA_SAVE_LAYOUTS
        '
        Me.PA_SAVE_LAYOUTS.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
        '
        'PA_SAVE_LAYOUTS.ClientArea
        '
        Me.PA_SAVE_LAYOUTS.ClientArea.Controls.Add(Me.Btn_Load_Layout)
        Me.PA_SAVE_LAYOUTS.ClientArea.Controls.Add(Me.Btn_Save_Layout)
        Me.PA_SAVE_LAYOUTS.Location = New System.Drawing.Point(834, 68)
        Me.PA_SAVE_LAYOUTS.Name = "PA_SAVE_LAYOUTS"
        Me.PA_SAVE_LAYOUTS.Size = New System.Drawing.Size(83, 56)
        Me.PA_SAVE_LAYOUTS.TabIndex = 96
        '
        'Btn_Load_Layout
        '
        Me.Btn_Load_Layout.Location = New System.Drawing.Point(9, 6)
        Me.Btn_Load_Layout.Name = "Btn_Load_Layout"
        Me.Btn_Load_Layout.Size = New System.Drawing.Size(60, 19)
        Me.Btn_Load_Layout.TabIndex = 2
        Me.Btn_Load_Layout.Text = "Load"
        '
        'Btn_Save_Layout
        '
        Me.Btn_Save_Layout.Location = New System.Drawing.Point(9, 28)
        Me.Btn_Save_Layout.Name = "Btn_Save_Layout"
        Me.Btn_Save_Layout.Size = New System.Drawing.Size(60, 19)
        Me.Btn_Save_Layout.TabIndex = 1
        Me.Btn_Save_Layout.Text = "Save"
        '
        'OP_Private_or_Shared
        '
        Me.OP_Private_or_Shared.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.OP_Private_or_Shared.CheckedIndex = 1
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = "Private"
        ValueListItem1.DisplayText = "Private"
        ValueListItem2.DataValue = "Shared"
        ValueListItem2.DisplayText = "Shared"
        Me.OP_Private_or_Shared.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.OP_Private_or_Shared.ItemSpacingVertical = 5
        Me.OP_Private_or_Shared.Location = New System.Drawing.Point(576, 8)
        Me.OP_Private_or_Shared.Name = "OP_Private_or_Shared"
        Me.OP_Private_or_Shared.Size = New System.Drawing.Size(59, 41)
        Me.OP_Private_or_Shared.TabIndex = 0
        Me.OP_Private_or_Shared.Text = "Shared"
        Me.OP_Private_or_Shared.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(842, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 97
        Me.Label5.Text = "Smart Views"
        '
        'BtnQuickPrint
        '
        Appearance43.Image = My.Resources.Resources.Printer
        Me.BtnQuickPrint.Appearance = Appearance43
        Me.BtnQuickPrint.ImageSize = New System.Drawing.Size(30, 30)
        Me.BtnQuickPrint.Location = New System.Drawing.Point(545, 67)
        Me.BtnQuickPrint.Name = "BtnQuickPrint"
        Me.BtnQuickPrint.Size = New System.Drawing.Size(90, 56)
        Me.BtnQuickPrint.TabIndex = 98
        Me.BtnQuickPrint.Text = "Quick Print"
        UltraToolTipInfo7.ToolTipText = "Generates a quick report with the data displayed in the Labor Analysis grid"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnQuickPrint, UltraToolTipInfo7)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 60000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 1
        '
        'BtnChatIt
        '
        Appearance44.Image = My.Resources.Resources.ChartIt
        Me.BtnChatIt.Appearance = Appearance44
        Me.BtnChatIt.ImageSize = New System.Drawing.Size(30, 30)
        Me.BtnChatIt.Location = New System.Drawing.Point(641, 67)
        Me.BtnChatIt.Name = "BtnChatIt"
        Me.BtnChatIt.Size = New System.Drawing.Size(106, 56)
        Me.BtnChatIt.TabIndex = 116
        Me.BtnChatIt.Text = "Dashboard"
        UltraToolTipInfo8.ToolTipText = "Generates a quick chart using groups within the Labor Analysis grid. Select Tota" & _
    "l Dollars or Total Hours."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnChatIt, UltraToolTipInfo8)
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LblSite)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CMBO_SITE)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LabelTitulo)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.comboEmployee)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.lblEmployee)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnClearFilters)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.OP_CHART_IT)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnChatIt)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_IGNORE_DATES)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.lblWorkOrder)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.TB_WO)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_Refresh)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.DT_START)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.OP_Private_or_Shared)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnQuickPrint)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.DT_END)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_export_to_excel)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.PA_SAVE_LAYOUTS)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LBL_TOT_LT)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label2)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label3)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Lbl_TOT_LABOR_COST)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Lbl_HOURS_WORKED_SUMMARY)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1212, 136)
        Me.UltraPanel1.TabIndex = 113
        '
        'LblSite
        '
        Me.LblSite.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblSite.AutoSize = True
        Me.LblSite.BackColor = System.Drawing.Color.Transparent
        Me.LblSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSite.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblSite.Location = New System.Drawing.Point(993, 51)
        Me.LblSite.Name = "LblSite"
        Me.LblSite.Size = New System.Drawing.Size(67, 20)
        Me.LblSite.TabIndex = 126
        Me.LblSite.Text = "Site Id:"
        '
    End Sub

End Class
