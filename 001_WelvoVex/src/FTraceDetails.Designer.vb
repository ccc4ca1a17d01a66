<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTraceDetails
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
        Me.UC_PartLoc1 = New WelvoVex.UC_PartLoc()
        Me.SuspendLayout()
        '
        'UC_PartLoc1
        '
        Me.UC_PartLoc1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_PartLoc1.Location = New System.Drawing.Point(0, 0)
        Me.UC_PartLoc1.Name = "UC_PartLoc1"
        Me.UC_PartLoc1.Size = New System.Drawing.Size(1184, 561)
        Me.UC_PartLoc1.TabIndex = 0
        '
        'FTraceDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1184, 561)
        Me.Controls.Add(Me.UC_PartLoc1)
        Me.Name = "FTraceDetails"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trace and Trace Transactions Details"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UC_PartLoc1 As UC_PartLoc
End Class
