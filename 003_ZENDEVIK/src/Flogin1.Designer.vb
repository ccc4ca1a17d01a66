<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Flogin1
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.UsernameLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.UsernameTextBox = New System.Windows.Forms.TextBox()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.OK1 = New System.Windows.Forms.Button()
        Me.Cancel1 = New System.Windows.Forms.Button()
        Me.LabelCurrentVersion = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'UsernameLabel
        '
        Me.UsernameLabel.Location = New System.Drawing.Point(20, 20)
        Me.UsernameLabel.Name = "UsernameLabel"
        Me.UsernameLabel.Size = New System.Drawing.Size(90, 23)
        Me.UsernameLabel.Text = "&User name"
        Me.UsernameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UsernameTextBox
        '
        Me.UsernameTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.UsernameTextBox.Location = New System.Drawing.Point(115, 20)
        Me.UsernameTextBox.Name = "UsernameTextBox"
        Me.UsernameTextBox.Size = New System.Drawing.Size(180, 20)
        Me.UsernameTextBox.TabIndex = 0
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Location = New System.Drawing.Point(20, 52)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(90, 23)
        Me.PasswordLabel.Text = "&Password"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(115, 52)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(180, 20)
        Me.PasswordTextBox.TabIndex = 1
        '
        'OK1
        '
        Me.OK1.Location = New System.Drawing.Point(115, 88)
        Me.OK1.Name = "OK1"
        Me.OK1.Size = New System.Drawing.Size(85, 26)
        Me.OK1.TabIndex = 2
        Me.OK1.Text = "&OK"
        '
        'Cancel1
        '
        Me.Cancel1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel1.Location = New System.Drawing.Point(210, 88)
        Me.Cancel1.Name = "Cancel1"
        Me.Cancel1.Size = New System.Drawing.Size(85, 26)
        Me.Cancel1.TabIndex = 3
        Me.Cancel1.Text = "&Cancel"
        '
        'LabelCurrentVersion
        '
        Me.LabelCurrentVersion.Location = New System.Drawing.Point(20, 124)
        Me.LabelCurrentVersion.Name = "LabelCurrentVersion"
        Me.LabelCurrentVersion.Size = New System.Drawing.Size(275, 18)
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Flogin1
        '
        Me.AcceptButton = Me.OK1
        Me.CancelButton = Me.Cancel1
        Me.ClientSize = New System.Drawing.Size(320, 150)
        Me.Controls.Add(Me.UsernameLabel)
        Me.Controls.Add(Me.UsernameTextBox)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.OK1)
        Me.Controls.Add(Me.Cancel1)
        Me.Controls.Add(Me.LabelCurrentVersion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Flogin1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TORSATRA-QUASATOR Login"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UsernameLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents UsernameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OK1 As System.Windows.Forms.Button
    Friend WithEvents Cancel1 As System.Windows.Forms.Button
    Friend WithEvents LabelCurrentVersion As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
