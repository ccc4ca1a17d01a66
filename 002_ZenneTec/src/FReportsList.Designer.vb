<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FReportsList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ReportDefinitions", -1)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportId", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsStandardReport")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Folder")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Title")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportTypeStr")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VerticalAnalysisBaseAccId")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VerticalAnalysisBaseAccDesc")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastModified")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastModifiedBy")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalNumberOfLines")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsAlreadyAssignedToCurrentUser")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Lines")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("btn_LoadSelectedReport", 0)
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.PanelReportList = New Infragistics.Win.Misc.UltraPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TbQuickFilter = New System.Windows.Forms.TextBox()
        Me.Btn_Export_Rpt_List = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_DUPLICATE_SELECTED_REPORT = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_REPORT_ROWS = New System.Windows.Forms.Label()
        Me.Btn_DELETE_SELECTED_REPORT = New Infragistics.Win.Misc.UltraButton()
        Me.DGV_REPORTS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TorsatraFinancialReportListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ReportDefinitionsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.PanelReportList.ClientArea.SuspendLayout()
        Me.PanelReportList.SuspendLayout()
        CType(Me.DGV_REPORTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TorsatraFinancialReportListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportDefinitionsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelReportList
        '
        '
        'PanelReportList.ClientArea
        '
        Me.PanelReportList.ClientArea.Controls.Add(Me.Label1)
        Me.PanelReportList.ClientArea.Controls.Add(Me.TbQuickFilter)
        Me.PanelReportList.ClientArea.Controls.Add(Me.Btn_Export_Rpt_List)
        Me.PanelReportList.ClientArea.Controls.Add(Me.Btn_DUPLICATE_SELECTED_REPORT)
        Me.PanelReportList.ClientArea.Controls.Add(Me.LBL_REPORT_ROWS)
        Me.PanelReportList.ClientArea.Controls.Add(Me.Btn_DELETE_SELECTED_REPORT)
        Me.PanelReportList.ClientArea.Controls.Add(Me.DGV_REPORTS)
        Me.PanelReportList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelReportList.Location = New System.Drawing.Point(0, 0)
        Me.PanelReportList.Name = "PanelReportList"
        Me.PanelReportList.Size = New System.Drawing.Size(1084, 407)
        Me.PanelReportList.TabIndex = 2
        Me.PanelReportList.UseAppStyling = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Quick filter"
        '
        'TbQuickFilter
        '
        Me.TbQuickFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TbQuickFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbQuickFilter.Location = New System.Drawing.Point(75, 47)
        Me.TbQuickFilter.Name = "TbQuickFilter"
        Me.TbQuickFilter.Size = New System.Drawing.Size(323, 26)
        Me.InboxControlStyler1.SetStyleSettings(Me.TbQuickFilter, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.TbQuickFilter.TabIndex = 7
        '
        'Btn_Export_Rpt_List
        '
        Me.Btn_Export_Rpt_List.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance176.Image = My.Resources.Resources.eb_Export
        Me.Btn_Export_Rpt_List.Appearance = Appearance176
        Me.Btn_Export_Rpt_List.ImageSize = New System.Drawing.Size(18, 18)
        Me.Btn_Export_Rpt_List.Location = New System.Drawing.Point(1042, 43)
        Me.Btn_Export_Rpt_List.Name = "Btn_Export_Rpt_List"
        Me.Btn_Export_Rpt_List.Size = New System.Drawing.Size(30, 30)
        Me.Btn_Export_Rpt_List.TabIndex = 6
        '
        'Btn_DUPLICATE_SELECTED_REPORT
        '
        Me.Btn_DUPLICATE_SELECTED_REPORT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.Image = My.Resources.Resources.eb_Duplicate_Report
        Me.Btn_DUPLICATE_SELECTED_REPORT.Appearance = Appearance9
        Me.Btn_DUPLICATE_SELECTED_REPORT.ImageSize = New System.Drawing.Size(18, 18)
        Me.Btn_DUPLICATE_SELECTED_REPORT.Location = New System.Drawing.Point(868, 43)
        Me.Btn_DUPLICATE_SELECTED_REPORT.Name = "Btn_DUPLICATE_SELECTED_REPORT"
        Me.Btn_DUPLICATE_SELECTED_REPORT.Size = New System.Drawing.Size(168, 30)
        Me.Btn_DUPLICATE_SELECTED_REPORT.TabIndex = 5
        Me.Btn_DUPLICATE_SELECTED_REPORT.Text = "Duplicate Selected Report"
        '
        'LBL_REPORT_ROWS
        '
        Me.LBL_REPORT_ROWS.AutoSize = True
        Me.LBL_REPORT_ROWS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_REPORT_ROWS.Location = New System.Drawing.Point(412, 9)
        Me.LBL_REPORT_ROWS.Name = "LBL_REPORT_ROWS"
        Me.LBL_REPORT_ROWS.Size = New System.Drawing.Size(150, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_REPORT_ROWS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_REPORT_ROWS.TabIndex = 4
        Me.LBL_REPORT_ROWS.Text = "Available Reports"
        '
        'Btn_DELETE_SELECTED_REPORT
        '
        Me.Btn_DELETE_SELECTED_REPORT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = My.Resources.Resources.eb_Report_Delete2
        Me.Btn_DELETE_SELECTED_REPORT.Appearance = Appearance2
        Me.Btn_DELETE_SELECTED_REPORT.ImageSize = New System.Drawing.Size(18, 18)
        Me.Btn_DELETE_SELECTED_REPORT.Location = New System.Drawing.Point(711, 43)
        Me.Btn_DELETE_SELECTED_REPORT.Name = "Btn_DELETE_SELECTED_REPORT"
        Me.Btn_DELETE_SELECTED_REPORT.Size = New System.Drawing.Size(151, 30)
        Me.Btn_DELETE_SELECTED_REPORT.TabIndex = 2
        Me.Btn_DELETE_SELECTED_REPORT.Text = "Delete Selected Report"
        '
        'DGV_REPORTS
        '
        Me.DGV_REPORTS.DataMember = "ReportDefinitions"
        Me.DGV_REPORTS.DataSource = Me.TorsatraFinancialReportListBindingSource
        Me.DGV_REPORTS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn4.Header.VisiblePosition = 1
        UltraGridColumn4.Width = 131
        UltraGridColumn8.Header.VisiblePosition = 2
        UltraGridColumn8.Width = 106
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 139
        UltraGridColumn11.Header.VisiblePosition = 5
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 49
        UltraGridColumn2.Header.VisiblePosition = 3
        UltraGridColumn2.Width = 207
        UltraGridColumn6.Header.Caption = "Type"
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn6.Width = 128
        UltraGridColumn18.Header.VisiblePosition = 7
        UltraGridColumn18.Hidden = True
        UltraGridColumn18.Width = 98
        UltraGridColumn22.Header.Caption = "Vert Analysis Acc"
        UltraGridColumn22.Header.VisiblePosition = 8
        UltraGridColumn22.Width = 138
        UltraGridColumn5.Format = "d"
        UltraGridColumn5.Header.Caption = "Last Modified"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 101
        UltraGridColumn14.Header.VisiblePosition = 9
        UltraGridColumn14.Hidden = True
        UltraGridColumn14.Width = 84
        Appearance1.TextHAlignAsString = "Right"
        UltraGridColumn24.CellAppearance = Appearance1
        UltraGridColumn24.Header.Caption = "Lines"
        UltraGridColumn24.Header.VisiblePosition = 10
        UltraGridColumn24.Width = 61
        UltraGridColumn25.Header.VisiblePosition = 11
        UltraGridColumn25.Hidden = True
        UltraGridColumn25.Width = 197
        UltraGridColumn13.Header.VisiblePosition = 13
        UltraGridColumn7.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance177.TextHAlignAsString = "Center"
        UltraGridColumn7.CellAppearance = Appearance177
        Appearance3.Image = My.Resources.Resources.eb_Edit
        UltraGridColumn7.CellButtonAppearance = Appearance3
        Appearance4.TextHAlignAsString = "Center"
        UltraGridColumn7.Header.Appearance = Appearance4
        UltraGridColumn7.Header.Caption = "Edit"
        UltraGridColumn7.Header.VisiblePosition = 12
        UltraGridColumn7.NullText = "Edit"
        UltraGridColumn7.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn7.Width = 73
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn4, UltraGridColumn8, UltraGridColumn1, UltraGridColumn11, UltraGridColumn2, UltraGridColumn6, UltraGridColumn18, UltraGridColumn22, UltraGridColumn5, UltraGridColumn14, UltraGridColumn24, UltraGridColumn25, UltraGridColumn13, UltraGridColumn7})
        Me.DGV_REPORTS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_REPORTS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.DGV_REPORTS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_REPORTS.DisplayLayout.MaxBandDepth = 1
        Me.DGV_REPORTS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_REPORTS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_REPORTS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_REPORTS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_REPORTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_REPORTS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_REPORTS.DisplayLayout.Override.CellAppearance = Appearance8
        Me.DGV_REPORTS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_REPORTS.DisplayLayout.Override.CellPadding = 0
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.DGV_REPORTS.DisplayLayout.Override.GroupByRowAppearance = Appearance16
        Me.DGV_REPORTS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_REPORTS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_REPORTS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_REPORTS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_REPORTS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_REPORTS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DGV_REPORTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_REPORTS.Location = New System.Drawing.Point(0, 93)
        Me.DGV_REPORTS.Name = "DGV_REPORTS"
        Me.DGV_REPORTS.Size = New System.Drawing.Size(1084, 314)
        Me.DGV_REPORTS.TabIndex = 0
        Me.DGV_REPORTS.Text = "Report List"
        '
        'TorsatraFinancialReportListBindingSource
        '
        Me.TorsatraFinancialReportListBindingSource.DataSource = GetType(BravoBex.FinBoard.TorsatraFinancialReportsCollection)
        '
        'ReportDefinitionsBindingSource
        '
        Me.ReportDefinitionsBindingSource.DataMember = "ReportDefinitions"
        Me.ReportDefinitionsBindingSource.DataSource = Me.TorsatraFinancialReportListBindingSource
        '
        'FReportsList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1084, 407)
        Me.Controls.Add(Me.PanelReportList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FReportsList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Reports List"
        Me.PanelReportList.ClientArea.ResumeLayout(False)
        Me.PanelReportList.ClientArea.PerformLayout()
        Me.PanelReportList.ResumeLayout(False)
        CType(Me.DGV_REPORTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TorsatraFinancialReportListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportDefinitionsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelReportList As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Btn_Export_Rpt_List As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_DUPLICATE_SELECTED_REPORT As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LBL_REPORT_ROWS As Label
    Friend WithEvents Btn_DELETE_SELECTED_REPORT As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DGV_REPORTS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ReportDefinitionsBindingSource As BindingSource
    Friend WithEvents TorsatraFinancialReportListBindingSource As BindingSource
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents Label1 As Label
    Friend WithEvents TbQuickFilter As TextBox
End Class
