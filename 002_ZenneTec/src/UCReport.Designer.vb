<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCReport
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.CHK_PRINT_LAYOUT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_SHOW_TOOLBAR = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.CHK_PRINT_LAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_TOOLBAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ReportViewer1
        '
        Me.ReportViewer1.AutoScroll = True
        Me.ReportViewer1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer1.LocalReport.EnableExternalImages = True
        Me.ReportViewer1.LocalReport.EnableHyperlinks = True
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 24)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ShowCredentialPrompts = False
        Me.ReportViewer1.ShowDocumentMapButton = False
        Me.ReportViewer1.ShowFindControls = False
        Me.ReportViewer1.ShowPageNavigationControls = False
        Me.ReportViewer1.ShowParameterPrompts = False
        Me.ReportViewer1.ShowRefreshButton = False
        Me.ReportViewer1.ShowStopButton = False
        Me.ReportViewer1.ShowToolBar = False
        Me.ReportViewer1.Size = New System.Drawing.Size(500, 376)
        Me.ReportViewer1.TabIndex = 0
        '
        'UltraPanel1
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPanel1.Appearance = Appearance1
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_PRINT_LAYOUT)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_SHOW_TOOLBAR)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(500, 24)
        Me.UltraPanel1.TabIndex = 1
        Me.UltraPanel1.UseAppStyling = False
        '
        'CHK_PRINT_LAYOUT
        '
        Appearance3.FontData.SizeInPoints = 7.0!
        Appearance3.ForeColor = System.Drawing.Color.DimGray
        Me.CHK_PRINT_LAYOUT.Appearance = Appearance3
        Me.CHK_PRINT_LAYOUT.Location = New System.Drawing.Point(127, 5)
        Me.CHK_PRINT_LAYOUT.Margin = New System.Windows.Forms.Padding(1)
        Me.CHK_PRINT_LAYOUT.Name = "CHK_PRINT_LAYOUT"
        Me.CHK_PRINT_LAYOUT.Size = New System.Drawing.Size(97, 15)
        Me.CHK_PRINT_LAYOUT.TabIndex = 1
        Me.CHK_PRINT_LAYOUT.Text = "Print Layout"
        Me.CHK_PRINT_LAYOUT.UseAppStyling = False
        '
        'CHK_SHOW_TOOLBAR
        '
        Appearance2.FontData.SizeInPoints = 7.0!
        Appearance2.ForeColor = System.Drawing.Color.Gray
        Me.CHK_SHOW_TOOLBAR.Appearance = Appearance2
        Me.CHK_SHOW_TOOLBAR.Location = New System.Drawing.Point(15, 5)
        Me.CHK_SHOW_TOOLBAR.Margin = New System.Windows.Forms.Padding(1)
        Me.CHK_SHOW_TOOLBAR.Name = "CHK_SHOW_TOOLBAR"
        Me.CHK_SHOW_TOOLBAR.Size = New System.Drawing.Size(69, 15)
        Me.CHK_SHOW_TOOLBAR.TabIndex = 0
        Me.CHK_SHOW_TOOLBAR.Text = "Toolbar"
        Me.CHK_SHOW_TOOLBAR.UseAppStyling = False
        '
        'UCReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ReportViewer1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "UCReport"
        Me.Size = New System.Drawing.Size(500, 400)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.CHK_PRINT_LAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_TOOLBAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents CHK_SHOW_TOOLBAR As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_PRINT_LAYOUT As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
