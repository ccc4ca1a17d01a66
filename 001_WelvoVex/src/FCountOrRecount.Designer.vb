<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FCountOrRecount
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OP_COUNT_OR_RECOUNT = New System.Windows.Forms.GroupBox()
        Me.RB_COUNT = New System.Windows.Forms.RadioButton()
        Me.RB_RECOUNT = New System.Windows.Forms.RadioButton()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.OP_COUNT_OR_RECOUNT.SuspendLayout()
        Me.SuspendLayout()
        '
        'OP_COUNT_OR_RECOUNT
        '
        Me.OP_COUNT_OR_RECOUNT.Controls.Add(Me.RB_COUNT)
        Me.OP_COUNT_OR_RECOUNT.Controls.Add(Me.RB_RECOUNT)
        Me.OP_COUNT_OR_RECOUNT.Location = New System.Drawing.Point(12, 12)
        Me.OP_COUNT_OR_RECOUNT.Name = "OP_COUNT_OR_RECOUNT"
        Me.OP_COUNT_OR_RECOUNT.Size = New System.Drawing.Size(220, 80)
        Me.OP_COUNT_OR_RECOUNT.TabIndex = 0
        Me.OP_COUNT_OR_RECOUNT.TabStop = False
        Me.OP_COUNT_OR_RECOUNT.Text = "Is this sheet a count or a re-count?"
        '
        'RB_COUNT
        '
        Me.RB_COUNT.AutoSize = True
        Me.RB_COUNT.Checked = True
        Me.RB_COUNT.Location = New System.Drawing.Point(15, 22)
        Me.RB_COUNT.Name = "RB_COUNT"
        Me.RB_COUNT.TabIndex = 0
        Me.RB_COUNT.TabStop = True
        Me.RB_COUNT.Text = "Count"
        '
        'RB_RECOUNT
        '
        Me.RB_RECOUNT.AutoSize = True
        Me.RB_RECOUNT.Location = New System.Drawing.Point(15, 48)
        Me.RB_RECOUNT.Name = "RB_RECOUNT"
        Me.RB_RECOUNT.TabIndex = 1
        Me.RB_RECOUNT.Text = "Re-Count"
        '
        'BtnOk
        '
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(157, 102)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(75, 23)
        Me.BtnOk.TabIndex = 1
        Me.BtnOk.Text = "OK"
        '
        'FCountOrRecount
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(244, 137)
        Me.Controls.Add(Me.OP_COUNT_OR_RECOUNT)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FCountOrRecount"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Count or Re-Count"
        Me.OP_COUNT_OR_RECOUNT.ResumeLayout(False)
        Me.OP_COUNT_OR_RECOUNT.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OP_COUNT_OR_RECOUNT As System.Windows.Forms.GroupBox
    Friend WithEvents RB_COUNT As System.Windows.Forms.RadioButton
    Friend WithEvents RB_RECOUNT As System.Windows.Forms.RadioButton
    Friend WithEvents BtnOk As System.Windows.Forms.Button
End Class
