<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Dashboard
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Dashboard))
        Me.Btn_Refresh_Document_List = New Infragistics.Win.Misc.UltraButton()
        Me.BtnExport = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.TopPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.PanelParam = New Infragistics.Win.Misc.UltraPanel()
        Me.OP_ExportAs = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.CMBO_REPORTS = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.TopPanel.ClientArea.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelParam.SuspendLayout()
        CType(Me.OP_ExportAs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_REPORTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Refresh_Document_List
        '
        Me.Btn_Refresh_Document_List.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_Refresh_Document_List.Location = New System.Drawing.Point(582, 34)
        Me.Btn_Refresh_Document_List.Name = "Btn_Refresh_Document_List"
        Me.Btn_Refresh_Document_List.Size = New System.Drawing.Size(107, 48)
        Me.Btn_Refresh_Document_List.TabIndex = 0
        Me.Btn_Refresh_Document_List.Text = "Refresh"
        '
        'BtnExport
        '
        Me.BtnExport.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnExport.Location = New System.Drawing.Point(801, 34)
        Me.BtnExport.Name = "BtnExport"
        Me.BtnExport.Size = New System.Drawing.Size(107, 48)
        Me.BtnExport.TabIndex = 10
        Me.BtnExport.Text = "Export"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(17, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Report:"
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 104)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ServerReport.BearerToken = Nothing
        Me.ReportViewer1.ShowBackButton = False
        Me.ReportViewer1.ShowCredentialPrompts = False
        Me.ReportViewer1.ShowDocumentMapButton = False
        Me.ReportViewer1.ShowParameterPrompts = False
        Me.ReportViewer1.ShowPromptAreaButton = False
        Me.ReportViewer1.ShowRefreshButton = False
        Me.ReportViewer1.ShowStopButton = False
        Me.ReportViewer1.Size = New System.Drawing.Size(1184, 558)
        Me.ReportViewer1.TabIndex = 29
        '
        'TopPanel
        '
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TopPanel.Appearance = Appearance2
        Me.TopPanel.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        '
        'TopPanel.ClientArea
        '
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelTitulo)
        Me.TopPanel.ClientArea.Controls.Add(Me.PanelParam)
        Me.TopPanel.ClientArea.Controls.Add(Me.OP_ExportAs)
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_REPORTS)
        Me.TopPanel.ClientArea.Controls.Add(Me.BtnExport)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label1)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Refresh_Document_List)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1184, 98)
        Me.TopPanel.TabIndex = 37
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(1014, 12)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(158, 28)
        Me.CMBO_DATABASES.TabIndex = 117
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.Location = New System.Drawing.Point(916, 16)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelTitulo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelTitulo.TabIndex = 118
        Me.LabelTitulo.Text = "Database:"
        '
        'PanelParam
        '
        Me.PanelParam.Location = New System.Drawing.Point(66, 61)
        Me.PanelParam.Name = "PanelParam"
        Me.PanelParam.Size = New System.Drawing.Size(496, 21)
        Me.PanelParam.TabIndex = 116
        '
        'OP_ExportAs
        '
        Me.OP_ExportAs.BorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.OP_ExportAs.CheckedIndex = 0
        Me.OP_ExportAs.ItemOrigin = New System.Drawing.Point(4, 3)
        ValueListItem13.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem13.DataValue = "xls"
        ValueListItem13.DisplayText = "Excel"
        ValueListItem14.DataValue = "pdf"
        ValueListItem14.DisplayText = "PDF"
        Me.OP_ExportAs.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem13, ValueListItem14})
        Me.OP_ExportAs.ItemSpacingVertical = 5
        Me.OP_ExportAs.Location = New System.Drawing.Point(734, 34)
        Me.OP_ExportAs.Name = "OP_ExportAs"
        Me.OP_ExportAs.Size = New System.Drawing.Size(61, 48)
        Me.OP_ExportAs.TabIndex = 114
        Me.OP_ExportAs.Text = "Excel"
        '
        'CMBO_REPORTS
        '
        Me.CMBO_REPORTS.Location = New System.Drawing.Point(66, 34)
        Me.CMBO_REPORTS.Name = "CMBO_REPORTS"
        Me.CMBO_REPORTS.Size = New System.Drawing.Size(496, 21)
        Me.CMBO_REPORTS.TabIndex = 113
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 500000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 0
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.SystemColors.Control
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = New System.Drawing.Point(0, 98)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 182
        Me.UltraSplitter1.Size = New System.Drawing.Size(1184, 6)
        Me.UltraSplitter1.TabIndex = 38
        '
        'F_Dashboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1184, 662)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.TopPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1200, 500)
        Me.Name = "F_Dashboard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Reports"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TopPanel.ClientArea.ResumeLayout(False)
        Me.TopPanel.ClientArea.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelParam.ResumeLayout(False)
        CType(Me.OP_ExportAs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_REPORTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btn_Refresh_Document_List As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnExport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TopPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents CMBO_REPORTS As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents OP_ExportAs As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents PanelParam As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelTitulo As Label
    Private WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
End Class
