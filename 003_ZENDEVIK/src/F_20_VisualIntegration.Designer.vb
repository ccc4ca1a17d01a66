<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_20_VisualIntegration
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Shows the selected document on the screen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Generates a PDF for the selected document, files and copies it to the clipboard", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_20_VisualIntegration))
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("ChkPrint.UltraToolTip"), Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.ChkEnableVisualIntegration = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelSite = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabAutomationFolder = New System.Windows.Forms.LinkLabel()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.ChkView = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ChkCopyToClipboard = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ChkPrint = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TbCommandLine = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ComboModules = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.BtnCopyToClipboard = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        CType(Me.ChkEnableVisualIntegration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkCopyToClipboard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbCommandLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboModules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChkEnableVisualIntegration
        '
        Me.ChkEnableVisualIntegration.Enabled = False
        Me.ChkEnableVisualIntegration.Location = New System.Drawing.Point(155, 29)
        Me.ChkEnableVisualIntegration.Name = "ChkEnableVisualIntegration"
        Me.ChkEnableVisualIntegration.Size = New System.Drawing.Size(25, 20)
        Me.ChkEnableVisualIntegration.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(25, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(294, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Visual Integration / Automation"
        '
        'LabelSite
        '
        Me.LabelSite.AutoSize = True
        Me.LabelSite.Location = New System.Drawing.Point(17, 31)
        Me.LabelSite.Name = "LabelSite"
        Me.LabelSite.Size = New System.Drawing.Size(132, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelSite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelSite.TabIndex = 126
        Me.LabelSite.Text = "Visual Integration enabled:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(60, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 127
        Me.Label1.Text = "Monitored Folder:"
        '
        'LabAutomationFolder
        '
        Me.LabAutomationFolder.AutoSize = True
        Me.LabAutomationFolder.Location = New System.Drawing.Point(155, 54)
        Me.LabAutomationFolder.Name = "LabAutomationFolder"
        Me.LabAutomationFolder.Size = New System.Drawing.Size(16, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabAutomationFolder, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabAutomationFolder.TabIndex = 129
        Me.LabAutomationFolder.TabStop = True
        Me.LabAutomationFolder.Text = "..."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(179, 190)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 133
        Me.Label3.Text = "View"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(78, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(135, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 134
        Me.Label5.Text = "Copy PDF to Clipboard"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(179, 228)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label6.TabIndex = 135
        Me.Label6.Text = "Print"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(161, 167)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label7.TabIndex = 137
        Me.Label7.Text = "Module:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(63, 286)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(300, 15)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label8, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label8.TabIndex = 138
        Me.Label8.Text = "Comand line (to be added to a Visual Toolbar button) :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(240, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 130
        Me.Label2.Text = "Settings Controlled from the App Settings"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(369, 286)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(153, 15)
        Me.InboxControlStyler1.SetStyleSettings(Me.LinkLabel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LinkLabel1.TabIndex = 142
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "See Online Help for details"
        '
        'ChkView
        '
        Me.ChkView.AutoSize = True
        Me.ChkView.Location = New System.Drawing.Point(219, 190)
        Me.ChkView.Name = "ChkView"
        Me.ChkView.Size = New System.Drawing.Size(14, 13)
        Me.ChkView.TabIndex = 130
        UltraToolTipInfo1.ToolTipText = "Shows the selected document on the screen"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkView, UltraToolTipInfo1)
        '
        'ChkCopyToClipboard
        '
        Me.ChkCopyToClipboard.AutoSize = True
        Me.ChkCopyToClipboard.Location = New System.Drawing.Point(219, 209)
        Me.ChkCopyToClipboard.Name = "ChkCopyToClipboard"
        Me.ChkCopyToClipboard.Size = New System.Drawing.Size(14, 13)
        Me.ChkCopyToClipboard.TabIndex = 132
        UltraToolTipInfo2.ToolTipText = "Generates a PDF for the selected document, files and copies it to the clipboard"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkCopyToClipboard, UltraToolTipInfo2)
        '
        'ChkPrint
        '
        Me.ChkPrint.AutoSize = True
        Me.ChkPrint.Location = New System.Drawing.Point(219, 228)
        Me.ChkPrint.Name = "ChkPrint"
        Me.ChkPrint.Size = New System.Drawing.Size(14, 13)
        Me.ChkPrint.TabIndex = 131
        UltraToolTipInfo4.ToolTipText = resources.GetString("UltraToolTipInfo2.ToolTipText")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkPrint, UltraToolTipInfo4)
        '
        'TbCommandLine
        '
        Me.TbCommandLine.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.ForeColor = System.Drawing.Color.Maroon
        Me.TbCommandLine.Appearance = Appearance1
        Me.TbCommandLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbCommandLine.Location = New System.Drawing.Point(63, 306)
        Me.TbCommandLine.Multiline = True
        Me.TbCommandLine.Name = "TbCommandLine"
        Me.TbCommandLine.Size = New System.Drawing.Size(682, 103)
        Me.TbCommandLine.TabIndex = 136
        Me.TbCommandLine.Text = "Check the desired boxes to regenerate the script"
        '
        'ComboModules
        '
        ValueListItem1.DataValue = "Invoice"
        ValueListItem1.DisplayText = "Invoice"
        ValueListItem2.DataValue = "CO_Acknowledgement"
        ValueListItem2.DisplayText = "CO Acknowledgement"
        ValueListItem3.DataValue = "PO_Acknowledgement"
        ValueListItem3.DisplayText = "PO Acknowledgement"
        ValueListItem4.DataValue = "Quote"
        ValueListItem4.DisplayText = "Quote"
        ValueListItem5.DataValue = "Traveller"
        ValueListItem5.DisplayText = "Traveller"
        ValueListItem6.DataValue = "PickList"
        ValueListItem6.DisplayText = "PickList"
        Me.ComboModules.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.ComboModules.Location = New System.Drawing.Point(219, 163)
        Me.ComboModules.Name = "ComboModules"
        Me.ComboModules.Size = New System.Drawing.Size(144, 21)
        Me.ComboModules.TabIndex = 139
        '
        'BtnCopyToClipboard
        '
        Me.BtnCopyToClipboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCopyToClipboard.Location = New System.Drawing.Point(612, 275)
        Me.BtnCopyToClipboard.Name = "BtnCopyToClipboard"
        Me.BtnCopyToClipboard.Size = New System.Drawing.Size(132, 23)
        Me.BtnCopyToClipboard.TabIndex = 140
        Me.BtnCopyToClipboard.Text = "Copy script to clipboard"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'UltraPanel1
        '
        Me.UltraPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraPanel1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label2)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LabelSite)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ChkEnableVisualIntegration)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LabAutomationFolder)
        Me.UltraPanel1.Location = New System.Drawing.Point(63, 53)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(682, 88)
        Me.UltraPanel1.TabIndex = 141
        '
        'F_20_VisualIntegration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.BtnCopyToClipboard)
        Me.Controls.Add(Me.ComboModules)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TbCommandLine)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ChkCopyToClipboard)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ChkPrint)
        Me.Controls.Add(Me.ChkView)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_20_VisualIntegration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Visual Integration"
        CType(Me.ChkEnableVisualIntegration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkCopyToClipboard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbCommandLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboModules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ChkEnableVisualIntegration As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label4 As Label
    Friend WithEvents LabelSite As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LabAutomationFolder As LinkLabel
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents ChkView As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label3 As Label
    Friend WithEvents ChkCopyToClipboard As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ChkPrint As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TbCommandLine As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents ComboModules As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents BtnCopyToClipboard As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label2 As Label
    Friend WithEvents LinkLabel1 As LinkLabel
End Class
