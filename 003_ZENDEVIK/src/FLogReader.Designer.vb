Imports System.ComponentModel
Imports System.Windows.Forms
Imports Infragistics.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLogReader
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 0")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 1")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 2")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Column 3")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo0 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Export list to Excel", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLogReader))
        Me.DGV_APP_LOG = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.LblDGV_APP_LOG = New System.Windows.Forms.Label()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.Btn_Exp_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.LinkToLog = New System.Windows.Forms.LinkLabel()
        CType(Me.DGV_APP_LOG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_APP_LOG
        '
        Me.DGV_APP_LOG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV_APP_LOG.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Format = "MMM/dd/yyyy HH:mm:ss "
        UltraGridColumn1.Header.Caption = "Event Date/Time"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 173
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 115
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 103
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 569
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4})
        Me.DGV_APP_LOG.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_APP_LOG.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_APP_LOG.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_APP_LOG.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_APP_LOG.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.SingleSummaryBasedOnDataType
        Me.DGV_APP_LOG.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_APP_LOG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_APP_LOG.Location = New System.Drawing.Point(13, 78)
        Me.DGV_APP_LOG.Name = "DGV_APP_LOG"
        Me.DGV_APP_LOG.Size = New System.Drawing.Size(893, 561)
        Me.DGV_APP_LOG.TabIndex = 0
        Me.DGV_APP_LOG.Text = "Paperless App Log"
        '
        'LblTitle
        '
        Me.LblTitle.AutoSize = True
        Me.LblTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitle.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblTitle.Location = New System.Drawing.Point(12, 9)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(149, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblTitle, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblTitle.TabIndex = 44
        Me.LblTitle.Text = "Application log"
        '
        'LblDGV_APP_LOG
        '
        Me.LblDGV_APP_LOG.AutoSize = True
        Me.LblDGV_APP_LOG.Location = New System.Drawing.Point(16, 56)
        Me.LblDGV_APP_LOG.Name = "LblDGV_APP_LOG"
        Me.LblDGV_APP_LOG.Size = New System.Drawing.Size(16, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblDGV_APP_LOG, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblDGV_APP_LOG.TabIndex = 45
        Me.LblDGV_APP_LOG.Text = "..."
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 500000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.InitialDelay = 0
        '
        'Btn_Exp_Excel
        '
        Me.Btn_Exp_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel.Appearance = Appearance5
        Me.Btn_Exp_Excel.Location = New System.Drawing.Point(881, 47)
        Me.Btn_Exp_Excel.Name = "Btn_Exp_Excel"
        Me.Btn_Exp_Excel.Size = New System.Drawing.Size(25, 25)
        Me.Btn_Exp_Excel.TabIndex = 43
        UltraToolTipInfo0.ToolTipText = "Export list to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Exp_Excel, UltraToolTipInfo0)
        '
        'LinkToLog
        '
        Me.LinkToLog.AutoSize = True
        Me.LinkToLog.Location = New System.Drawing.Point(789, 56)
        Me.LinkToLog.Name = "LinkToLog"
        Me.LinkToLog.Size = New System.Drawing.Size(44, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LinkToLog, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LinkToLog.TabIndex = 46
        Me.LinkToLog.TabStop = True
        Me.LinkToLog.Text = "Log File"
        '
        'FLogReader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(918, 651)
        Me.Controls.Add(Me.LinkToLog)
        Me.Controls.Add(Me.LblDGV_APP_LOG)
        Me.Controls.Add(Me.LblTitle)
        Me.Controls.Add(Me.Btn_Exp_Excel)
        Me.Controls.Add(Me.DGV_APP_LOG)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FLogReader"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Application Log"
        CType(Me.DGV_APP_LOG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DGV_APP_LOG As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents Btn_Exp_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents LblDGV_APP_LOG As System.Windows.Forms.Label
    Friend WithEvents LinkToLog As System.Windows.Forms.LinkLabel
End Class
