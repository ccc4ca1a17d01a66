<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FVoidedInvoices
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
        Me.DGV_VOIDED_INVOICES = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.DGV_VOIDED_INVOICES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_VOIDED_INVOICES
        '
        Me.DGV_VOIDED_INVOICES.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV_VOIDED_INVOICES.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_VOIDED_INVOICES.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_VOIDED_INVOICES.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_VOIDED_INVOICES.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_VOIDED_INVOICES.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_VOIDED_INVOICES.Location = New System.Drawing.Point(12, 40)
        Me.DGV_VOIDED_INVOICES.Name = "DGV_VOIDED_INVOICES"
        Me.DGV_VOIDED_INVOICES.Size = New System.Drawing.Size(943, 271)
        Me.DGV_VOIDED_INVOICES.TabIndex = 0
        Me.DGV_VOIDED_INVOICES.Text = "UltraGrid1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(924, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Please consider re-running the data-mining process for the period in which these v" &
    "oided invoices were originally posted to unsure the amounts are not duplicated."
        '
        'FVoidedInvoices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(967, 323)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DGV_VOIDED_INVOICES)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(983, 362)
        Me.Name = "FVoidedInvoices"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Voided Invoices"
        CType(Me.DGV_VOIDED_INVOICES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DGV_VOIDED_INVOICES As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Label1 As Label
End Class
