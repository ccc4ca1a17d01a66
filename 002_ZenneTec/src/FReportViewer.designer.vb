<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FReportViewer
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FReportViewer))
        Me.Btn_Share_Files = New Infragistics.Win.Misc.UltraButton()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.TopPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.OP_Share_As = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TopPanel.ClientArea.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.OP_Share_As, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Share_Files
        '
        Me.Btn_Share_Files.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = My.Resources.Resources.eb_Share
        Me.Btn_Share_Files.Appearance = Appearance1
        Me.Btn_Share_Files.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Share_Files.Location = New System.Drawing.Point(895, 11)
        Me.Btn_Share_Files.Name = "Btn_Share_Files"
        Me.Btn_Share_Files.Size = New System.Drawing.Size(77, 37)
        Me.Btn_Share_Files.TabIndex = 10
        Me.Btn_Share_Files.Text = "Share"
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 58)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ServerReport.BearerToken = Nothing
        Me.ReportViewer1.ShowBackButton = False
        Me.ReportViewer1.ShowContextMenu = False
        Me.ReportViewer1.ShowCredentialPrompts = False
        Me.ReportViewer1.ShowDocumentMapButton = False
        Me.ReportViewer1.ShowFindControls = False
        Me.ReportViewer1.ShowParameterPrompts = False
        Me.ReportViewer1.ShowPromptAreaButton = False
        Me.ReportViewer1.ShowRefreshButton = False
        Me.ReportViewer1.ShowStopButton = False
        Me.ReportViewer1.ShowZoomControl = False
        Me.ReportViewer1.Size = New System.Drawing.Size(984, 504)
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
        Me.TopPanel.ClientArea.Controls.Add(Me.OP_Share_As)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Share_Files)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(984, 58)
        Me.TopPanel.TabIndex = 37
        '
        'OP_Share_As
        '
        Me.OP_Share_As.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OP_Share_As.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        Me.OP_Share_As.CheckedIndex = 0
        Me.OP_Share_As.ItemOrigin = New System.Drawing.Point(4, 10)
        ValueListItem1.DataValue = "PDF"
        ValueListItem1.DisplayText = "PDF"
        ValueListItem2.DataValue = "Excel"
        ValueListItem2.DisplayText = "Excel"
        ValueListItem3.DataValue = "Print"
        ValueListItem3.DisplayText = "Print"
        Me.OP_Share_As.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.OP_Share_As.Location = New System.Drawing.Point(725, 11)
        Me.OP_Share_As.Name = "OP_Share_As"
        Me.OP_Share_As.Size = New System.Drawing.Size(165, 37)
        Me.OP_Share_As.TabIndex = 114
        Me.OP_Share_As.Text = "PDF"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 500000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 0
        '
        'FReportViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 562)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Controls.Add(Me.TopPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1000, 500)
        Me.Name = "FReportViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Document details"
        Me.TopPanel.ClientArea.ResumeLayout(False)
        Me.TopPanel.ResumeLayout(False)
        CType(Me.OP_Share_As, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Btn_Share_Files As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents TopPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents OP_Share_As As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
