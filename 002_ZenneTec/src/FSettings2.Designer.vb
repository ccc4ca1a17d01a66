<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSettings2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FSettings2))
        Me.Btn_Save = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.ElementHost2 = New System.Windows.Forms.Integration.ElementHost()
        Me.LblTheme = New System.Windows.Forms.Label()
        Me.BtnTestConnection = New Infragistics.Win.Misc.UltraButton()
        Me.CmboThemesTesting = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.BtnValidateLicenseId = New Infragistics.Win.Misc.UltraButton()
        Me.BtnValidateTrialKey = New Infragistics.Win.Misc.UltraButton()
        Me.btnRecreateGrossProfitTables = New Infragistics.Win.Misc.UltraButton()
        Me.BtnAppStyle = New Infragistics.Win.Misc.UltraButton()
        Me.BtnAppDocumenter = New Infragistics.Win.Misc.UltraButton()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmboThemesTesting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Save
        '
        Me.Btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Save.Location = New System.Drawing.Point(787, 12)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(167, 30)
        Me.Btn_Save.TabIndex = 13
        Me.Btn_Save.Text = "Save && Close"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 5000000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 50
        '
        'ElementHost2
        '
        Me.ElementHost2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHost2.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost2.Name = "ElementHost2"
        Me.ElementHost2.Size = New System.Drawing.Size(966, 499)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHost2.TabIndex = 68
        Me.ElementHost2.Text = "ElementHost2"
        Me.ElementHost2.Child = Nothing
        '
        'LblTheme
        '
        Me.LblTheme.AutoSize = True
        Me.LblTheme.Location = New System.Drawing.Point(38, 88)
        Me.LblTheme.Name = "LblTheme"
        Me.LblTheme.Size = New System.Drawing.Size(40, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblTheme, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblTheme.TabIndex = 69
        Me.LblTheme.Text = "Theme"
        Me.LblTheme.Visible = False
        '
        'BtnTestConnection
        '
        Me.BtnTestConnection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnTestConnection.Location = New System.Drawing.Point(787, 48)
        Me.BtnTestConnection.Name = "BtnTestConnection"
        Me.BtnTestConnection.Size = New System.Drawing.Size(167, 30)
        Me.BtnTestConnection.TabIndex = 65
        Me.BtnTestConnection.Text = "Test connection to databases"
        '
        'CmboThemesTesting
        '
        Me.CmboThemesTesting.Location = New System.Drawing.Point(84, 84)
        Me.CmboThemesTesting.Name = "CmboThemesTesting"
        Me.CmboThemesTesting.Size = New System.Drawing.Size(201, 21)
        Me.CmboThemesTesting.TabIndex = 0
        Me.CmboThemesTesting.Visible = False
        '
        'BtnValidateLicenseId
        '
        Me.BtnValidateLicenseId.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnValidateLicenseId.Location = New System.Drawing.Point(787, 84)
        Me.BtnValidateLicenseId.Name = "BtnValidateLicenseId"
        Me.BtnValidateLicenseId.Size = New System.Drawing.Size(167, 30)
        Me.BtnValidateLicenseId.TabIndex = 70
        Me.BtnValidateLicenseId.Text = "Validate License Id"
        '
        'BtnValidateTrialKey
        '
        Me.BtnValidateTrialKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnValidateTrialKey.Location = New System.Drawing.Point(787, 120)
        Me.BtnValidateTrialKey.Name = "BtnValidateTrialKey"
        Me.BtnValidateTrialKey.Size = New System.Drawing.Size(167, 30)
        Me.BtnValidateTrialKey.TabIndex = 71
        Me.BtnValidateTrialKey.Text = "Validate Trial Key"
        '
        'btnRecreateGrossProfitTables
        '
        Me.btnRecreateGrossProfitTables.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRecreateGrossProfitTables.Location = New System.Drawing.Point(787, 156)
        Me.btnRecreateGrossProfitTables.Name = "btnRecreateGrossProfitTables"
        Me.btnRecreateGrossProfitTables.Size = New System.Drawing.Size(167, 30)
        Me.btnRecreateGrossProfitTables.TabIndex = 72
        Me.btnRecreateGrossProfitTables.Text = "Re-Create GP table"
        '
        'BtnAppStyle
        '
        Me.BtnAppStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAppStyle.Location = New System.Drawing.Point(849, 464)
        Me.BtnAppStyle.Name = "BtnAppStyle"
        Me.BtnAppStyle.Size = New System.Drawing.Size(105, 23)
        Me.BtnAppStyle.TabIndex = 73
        Me.BtnAppStyle.Text = "App Style"
        Me.BtnAppStyle.Visible = False
        '
        'BtnAppDocumenter
        '
        Me.BtnAppDocumenter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAppDocumenter.Location = New System.Drawing.Point(849, 435)
        Me.BtnAppDocumenter.Name = "BtnAppDocumenter"
        Me.BtnAppDocumenter.Size = New System.Drawing.Size(105, 23)
        Me.BtnAppDocumenter.TabIndex = 74
        Me.BtnAppDocumenter.Text = "App Documenter"
        Me.BtnAppDocumenter.Visible = False
        '
        'FSettings2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(966, 499)
        Me.Controls.Add(Me.BtnAppDocumenter)
        Me.Controls.Add(Me.BtnAppStyle)
        Me.Controls.Add(Me.btnRecreateGrossProfitTables)
        Me.Controls.Add(Me.BtnValidateTrialKey)
        Me.Controls.Add(Me.BtnValidateLicenseId)
        Me.Controls.Add(Me.LblTheme)
        Me.Controls.Add(Me.CmboThemesTesting)
        Me.Controls.Add(Me.BtnTestConnection)
        Me.Controls.Add(Me.Btn_Save)
        Me.Controls.Add(Me.ElementHost2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FSettings2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Settings"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmboThemesTesting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CONFIGBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Btn_Save As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents BtnTestConnection As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ElementHost2 As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents CmboThemesTesting As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LblTheme As System.Windows.Forms.Label
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents btnRecreateGrossProfitTables As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnValidateTrialKey As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnValidateLicenseId As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnAppStyle As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnAppDocumenter As Infragistics.Win.Misc.UltraButton
End Class
