<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("CONFIG", -1)
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SETTING_NAME")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SETTING_MODULE")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SETTING_LABEL")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SETTING_VALUE")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SETTING_DESCRIPTION")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SETTING_ORDER")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Send this key to TORSATRA to activate this app", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Leave blank unless a password was provided by TORSATRA", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("This is an older authentication method that will be deprecated in the future.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FSettings))
        Me.TB_SYSADM_PSW = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DGV_CONFIG = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.CONFIGBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsConfig = New WelvoVex.DsConfig()
        Me.TB_SETTING_DESCRIPTION = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Btn_Save = New Infragistics.Win.Misc.UltraButton()
        Me.someName = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Btn_TermsAndCond = New Infragistics.Win.Misc.UltraButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_PIR = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Btn_Add_Inv_Gauge_Setting = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Delete_Inv_Gauge_Setting = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_RecreateConfigFile = New Infragistics.Win.Misc.UltraButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_FTP_PSW = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TB_RENTAL_CONTRACT_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_ACTIVATION_KEY = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_RENTAL_EXPIRE_DATE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.CHK_ENABLE_PERMMSION_CTROL = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BtnValidateLicenseIdAzure = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_TestDBConnection = New Infragistics.Win.Misc.UltraButton()
        Me.BtnValidateTrialKeyAzure = New Infragistics.Win.Misc.UltraButton()
        Me.TB_TRIAL_EXPIRE_DATE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_TRAIL_CONTRACT_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TbCustomAddOnsUpdateUrl = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        CType(Me.TB_SYSADM_PSW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_CONFIG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CONFIGBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_SETTING_DESCRIPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PIR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_FTP_PSW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_RENTAL_CONTRACT_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_ACTIVATION_KEY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_RENTAL_EXPIRE_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ENABLE_PERMMSION_CTROL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_TRIAL_EXPIRE_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_TRAIL_CONTRACT_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbCustomAddOnsUpdateUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TB_SYSADM_PSW
        '
        Me.TB_SYSADM_PSW.Location = New System.Drawing.Point(188, 46)
        Me.TB_SYSADM_PSW.Name = "TB_SYSADM_PSW"
        Me.TB_SYSADM_PSW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TB_SYSADM_PSW.Size = New System.Drawing.Size(151, 21)
        Me.TB_SYSADM_PSW.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(78, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "SYSADM Password:"
        '
        'DGV_CONFIG
        '
        Me.DGV_CONFIG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV_CONFIG.DataSource = Me.CONFIGBindingSource
        Me.DGV_CONFIG.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn7.Header.VisiblePosition = 0
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 1
        UltraGridColumn8.Hidden = True
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn3.Header.Caption = "Setting"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 217
        UltraGridColumn4.Header.Caption = "Value"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn7, UltraGridColumn8, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6})
        Me.DGV_CONFIG.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_CONFIG.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.DGV_CONFIG.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CONFIG.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ExtendFirstColumn
        Me.DGV_CONFIG.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CONFIG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_CONFIG.Location = New System.Drawing.Point(10, 158)
        Me.DGV_CONFIG.Name = "DGV_CONFIG"
        Me.DGV_CONFIG.Size = New System.Drawing.Size(822, 232)
        Me.DGV_CONFIG.TabIndex = 7
        Me.DGV_CONFIG.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'CONFIGBindingSource
        '
        Me.CONFIGBindingSource.DataMember = "CONFIG"
        Me.CONFIGBindingSource.DataSource = Me.DsConfig
        '
        'DsConfig
        '
        Me.DsConfig.DataSetName = "DsConfig"
        Me.DsConfig.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'TB_SETTING_DESCRIPTION
        '
        Me.TB_SETTING_DESCRIPTION.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_SETTING_DESCRIPTION.Location = New System.Drawing.Point(10, 396)
        Me.TB_SETTING_DESCRIPTION.Multiline = True
        Me.TB_SETTING_DESCRIPTION.Name = "TB_SETTING_DESCRIPTION"
        Me.TB_SETTING_DESCRIPTION.ReadOnly = True
        Me.TB_SETTING_DESCRIPTION.Size = New System.Drawing.Size(822, 67)
        Me.TB_SETTING_DESCRIPTION.TabIndex = 10
        '
        'Btn_Save
        '
        Me.Btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.FontData.BoldAsString = "True"
        Me.Btn_Save.Appearance = Appearance10
        Me.Btn_Save.Location = New System.Drawing.Point(659, 129)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(173, 23)
        Me.Btn_Save.TabIndex = 13
        Me.Btn_Save.Text = "Save && Close"
        '
        'someName
        '
        Me.someName.AutoSize = True
        Me.someName.Location = New System.Drawing.Point(281, 15)
        Me.someName.Name = "someName"
        Me.someName.Size = New System.Drawing.Size(28, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.someName, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.someName.TabIndex = 18
        Me.someName.Text = "PIR:"
        Me.someName.Visible = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 483)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(465, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "(**) By adding the required settings to run this application you agree with the t" &
    "erms and conditions."
        '
        'Btn_TermsAndCond
        '
        Me.Btn_TermsAndCond.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_TermsAndCond.Location = New System.Drawing.Point(691, 483)
        Me.Btn_TermsAndCond.Name = "Btn_TermsAndCond"
        Me.Btn_TermsAndCond.Size = New System.Drawing.Size(141, 23)
        Me.Btn_TermsAndCond.TabIndex = 23
        Me.Btn_TermsAndCond.Text = "Terms and Conditions"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 428)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label6.TabIndex = 26
        '
        'TB_PIR
        '
        Me.TB_PIR.Location = New System.Drawing.Point(315, 11)
        Me.TB_PIR.Name = "TB_PIR"
        Me.TB_PIR.ReadOnly = True
        Me.TB_PIR.Size = New System.Drawing.Size(151, 21)
        Me.TB_PIR.TabIndex = 27
        Me.TB_PIR.Text = "-"
        UltraToolTipInfo6.ToolTipText = "Send this key to TORSATRA to activate this app"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_PIR, UltraToolTipInfo6)
        Me.TB_PIR.Visible = False
        '
        'Btn_Add_Inv_Gauge_Setting
        '
        Me.Btn_Add_Inv_Gauge_Setting.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Add_Inv_Gauge_Setting.Location = New System.Drawing.Point(659, 42)
        Me.Btn_Add_Inv_Gauge_Setting.Name = "Btn_Add_Inv_Gauge_Setting"
        Me.Btn_Add_Inv_Gauge_Setting.Size = New System.Drawing.Size(173, 23)
        Me.Btn_Add_Inv_Gauge_Setting.TabIndex = 31
        Me.Btn_Add_Inv_Gauge_Setting.Text = "Add Inventory Gauge Setting"
        '
        'Btn_Delete_Inv_Gauge_Setting
        '
        Me.Btn_Delete_Inv_Gauge_Setting.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Delete_Inv_Gauge_Setting.Location = New System.Drawing.Point(659, 71)
        Me.Btn_Delete_Inv_Gauge_Setting.Name = "Btn_Delete_Inv_Gauge_Setting"
        Me.Btn_Delete_Inv_Gauge_Setting.Size = New System.Drawing.Size(173, 23)
        Me.Btn_Delete_Inv_Gauge_Setting.TabIndex = 32
        Me.Btn_Delete_Inv_Gauge_Setting.Text = "Delete Inventory Gauge Setting"
        '
        'Btn_RecreateConfigFile
        '
        Me.Btn_RecreateConfigFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_RecreateConfigFile.Location = New System.Drawing.Point(659, 13)
        Me.Btn_RecreateConfigFile.Name = "Btn_RecreateConfigFile"
        Me.Btn_RecreateConfigFile.Size = New System.Drawing.Size(173, 23)
        Me.Btn_RecreateConfigFile.TabIndex = 33
        Me.Btn_RecreateConfigFile.Text = "Re-Create Configuration file"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "FTP Password:"
        Me.Label2.Visible = False
        '
        'TB_FTP_PSW
        '
        Me.TB_FTP_PSW.Location = New System.Drawing.Point(96, 12)
        Me.TB_FTP_PSW.Name = "TB_FTP_PSW"
        Me.TB_FTP_PSW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TB_FTP_PSW.Size = New System.Drawing.Size(151, 21)
        Me.TB_FTP_PSW.TabIndex = 34
        UltraToolTipInfo1.ToolTipText = "Leave blank unless a password was provided by TORSATRA"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_FTP_PSW, UltraToolTipInfo1)
        Me.TB_FTP_PSW.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(366, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Activation Key (legacy):"
        Me.Label5.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(350, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "Expire Date:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(123, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "License Id:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(38, 104)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label8, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label8.TabIndex = 74
        Me.Label8.Text = "Trial / Secondary License Id:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(350, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label9, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label9.TabIndex = 73
        Me.Label9.Text = "Expire Date:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(34, 133)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(143, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label10, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label10.TabIndex = 77
        Me.Label10.Text = "Custom Add-Ons Update Url:"
        '
        'TB_RENTAL_CONTRACT_ID
        '
        Me.TB_RENTAL_CONTRACT_ID.Location = New System.Drawing.Point(188, 73)
        Me.TB_RENTAL_CONTRACT_ID.Name = "TB_RENTAL_CONTRACT_ID"
        Me.TB_RENTAL_CONTRACT_ID.PasswordChar = Global.Microsoft.VisualBasic.ChrW(120)
        Me.TB_RENTAL_CONTRACT_ID.Size = New System.Drawing.Size(151, 21)
        Me.TB_RENTAL_CONTRACT_ID.TabIndex = 49
        '
        'TB_ACTIVATION_KEY
        '
        Me.TB_ACTIVATION_KEY.Location = New System.Drawing.Point(490, 11)
        Me.TB_ACTIVATION_KEY.Name = "TB_ACTIVATION_KEY"
        Me.TB_ACTIVATION_KEY.Size = New System.Drawing.Size(151, 21)
        Me.TB_ACTIVATION_KEY.TabIndex = 47
        UltraToolTipInfo2.ToolTipText = "This is an older authentication method that will be deprecated in the future."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_ACTIVATION_KEY, UltraToolTipInfo2)
        Me.TB_ACTIVATION_KEY.Visible = False
        '
        'TB_RENTAL_EXPIRE_DATE
        '
        Appearance1.TextHAlignAsString = "Center"
        Me.TB_RENTAL_EXPIRE_DATE.Appearance = Appearance1
        Me.TB_RENTAL_EXPIRE_DATE.Location = New System.Drawing.Point(421, 73)
        Me.TB_RENTAL_EXPIRE_DATE.Name = "TB_RENTAL_EXPIRE_DATE"
        Me.TB_RENTAL_EXPIRE_DATE.ReadOnly = True
        Me.TB_RENTAL_EXPIRE_DATE.Size = New System.Drawing.Size(74, 21)
        Me.TB_RENTAL_EXPIRE_DATE.TabIndex = 61
        Me.TB_RENTAL_EXPIRE_DATE.UseAppStyling = False
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'CHK_ENABLE_PERMMSION_CTROL
        '
        Me.CHK_ENABLE_PERMMSION_CTROL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_ENABLE_PERMMSION_CTROL.Location = New System.Drawing.Point(391, 47)
        Me.CHK_ENABLE_PERMMSION_CTROL.Name = "CHK_ENABLE_PERMMSION_CTROL"
        Me.CHK_ENABLE_PERMMSION_CTROL.Size = New System.Drawing.Size(171, 20)
        Me.CHK_ENABLE_PERMMSION_CTROL.TabIndex = 70
        Me.CHK_ENABLE_PERMMSION_CTROL.Text = "Enable  Permissions Control"
        UltraToolTipInfo3.ToolTipTextFormatted = "When the Reports Permissions Control is disabled, users will be able to run any r" &
    "eport available within the Reports module of this app.&edsp;"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_ENABLE_PERMMSION_CTROL, UltraToolTipInfo3)
        '
        'BtnValidateLicenseIdAzure
        '
        Me.BtnValidateLicenseIdAzure.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnValidateLicenseIdAzure.Location = New System.Drawing.Point(501, 73)
        Me.BtnValidateLicenseIdAzure.Name = "BtnValidateLicenseIdAzure"
        Me.BtnValidateLicenseIdAzure.Size = New System.Drawing.Size(61, 21)
        Me.BtnValidateLicenseIdAzure.TabIndex = 68
        Me.BtnValidateLicenseIdAzure.Text = "Validate"
        '
        'Btn_TestDBConnection
        '
        Me.Btn_TestDBConnection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_TestDBConnection.Location = New System.Drawing.Point(659, 100)
        Me.Btn_TestDBConnection.Name = "Btn_TestDBConnection"
        Me.Btn_TestDBConnection.Size = New System.Drawing.Size(173, 23)
        Me.Btn_TestDBConnection.TabIndex = 69
        Me.Btn_TestDBConnection.Text = "Test database connections"
        '
        'BtnValidateTrialKeyAzure
        '
        Me.BtnValidateTrialKeyAzure.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnValidateTrialKeyAzure.Location = New System.Drawing.Point(501, 100)
        Me.BtnValidateTrialKeyAzure.Name = "BtnValidateTrialKeyAzure"
        Me.BtnValidateTrialKeyAzure.Size = New System.Drawing.Size(61, 21)
        Me.BtnValidateTrialKeyAzure.TabIndex = 75
        Me.BtnValidateTrialKeyAzure.Text = "Validate"
        '
        'TB_TRIAL_EXPIRE_DATE
        '
        Appearance2.TextHAlignAsString = "Center"
        Me.TB_TRIAL_EXPIRE_DATE.Appearance = Appearance2
        Me.TB_TRIAL_EXPIRE_DATE.Location = New System.Drawing.Point(421, 100)
        Me.TB_TRIAL_EXPIRE_DATE.Name = "TB_TRIAL_EXPIRE_DATE"
        Me.TB_TRIAL_EXPIRE_DATE.ReadOnly = True
        Me.TB_TRIAL_EXPIRE_DATE.Size = New System.Drawing.Size(74, 21)
        Me.TB_TRIAL_EXPIRE_DATE.TabIndex = 72
        Me.TB_TRIAL_EXPIRE_DATE.UseAppStyling = False
        '
        'TB_TRAIL_CONTRACT_ID
        '
        Me.TB_TRAIL_CONTRACT_ID.Location = New System.Drawing.Point(188, 100)
        Me.TB_TRAIL_CONTRACT_ID.Name = "TB_TRAIL_CONTRACT_ID"
        Me.TB_TRAIL_CONTRACT_ID.PasswordChar = Global.Microsoft.VisualBasic.ChrW(120)
        Me.TB_TRAIL_CONTRACT_ID.Size = New System.Drawing.Size(151, 21)
        Me.TB_TRAIL_CONTRACT_ID.TabIndex = 71
        '
        'TbCustomAddOnsUpdateUrl
        '
        Me.TbCustomAddOnsUpdateUrl.Location = New System.Drawing.Point(188, 129)
        Me.TbCustomAddOnsUpdateUrl.Name = "TbCustomAddOnsUpdateUrl"
        Me.TbCustomAddOnsUpdateUrl.Size = New System.Drawing.Size(307, 21)
        Me.TbCustomAddOnsUpdateUrl.TabIndex = 76
        '
        'FSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(844, 515)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TbCustomAddOnsUpdateUrl)
        Me.Controls.Add(Me.BtnValidateTrialKeyAzure)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TB_TRIAL_EXPIRE_DATE)
        Me.Controls.Add(Me.TB_TRAIL_CONTRACT_ID)
        Me.Controls.Add(Me.CHK_ENABLE_PERMMSION_CTROL)
        Me.Controls.Add(Me.Btn_TestDBConnection)
        Me.Controls.Add(Me.BtnValidateLicenseIdAzure)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TB_RENTAL_EXPIRE_DATE)
        Me.Controls.Add(Me.TB_RENTAL_CONTRACT_ID)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TB_ACTIVATION_KEY)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TB_FTP_PSW)
        Me.Controls.Add(Me.Btn_RecreateConfigFile)
        Me.Controls.Add(Me.Btn_Delete_Inv_Gauge_Setting)
        Me.Controls.Add(Me.Btn_Add_Inv_Gauge_Setting)
        Me.Controls.Add(Me.TB_PIR)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Btn_TermsAndCond)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.someName)
        Me.Controls.Add(Me.Btn_Save)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TB_SYSADM_PSW)
        Me.Controls.Add(Me.TB_SETTING_DESCRIPTION)
        Me.Controls.Add(Me.DGV_CONFIG)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Settings"
        CType(Me.TB_SYSADM_PSW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_CONFIG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CONFIGBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsConfig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_SETTING_DESCRIPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PIR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_FTP_PSW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_RENTAL_CONTRACT_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_ACTIVATION_KEY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_RENTAL_EXPIRE_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ENABLE_PERMMSION_CTROL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_TRIAL_EXPIRE_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_TRAIL_CONTRACT_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbCustomAddOnsUpdateUrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents TB_SYSADM_PSW As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As Label
    Friend WithEvents DsConfig As DsConfig
    Friend WithEvents CONFIGBindingSource As BindingSource
    Friend WithEvents DGV_CONFIG As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TB_SETTING_DESCRIPTION As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Btn_Save As Infragistics.Win.Misc.UltraButton
    Friend WithEvents someName As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Btn_TermsAndCond As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label6 As Label
    Friend WithEvents TB_PIR As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Btn_Add_Inv_Gauge_Setting As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Delete_Inv_Gauge_Setting As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_RecreateConfigFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label2 As Label
    Friend WithEvents TB_FTP_PSW As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents TB_RENTAL_CONTRACT_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As Label
    Friend WithEvents TB_ACTIVATION_KEY As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label7 As Label
    Friend WithEvents TB_RENTAL_EXPIRE_DATE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As Label
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents BtnValidateLicenseIdAzure As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_TestDBConnection As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CHK_ENABLE_PERMMSION_CTROL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnValidateTrialKeyAzure As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents TB_TRIAL_EXPIRE_DATE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_TRAIL_CONTRACT_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label10 As Label
    Friend WithEvents TbCustomAddOnsUpdateUrl As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
