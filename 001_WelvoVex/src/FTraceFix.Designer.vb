<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTraceFix
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand14 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("btnRunQuery")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FTraceFix))
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PanelDetails = New Infragistics.Win.Misc.UltraPanel()
        Me.DGV_TRACEFIX_DETAILS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PanelDetailsTop = New Infragistics.Win.Misc.UltraPanel()
        Me.Btn_export_to_excel_Details = New Infragistics.Win.Misc.UltraButton()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DGV_TRACE_FIX_SUMMARY = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PanelSummary = New Infragistics.Win.Misc.UltraPanel()
        Me.tbExplanation = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraSplitter2 = New Infragistics.Win.Misc.UltraSplitter()
        Me.PanelSummaryTop = New Infragistics.Win.Misc.UltraPanel()
        Me.Btn_export_to_excel_summary = New Infragistics.Win.Misc.UltraButton()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.PanelDetails.ClientArea.SuspendLayout()
        Me.PanelDetails.SuspendLayout()
        CType(Me.DGV_TRACEFIX_DETAILS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDetailsTop.ClientArea.SuspendLayout()
        Me.PanelDetailsTop.SuspendLayout()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_TRACE_FIX_SUMMARY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSummary.ClientArea.SuspendLayout()
        Me.PanelSummary.SuspendLayout()
        CType(Me.tbExplanation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSummaryTop.ClientArea.SuspendLayout()
        Me.PanelSummaryTop.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.PanelDetails)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1180, 146)
        '
        'PanelDetails
        '
        '
        'PanelDetails.ClientArea
        '
        Me.PanelDetails.ClientArea.Controls.Add(Me.DGV_TRACEFIX_DETAILS)
        Me.PanelDetails.ClientArea.Controls.Add(Me.PanelDetailsTop)
        Me.PanelDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDetails.Location = New System.Drawing.Point(0, 0)
        Me.PanelDetails.Name = "PanelDetails"
        Me.PanelDetails.Size = New System.Drawing.Size(1180, 146)
        Me.PanelDetails.TabIndex = 4
        '
        'DGV_TRACEFIX_DETAILS
        '
        Me.DGV_TRACEFIX_DETAILS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_TRACEFIX_DETAILS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TRACEFIX_DETAILS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_TRACEFIX_DETAILS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TRACEFIX_DETAILS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_TRACEFIX_DETAILS.Location = New System.Drawing.Point(0, 38)
        Me.DGV_TRACEFIX_DETAILS.Name = "DGV_TRACEFIX_DETAILS"
        Me.DGV_TRACEFIX_DETAILS.Size = New System.Drawing.Size(1180, 108)
        Me.DGV_TRACEFIX_DETAILS.TabIndex = 4
        Me.DGV_TRACEFIX_DETAILS.Text = "Details"
        '
        'PanelDetailsTop
        '
        '
        'PanelDetailsTop.ClientArea
        '
        Me.PanelDetailsTop.ClientArea.Controls.Add(Me.Btn_export_to_excel_Details)
        Me.PanelDetailsTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDetailsTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelDetailsTop.Name = "PanelDetailsTop"
        Me.PanelDetailsTop.Size = New System.Drawing.Size(1180, 38)
        Me.PanelDetailsTop.TabIndex = 2
        '
        'Btn_export_to_excel_Details
        '
        Me.Btn_export_to_excel_Details.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.Image = Global.WelvoVex.My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel_Details.Appearance = Appearance13
        Me.Btn_export_to_excel_Details.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_export_to_excel_Details.Location = New System.Drawing.Point(1063, 9)
        Me.Btn_export_to_excel_Details.Name = "Btn_export_to_excel_Details"
        Me.Btn_export_to_excel_Details.Size = New System.Drawing.Size(111, 24)
        Me.Btn_export_to_excel_Details.TabIndex = 82
        Me.Btn_export_to_excel_Details.Text = "Export to Excel"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LabelTitulo)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label11)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1184, 55)
        Me.UltraPanel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(17, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(499, 15)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "This tool can change historical trace data. Run tests on a Pilot database first."
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.BackColor = System.Drawing.Color.Transparent
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelTitulo.Location = New System.Drawing.Point(924, 16)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.LabelTitulo.TabIndex = 115
        Me.LabelTitulo.Text = "Database:"
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(1022, 12)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(150, 28)
        Me.CMBO_DATABASES.TabIndex = 114
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label11.Location = New System.Drawing.Point(16, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 20)
        Me.Label11.TabIndex = 113
        Me.Label11.Text = "Trace Fix"
        '
        'DGV_TRACE_FIX_SUMMARY
        '
        Me.DGV_TRACE_FIX_SUMMARY.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance4.Image = Global.WelvoVex.My.Resources.Resources.run
        UltraGridColumn1.CellAppearance = Appearance4
        UltraGridColumn1.DefaultCellValue = ""
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.NullText = ""
        UltraGridColumn1.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn1.Width = 1113
        UltraGridBand14.Columns.AddRange(New Object() {UltraGridColumn1})
        UltraGridBand14.RowLayoutStyle = Infragistics.Win.UltraWinGrid.RowLayoutStyle.ColumnLayout
        Me.DGV_TRACE_FIX_SUMMARY.DisplayLayout.BandsSerializer.Add(UltraGridBand14)
        Me.DGV_TRACE_FIX_SUMMARY.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_TRACE_FIX_SUMMARY.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TRACE_FIX_SUMMARY.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TRACE_FIX_SUMMARY.Dock = System.Windows.Forms.DockStyle.Left
        Me.DGV_TRACE_FIX_SUMMARY.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_TRACE_FIX_SUMMARY.Location = New System.Drawing.Point(0, 36)
        Me.DGV_TRACE_FIX_SUMMARY.Name = "DGV_TRACE_FIX_SUMMARY"
        Me.DGV_TRACE_FIX_SUMMARY.Size = New System.Drawing.Size(876, 290)
        Me.DGV_TRACE_FIX_SUMMARY.TabIndex = 1
        Me.DGV_TRACE_FIX_SUMMARY.Text = "Summary"
        '
        'PanelSummary
        '
        Me.PanelSummary.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4Solid
        '
        'PanelSummary.ClientArea
        '
        Me.PanelSummary.ClientArea.Controls.Add(Me.tbExplanation)
        Me.PanelSummary.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.PanelSummary.ClientArea.Controls.Add(Me.UltraSplitter2)
        Me.PanelSummary.ClientArea.Controls.Add(Me.DGV_TRACE_FIX_SUMMARY)
        Me.PanelSummary.ClientArea.Controls.Add(Me.PanelSummaryTop)
        Me.PanelSummary.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSummary.Location = New System.Drawing.Point(0, 55)
        Me.PanelSummary.Name = "PanelSummary"
        Me.PanelSummary.Size = New System.Drawing.Size(1184, 328)
        Me.PanelSummary.TabIndex = 3
        '
        'tbExplanation
        '
        Me.tbExplanation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbExplanation.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbExplanation.Location = New System.Drawing.Point(882, 59)
        Me.tbExplanation.Multiline = True
        Me.tbExplanation.Name = "tbExplanation"
        Me.tbExplanation.ReadOnly = True
        Me.tbExplanation.ShowOverflowIndicator = True
        Me.tbExplanation.Size = New System.Drawing.Size(300, 267)
        Me.tbExplanation.TabIndex = 6
        '
        'UltraLabel1
        '
        Appearance14.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance14
        Me.UltraLabel1.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Rounded4Solid
        Me.UltraLabel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraLabel1.Location = New System.Drawing.Point(882, 36)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(300, 23)
        Me.UltraLabel1.TabIndex = 5
        Me.UltraLabel1.Text = "Description:"
        '
        'UltraSplitter2
        '
        Me.UltraSplitter2.Location = New System.Drawing.Point(876, 36)
        Me.UltraSplitter2.Name = "UltraSplitter2"
        Me.UltraSplitter2.RestoreExtent = 0
        Me.UltraSplitter2.Size = New System.Drawing.Size(6, 290)
        Me.UltraSplitter2.TabIndex = 4
        '
        'PanelSummaryTop
        '
        '
        'PanelSummaryTop.ClientArea
        '
        Me.PanelSummaryTop.ClientArea.Controls.Add(Me.Btn_export_to_excel_summary)
        Me.PanelSummaryTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSummaryTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelSummaryTop.Name = "PanelSummaryTop"
        Me.PanelSummaryTop.Size = New System.Drawing.Size(1182, 36)
        Me.PanelSummaryTop.TabIndex = 3
        '
        'Btn_export_to_excel_summary
        '
        Me.Btn_export_to_excel_summary.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.Image = Global.WelvoVex.My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel_summary.Appearance = Appearance8
        Me.Btn_export_to_excel_summary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_export_to_excel_summary.Location = New System.Drawing.Point(1060, 6)
        Me.Btn_export_to_excel_summary.Name = "Btn_export_to_excel_summary"
        Me.Btn_export_to_excel_summary.Size = New System.Drawing.Size(111, 24)
        Me.Btn_export_to_excel_summary.TabIndex = 81
        Me.Btn_export_to_excel_summary.Text = "Export to Excel"
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = New System.Drawing.Point(0, 383)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 241
        Me.UltraSplitter1.Size = New System.Drawing.Size(1184, 6)
        Me.UltraSplitter1.TabIndex = 5
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 389)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1184, 172)
        Me.UltraTabControl1.TabIndex = 6
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Details"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1180, 146)
        '
        'FTraceFix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1184, 561)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.PanelSummary)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 500)
        Me.Name = "FTraceFix"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trace Fix"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.PanelDetails.ClientArea.ResumeLayout(False)
        Me.PanelDetails.ResumeLayout(False)
        CType(Me.DGV_TRACEFIX_DETAILS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDetailsTop.ClientArea.ResumeLayout(False)
        Me.PanelDetailsTop.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_TRACE_FIX_SUMMARY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSummary.ClientArea.ResumeLayout(False)
        Me.PanelSummary.ClientArea.PerformLayout()
        Me.PanelSummary.ResumeLayout(False)
        CType(Me.tbExplanation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSummaryTop.ClientArea.ResumeLayout(False)
        Me.PanelSummaryTop.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label11 As Label
    Friend WithEvents LabelTitulo As Label
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents DGV_TRACE_FIX_SUMMARY As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents PanelSummary As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelDetailsTop As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelDetails As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PanelSummaryTop As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents DGV_TRACEFIX_DETAILS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents Btn_export_to_excel_summary As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_export_to_excel_Details As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As Label
    Friend WithEvents tbExplanation As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraSplitter2 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
End Class
