Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FSsrsReportViewerForGrids
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FSsrsReportViewerForGrids))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.LblPathToSSRS = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BtnOpenFolder = New System.Windows.Forms.ToolStripSplitButton()
        Me.BtnCreateReportVariation = New System.Windows.Forms.ToolStripSplitButton()
        Me.PanelTop = New Infragistics.Win.Misc.UltraPanel()
        Me.LblVariations = New System.Windows.Forms.Label()
        Me.ComboReportVariations = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.BtnSendPdfByEmail = New Infragistics.Win.Misc.UltraButton()
        Me.BtnSaveAsPdf = New Infragistics.Win.Misc.UltraButton()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelTop.ClientArea.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.ComboReportVariations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer1.LocalReport.EnableExternalImages = True
        Me.ReportViewer1.LocalReport.EnableHyperlinks = True
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 42)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ServerReport.BearerToken = Nothing
        Me.ReportViewer1.Size = New System.Drawing.Size(1030, 523)
        Me.ReportViewer1.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LblPathToSSRS, Me.BtnOpenFolder, Me.BtnCreateReportVariation})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 565)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1030, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'LblPathToSSRS
        '
        Me.LblPathToSSRS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LblPathToSSRS.DoubleClickEnabled = True
        Me.LblPathToSSRS.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LblPathToSSRS.IsLink = True
        Me.LblPathToSSRS.Name = "LblPathToSSRS"
        Me.LblPathToSSRS.Size = New System.Drawing.Size(802, 17)
        Me.LblPathToSSRS.Spring = True
        Me.LblPathToSSRS.Text = "Originating Grid Name"
        Me.LblPathToSSRS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnOpenFolder
        '
        Me.BtnOpenFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnOpenFolder.Image = My.Resources.Resources.folder
        Me.BtnOpenFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnOpenFolder.Name = "BtnOpenFolder"
        Me.BtnOpenFolder.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.BtnOpenFolder.Size = New System.Drawing.Size(42, 20)
        Me.BtnOpenFolder.Text = "Open Folder"
        '
        'BtnCreateReportVariation
        '
        Me.BtnCreateReportVariation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnCreateReportVariation.Image = CType(resources.GetObject("BtnCreateReportVariation.Image"), System.Drawing.Image)
        Me.BtnCreateReportVariation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnCreateReportVariation.Name = "BtnCreateReportVariation"
        Me.BtnCreateReportVariation.Size = New System.Drawing.Size(171, 20)
        Me.BtnCreateReportVariation.Text = "Create New Report Variation"
        Me.BtnCreateReportVariation.ToolTipText = "Creates a  new Report variation"
        '
        'PanelTop
        '
        '
        'PanelTop.ClientArea
        '
        Me.PanelTop.ClientArea.Controls.Add(Me.LblVariations)
        Me.PanelTop.ClientArea.Controls.Add(Me.ComboReportVariations)
        Me.PanelTop.ClientArea.Controls.Add(Me.BtnSendPdfByEmail)
        Me.PanelTop.ClientArea.Controls.Add(Me.BtnSaveAsPdf)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(1030, 42)
        Me.PanelTop.TabIndex = 2
        '
        'LblVariations
        '
        Me.LblVariations.AutoSize = True
        Me.LblVariations.BackColor = System.Drawing.Color.Transparent
        Me.LblVariations.Location = New System.Drawing.Point(13, 15)
        Me.LblVariations.Name = "LblVariations"
        Me.LblVariations.Size = New System.Drawing.Size(56, 13)
        Me.LblVariations.TabIndex = 4
        Me.LblVariations.Text = "Variations:"
        '
        'ComboReportVariations
        '
        Me.ComboReportVariations.Location = New System.Drawing.Point(75, 12)
        Me.ComboReportVariations.Name = "ComboReportVariations"
        Me.ComboReportVariations.Size = New System.Drawing.Size(220, 21)
        Me.ComboReportVariations.TabIndex = 3
        '
        'BtnSendPdfByEmail
        '
        Me.BtnSendPdfByEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = My.Resources.Resources.Email
        Me.BtnSendPdfByEmail.Appearance = Appearance1
        Me.BtnSendPdfByEmail.Location = New System.Drawing.Point(812, 8)
        Me.BtnSendPdfByEmail.Name = "BtnSendPdfByEmail"
        Me.BtnSendPdfByEmail.Size = New System.Drawing.Size(100, 28)
        Me.BtnSendPdfByEmail.TabIndex = 1
        Me.BtnSendPdfByEmail.Text = "Email PDF"
        '
        'BtnSaveAsPdf
        '
        Me.BtnSaveAsPdf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = My.Resources.Resources.Pdf
        Me.BtnSaveAsPdf.Appearance = Appearance2
        Me.BtnSaveAsPdf.Location = New System.Drawing.Point(918, 8)
        Me.BtnSaveAsPdf.Name = "BtnSaveAsPdf"
        Me.BtnSaveAsPdf.Size = New System.Drawing.Size(100, 28)
        Me.BtnSaveAsPdf.TabIndex = 0
        Me.BtnSaveAsPdf.Text = "Save as PDF"
        '
        'FSsrsReportViewerForGrids
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 587)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "FSsrsReportViewerForGrids"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grid to PDF viewer"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelTop.ClientArea.ResumeLayout(False)
        Me.PanelTop.ClientArea.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        CType(Me.ComboReportVariations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents LblPathToSSRS As ToolStripStatusLabel
    Friend WithEvents BtnOpenFolder As ToolStripSplitButton
    Friend WithEvents PanelTop As UltraPanel
    Friend WithEvents BtnSaveAsPdf As UltraButton
    Friend WithEvents BtnSendPdfByEmail As UltraButton
    Friend WithEvents LblVariations As Label
    Friend WithEvents ComboReportVariations As UltraComboEditor
    Friend WithEvents BtnCreateReportVariation As ToolStripSplitButton
End Class
