<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_ProdCodeChangeDetector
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
        Me.components = New System.ComponentModel.Container()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.DT_START_DATE = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DGV_PROD_CODE_CHANGES = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.DT_START_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_PROD_CODE_CHANGES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.DT_START_DATE)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label3)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(769, 45)
        Me.UltraPanel1.TabIndex = 0
        '
        'DT_START_DATE
        '
        Me.DT_START_DATE.DateButtons.Add(DateButton1)
        Me.DT_START_DATE.Location = New System.Drawing.Point(92, 13)
        Me.DT_START_DATE.Name = "DT_START_DATE"
        Me.DT_START_DATE.NonAutoSizeHeight = 21
        Me.DT_START_DATE.Size = New System.Drawing.Size(104, 21)
        Me.DT_START_DATE.TabIndex = 79
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(289, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(234, 20)
        Me.Label1.TabIndex = 78
        Me.Label1.Text = "This module is under testing"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(14, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 77
        Me.Label3.Text = "Starting Date:"
        '
        'DGV_PROD_CODE_CHANGES
        '
        Me.DGV_PROD_CODE_CHANGES.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_PROD_CODE_CHANGES.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_PROD_CODE_CHANGES.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_PROD_CODE_CHANGES.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.[True]
        Me.DGV_PROD_CODE_CHANGES.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_PROD_CODE_CHANGES.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_PROD_CODE_CHANGES.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_PROD_CODE_CHANGES.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_PROD_CODE_CHANGES.Location = New System.Drawing.Point(0, 45)
        Me.DGV_PROD_CODE_CHANGES.Name = "DGV_PROD_CODE_CHANGES"
        Me.DGV_PROD_CODE_CHANGES.Size = New System.Drawing.Size(769, 493)
        Me.DGV_PROD_CODE_CHANGES.TabIndex = 1
        Me.DGV_PROD_CODE_CHANGES.Text = "Product Code Changes"
        '
        'UC_ProdCodeChangeDetector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.DGV_PROD_CODE_CHANGES)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "UC_ProdCodeChangeDetector"
        Me.Size = New System.Drawing.Size(769, 538)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.DT_START_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_PROD_CODE_CHANGES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents DGV_PROD_CODE_CHANGES As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents DT_START_DATE As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
End Class
