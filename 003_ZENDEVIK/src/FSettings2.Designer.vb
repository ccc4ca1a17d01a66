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
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Btn_TermsAndCond = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.UcAppSettings1 = New VelviDex.UcAppSettings()
        Me.BtnTestConnection = New Infragistics.Win.Misc.UltraButton()
        Me.BtnTestSubscriptionService = New Infragistics.Win.Misc.UltraButton()
        Me.BtnValidateTrialKey = New Infragistics.Win.Misc.UltraButton()
        Me.LblSemanticKernelTest2024 = New System.Windows.Forms.Label()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Save
        '
        Me.Btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Save.Location = New System.Drawing.Point(816, 12)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(156, 30)
        Me.Btn_Save.TabIndex = 13
        Me.Btn_Save.Text = "Save && Close"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(12, 669)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(702, 25)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "(**) By adding the required settings to run this application you agree with the t" & _
    "erms and conditions."
        '
        'Btn_TermsAndCond
        '
        Me.Btn_TermsAndCond.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_TermsAndCond.Location = New System.Drawing.Point(816, 664)
        Me.Btn_TermsAndCond.Name = "Btn_TermsAndCond"
        Me.Btn_TermsAndCond.Size = New System.Drawing.Size(156, 30)
        Me.Btn_TermsAndCond.TabIndex = 23
        Me.Btn_TermsAndCond.Text = "Terms and Conditions"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 5000000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 50
        '
        'InboxControlStyler1
        '
        '
        'ElementHost1
        '
        Me.ElementHost1.Location = New System.Drawing.Point(15, 12)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(956, 646)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHost1.TabIndex = 73
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.UcAppSettings1
        '
        'BtnTestConnection
        '
        Me.BtnTestConnection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnTestConnection.Location = New System.Drawing.Point(816, 120)
        Me.BtnTestConnection.Name = "BtnTestConnection"
        Me.BtnTestConnection.Size = New System.Drawing.Size(156, 30)
        Me.BtnTestConnection.TabIndex = 65
        Me.BtnTestConnection.Text = "Test connection to database"
        '
        'BtnTestSubscriptionService
        '
        Me.BtnTestSubscriptionService.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnTestSubscriptionService.Location = New System.Drawing.Point(816, 48)
        Me.BtnTestSubscriptionService.Name = "BtnTestSubscriptionService"
        Me.BtnTestSubscriptionService.Size = New System.Drawing.Size(156, 30)
        Me.BtnTestSubscriptionService.TabIndex = 67
        Me.BtnTestSubscriptionService.Text = "Validate License Id"
        '
        'BtnValidateTrialKey
        '
        Me.BtnValidateTrialKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnValidateTrialKey.Location = New System.Drawing.Point(816, 84)
        Me.BtnValidateTrialKey.Name = "BtnValidateTrialKey"
        Me.BtnValidateTrialKey.Size = New System.Drawing.Size(156, 30)
        Me.BtnValidateTrialKey.TabIndex = 72
        Me.BtnValidateTrialKey.Text = "Validate Trial Key"
        '
        'LblSemanticKernelTest2024
        '
        Me.LblSemanticKernelTest2024.AutoSize = True
        Me.LblSemanticKernelTest2024.Location = New System.Drawing.Point(771, 672)
        Me.LblSemanticKernelTest2024.Name = "LblSemanticKernelTest2024"
        Me.LblSemanticKernelTest2024.Size = New System.Drawing.Size(16, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblSemanticKernelTest2024, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblSemanticKernelTest2024.TabIndex = 74
        Me.LblSemanticKernelTest2024.Text = "..."
        '
        'FSettings2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(984, 703)
        Me.Controls.Add(Me.LblSemanticKernelTest2024)
        Me.Controls.Add(Me.BtnValidateTrialKey)
        Me.Controls.Add(Me.BtnTestSubscriptionService)
        Me.Controls.Add(Me.BtnTestConnection)
        Me.Controls.Add(Me.Btn_TermsAndCond)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Btn_Save)
        Me.Controls.Add(Me.ElementHost1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FSettings2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Settings"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CONFIGBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Btn_Save As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Btn_TermsAndCond As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents BtnTestConnection As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnTestSubscriptionService As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnValidateTrialKey As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend UcAppSettings1 As VelviDex.UcAppSettings
    Friend WithEvents LblSemanticKernelTest2024 As System.Windows.Forms.Label
End Class
