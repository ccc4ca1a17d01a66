<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FWebBoardUserDefaults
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.BtnSave = New Infragistics.Win.Misc.UltraButton()
        Me.ChkEnableWebBoardPrincipalDefPage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TbWebBoardPrincipalDefPage = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkEnableWebBoardPrincipalDefPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbWebBoardPrincipalDefPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(149, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "WebBoard initial default page:"
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(394, 65)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(117, 23)
        Me.BtnSave.TabIndex = 4
        Me.BtnSave.Text = "Save"
        '
        'ChkEnableWebBoardPrincipalDefPage
        '
        Me.ChkEnableWebBoardPrincipalDefPage.Checked = My.MySettings.Default.EnableWebBoardPrincipalDefPage
        Me.ChkEnableWebBoardPrincipalDefPage.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "EnableWebBoardPrincipalDefPage", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ChkEnableWebBoardPrincipalDefPage.Location = New System.Drawing.Point(323, 15)
        Me.ChkEnableWebBoardPrincipalDefPage.Name = "ChkEnableWebBoardPrincipalDefPage"
        Me.ChkEnableWebBoardPrincipalDefPage.Size = New System.Drawing.Size(188, 20)
        Me.ChkEnableWebBoardPrincipalDefPage.TabIndex = 5
        Me.ChkEnableWebBoardPrincipalDefPage.Text = "Enable WebBoard on startup"
        Me.ChkEnableWebBoardPrincipalDefPage.UseAppStyling = False
        '
        'TbWebBoardPrincipalDefPage
        '
        Me.TbWebBoardPrincipalDefPage.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "WebBoardPrincipalDefPage", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TbWebBoardPrincipalDefPage.Location = New System.Drawing.Point(12, 38)
        Me.TbWebBoardPrincipalDefPage.Name = "TbWebBoardPrincipalDefPage"
        Me.TbWebBoardPrincipalDefPage.ShowOverflowIndicator = True
        Me.TbWebBoardPrincipalDefPage.Size = New System.Drawing.Size(499, 21)
        Me.TbWebBoardPrincipalDefPage.TabIndex = 3
        Me.TbWebBoardPrincipalDefPage.Text = My.MySettings.Default.WebBoardPrincipalDefPage
        '
        'FWebBoardUserDefaults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(528, 106)
        Me.Controls.Add(Me.ChkEnableWebBoardPrincipalDefPage)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.TbWebBoardPrincipalDefPage)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FWebBoardUserDefaults"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "WebBoard User Preferences"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkEnableWebBoardPrincipalDefPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbWebBoardPrincipalDefPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TbWebBoardPrincipalDefPage As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents BtnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ChkEnableWebBoardPrincipalDefPage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
