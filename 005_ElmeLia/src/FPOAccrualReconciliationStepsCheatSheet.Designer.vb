<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPOAccrualReconciliationStepsCheatSheet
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
        Me.ElementHostExplanation = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_TextEditor1 = New ElmeLia.UC_TextEditor()
        Me.SuspendLayout()
        '
        'ElementHostExplanation
        '
        Me.ElementHostExplanation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHostExplanation.Location = New System.Drawing.Point(0, 0)
        Me.ElementHostExplanation.Name = "ElementHostExplanation"
        Me.ElementHostExplanation.Size = New System.Drawing.Size(1111, 484)
        Me.ElementHostExplanation.TabIndex = 10
        Me.ElementHostExplanation.Text = "ElementHost1"
        Me.ElementHostExplanation.Child = Me.UC_TextEditor1
        '
        'FPOAccrualReconciliationStepsCheatSheet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1111, 484)
        Me.Controls.Add(Me.ElementHostExplanation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FPOAccrualReconciliationStepsCheatSheet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reconciliation Steps"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ElementHostExplanation As Windows.Forms.Integration.ElementHost
    Friend UC_TextEditor1 As ElmeLia.UC_TextEditor
End Class
