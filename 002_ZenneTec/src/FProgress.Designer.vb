<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FProgress
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lcProgress = New LoadingCircle.LoadingCircle()
        Me.Btn_Cancel = New Infragistics.Win.Misc.UltraButton()
        Me.UltraProgressBar1 = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.LBL1 = New Infragistics.Win.Misc.UltraLabel()
        Me.SuspendLayout()
        '
        'lcProgress
        '
        Me.lcProgress.Active = False
        Me.lcProgress.BackColor = System.Drawing.Color.Transparent
        Me.lcProgress.Color = System.Drawing.Color.DarkRed
        Me.lcProgress.ForeColor = System.Drawing.Color.White
        Me.lcProgress.InnerCircleRadius = 6
        Me.lcProgress.Location = New System.Drawing.Point(65, 12)
        Me.lcProgress.Name = "lcProgress"
        Me.lcProgress.NumberSpoke = 9
        Me.lcProgress.OuterCircleRadius = 7
        Me.lcProgress.RotationSpeed = 100
        Me.lcProgress.Size = New System.Drawing.Size(120, 114)
        Me.lcProgress.SpokeThickness = 4
        Me.lcProgress.StylePreset = LoadingCircle.LoadingCircle.StylePresets.Firefox
        Me.lcProgress.TabIndex = 1
        '
        'Btn_Cancel
        '
        Me.Btn_Cancel.Location = New System.Drawing.Point(132, 59)
        Me.Btn_Cancel.Name = "Btn_Cancel"
        Me.Btn_Cancel.Size = New System.Drawing.Size(11, 13)
        Me.Btn_Cancel.TabIndex = 3
        Me.Btn_Cancel.Text = "Cancel"
        Me.Btn_Cancel.Visible = False
        '
        'UltraProgressBar1
        '
        Me.UltraProgressBar1.Location = New System.Drawing.Point(35, 132)
        Me.UltraProgressBar1.Name = "UltraProgressBar1"
        Me.UltraProgressBar1.Size = New System.Drawing.Size(180, 23)
        Me.UltraProgressBar1.TabIndex = 4
        Me.UltraProgressBar1.Text = "[Formatted]"
        '
        'LBL1
        '
        appearance1.ForeColor = System.Drawing.Color.White
        Me.LBL1.Appearance = appearance1
        Me.LBL1.Location = New System.Drawing.Point(12, 170)
        Me.LBL1.Name = "LBL1"
        Me.LBL1.Size = New System.Drawing.Size(226, 45)
        Me.LBL1.TabIndex = 6
        Me.LBL1.Text = "..."
        Me.LBL1.UseAppStyling = False
        '
        'FProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(250, 227)
        Me.ControlBox = False
        Me.Controls.Add(Me.LBL1)
        Me.Controls.Add(Me.UltraProgressBar1)
        Me.Controls.Add(Me.lcProgress)
        Me.Controls.Add(Me.Btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FProgress"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eBoard"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lcProgress As LoadingCircle.LoadingCircle
    Friend WithEvents Btn_Cancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents LBL1 As Infragistics.Win.Misc.UltraLabel
End Class
