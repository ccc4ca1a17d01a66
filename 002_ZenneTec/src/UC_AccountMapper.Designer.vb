<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_AccountMapper
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_AccountMapper))
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_MASTER", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Type_Desc")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SUMMARY_ACCOUNT")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PARENT_ACCT_ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACTIVE_FLAG")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MAPPED_ACCOUNT_ID")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object)))}, New Infragistics.Win.Appearance() {Appearance18})
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MAPPED_ACC_DESC")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsMapped")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance5 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, True, False, GetType(Boolean))}, New Infragistics.Win.Appearance() {Appearance19})
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Clears the grid's filter", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_SECONDARY", -1)
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Type_Desc")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SUMMARY_ACCOUNT")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PARENT_ACCT_ID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACTIVE_FLAG")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BtnMapAccount", 0)
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Clears the grid's filter", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.PanelConsolidationDefinitions = New Infragistics.Win.Misc.UltraPanel()
        Me.Chk_Disabled = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TB_SEC_CURRENCY_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_SEC_FRIENDLY_NAME = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_SEC_ENTITY_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BtnRefreshMasterAccounts = New Infragistics.Win.Misc.UltraButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnLoadCOASelectedDB = New Infragistics.Win.Misc.UltraButton()
        Me.CMBO_DATABASES_MASTER = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CMBO_DATABASES_SECONDARY = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelMasterDB = New Infragistics.Win.Misc.UltraPanel()
        Me.DGV_MASTER_ACCOUNTS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ACCOUNT_MASTERBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsConsolidatorAux = New ZenneTec.DsConsolidatorAux()
        Me.Panel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnClearMainGridFilter = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_DGV_MASTER_ACCOUNTS = New System.Windows.Forms.Label()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.PanelSecondaryAccounts = New Infragistics.Win.Misc.UltraPanel()
        Me.DGV_MAPPED_ACCOUNTS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ACCOUNT_SECONDARYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Panel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnClearSecondaryGridFilter = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_DGV_MAPPED_ACCOUNTS = New System.Windows.Forms.Label()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.PanelConsolidationDefinitions.ClientArea.SuspendLayout()
        Me.PanelConsolidationDefinitions.SuspendLayout()
        CType(Me.Chk_Disabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_SEC_CURRENCY_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_SEC_FRIENDLY_NAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_SEC_ENTITY_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES_MASTER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES_SECONDARY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMasterDB.ClientArea.SuspendLayout()
        Me.PanelMasterDB.SuspendLayout()
        CType(Me.DGV_MASTER_ACCOUNTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACCOUNT_MASTERBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsConsolidatorAux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.ClientArea.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelSecondaryAccounts.ClientArea.SuspendLayout()
        Me.PanelSecondaryAccounts.SuspendLayout()
        CType(Me.DGV_MAPPED_ACCOUNTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACCOUNT_SECONDARYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.ClientArea.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelConsolidationDefinitions
        '
        Appearance8.BorderColor = System.Drawing.Color.Teal
        Me.PanelConsolidationDefinitions.Appearance = Appearance8
        Me.PanelConsolidationDefinitions.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'PanelConsolidationDefinitions.ClientArea
        '
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.Chk_Disabled)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.Label7)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.TB_SEC_CURRENCY_ID)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.Label6)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.TB_SEC_FRIENDLY_NAME)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.TB_SEC_ENTITY_ID)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.Label5)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.BtnRefreshMasterAccounts)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.Label3)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.BtnLoadCOASelectedDB)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.CMBO_DATABASES_MASTER)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.CMBO_DATABASES_SECONDARY)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.Label1)
        Me.PanelConsolidationDefinitions.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelConsolidationDefinitions.Location = New System.Drawing.Point(0, 0)
        Me.PanelConsolidationDefinitions.Name = "PanelConsolidationDefinitions"
        Me.PanelConsolidationDefinitions.Size = New System.Drawing.Size(1100, 70)
        Me.PanelConsolidationDefinitions.TabIndex = 115
        Me.PanelConsolidationDefinitions.UseAppStyling = False
        '
        'Chk_Disabled
        '
        Me.Chk_Disabled.BackColor = System.Drawing.Color.Transparent
        Me.Chk_Disabled.BackColorInternal = System.Drawing.Color.Transparent
        Me.Chk_Disabled.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chk_Disabled.Location = New System.Drawing.Point(378, 11)
        Me.Chk_Disabled.Name = "Chk_Disabled"
        Me.Chk_Disabled.Size = New System.Drawing.Size(83, 20)
        Me.Chk_Disabled.TabIndex = 120
        Me.Chk_Disabled.Text = "Disabled"
        UltraToolTipInfo3.ToolTipTextFormatted = "Disables the current mapping while preserving the definition for future use."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Chk_Disabled, UltraToolTipInfo3)
        Me.Chk_Disabled.UseAppStyling = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(487, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 13)
        Me.Label7.TabIndex = 119
        Me.Label7.Text = "Mapped Currency Id:"
        '
        'TB_SEC_CURRENCY_ID
        '
        Me.TB_SEC_CURRENCY_ID.Location = New System.Drawing.Point(599, 39)
        Me.TB_SEC_CURRENCY_ID.Name = "TB_SEC_CURRENCY_ID"
        Me.TB_SEC_CURRENCY_ID.Size = New System.Drawing.Size(83, 21)
        Me.TB_SEC_CURRENCY_ID.TabIndex = 5
        UltraToolTipInfo4.ToolTipTextFormatted = "This field will be used as a filter in the Mapped Visual database. Enter the Curr" & _
            "ency Id exactly as defined in Visual."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_SEC_CURRENCY_ID, UltraToolTipInfo4)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(727, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 13)
        Me.Label6.TabIndex = 117
        Me.Label6.Text = "Mapped Friendly Name:"
        '
        'TB_SEC_FRIENDLY_NAME
        '
        Me.TB_SEC_FRIENDLY_NAME.Location = New System.Drawing.Point(853, 39)
        Me.TB_SEC_FRIENDLY_NAME.Name = "TB_SEC_FRIENDLY_NAME"
        Me.TB_SEC_FRIENDLY_NAME.Size = New System.Drawing.Size(117, 21)
        Me.TB_SEC_FRIENDLY_NAME.TabIndex = 6
        UltraToolTipInfo5.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo5.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_SEC_FRIENDLY_NAME, UltraToolTipInfo5)
        '
        'TB_SEC_ENTITY_ID
        '
        Me.TB_SEC_ENTITY_ID.Location = New System.Drawing.Point(378, 39)
        Me.TB_SEC_ENTITY_ID.Name = "TB_SEC_ENTITY_ID"
        Me.TB_SEC_ENTITY_ID.Size = New System.Drawing.Size(83, 21)
        Me.TB_SEC_ENTITY_ID.TabIndex = 4
        UltraToolTipInfo6.ToolTipTextFormatted = "This field will be used as a filter in the Mapped Visual database. Enter the Enti" & _
            "ty Id exactly as defined in Visual."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_SEC_ENTITY_ID, UltraToolTipInfo6)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(283, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = "Mapped Entity Id:"
        '
        'BtnRefreshMasterAccounts
        '
        Appearance4.Image = My.Resources.Resources.eb_Refresh
        Me.BtnRefreshMasterAccounts.Appearance = Appearance4
        Me.BtnRefreshMasterAccounts.ImageSize = New System.Drawing.Size(12, 12)
        Me.BtnRefreshMasterAccounts.Location = New System.Drawing.Point(245, 11)
        Me.BtnRefreshMasterAccounts.Name = "BtnRefreshMasterAccounts"
        Me.BtnRefreshMasterAccounts.Size = New System.Drawing.Size(22, 23)
        Me.BtnRefreshMasterAccounts.TabIndex = 1
        Me.BtnRefreshMasterAccounts.Text = "Refresh"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(29, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "Master Database:"
        '
        'BtnLoadCOASelectedDB
        '
        Appearance16.Image = My.Resources.Resources.eb_Refresh
        Me.BtnLoadCOASelectedDB.Appearance = Appearance16
        Me.BtnLoadCOASelectedDB.ImageSize = New System.Drawing.Size(12, 12)
        Me.BtnLoadCOASelectedDB.Location = New System.Drawing.Point(245, 38)
        Me.BtnLoadCOASelectedDB.Name = "BtnLoadCOASelectedDB"
        Me.BtnLoadCOASelectedDB.Size = New System.Drawing.Size(22, 23)
        Me.BtnLoadCOASelectedDB.TabIndex = 3
        Me.BtnLoadCOASelectedDB.Text = "Refresh"
        '
        'CMBO_DATABASES_MASTER
        '
        Me.CMBO_DATABASES_MASTER.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES_MASTER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES_MASTER.Location = New System.Drawing.Point(126, 12)
        Me.CMBO_DATABASES_MASTER.Name = "CMBO_DATABASES_MASTER"
        Me.CMBO_DATABASES_MASTER.Size = New System.Drawing.Size(113, 21)
        Me.CMBO_DATABASES_MASTER.TabIndex = 0
        '
        'CMBO_DATABASES_SECONDARY
        '
        Me.CMBO_DATABASES_SECONDARY.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES_SECONDARY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES_SECONDARY.Location = New System.Drawing.Point(126, 39)
        Me.CMBO_DATABASES_SECONDARY.Name = "CMBO_DATABASES_SECONDARY"
        Me.CMBO_DATABASES_SECONDARY.Size = New System.Drawing.Size(113, 21)
        Me.CMBO_DATABASES_SECONDARY.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = "Mapped Database:"
        '
        'PanelMasterDB
        '
        Me.PanelMasterDB.ClientArea.Controls.Add(Me.DGV_MASTER_ACCOUNTS)
        Me.PanelMasterDB.ClientArea.Controls.Add(Me.Panel2)
        Me.PanelMasterDB.DataBindings.Add(New System.Windows.Forms.Binding("Size", My.MySettings.Default, "PanelMasterDBSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.PanelMasterDB.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelMasterDB.Location = New System.Drawing.Point(0, 70)
        Me.PanelMasterDB.Name = "PanelMasterDB"
        Me.PanelMasterDB.Size = My.MySettings.Default.PanelMasterDBSize
        Me.PanelMasterDB.TabIndex = 116
        '
        'DGV_MASTER_ACCOUNTS
        '
        Me.DGV_MASTER_ACCOUNTS.AllowDrop = True
        Me.DGV_MASTER_ACCOUNTS.DataSource = Me.ACCOUNT_MASTERBindingSource
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 40
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 39
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 39
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Hidden = True
        UltraGridColumn14.Header.Caption = "Mapped Acc Id"
        UltraGridColumn14.Header.VisiblePosition = 7
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn14.ValueBasedAppearance = ConditionValueAppearance4
        UltraGridColumn14.Width = 39
        UltraGridColumn15.Header.Caption = "Mapped Acc Desc"
        UltraGridColumn15.Header.VisiblePosition = 8
        UltraGridColumn15.Width = 39
        UltraGridColumn16.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn16.Header.VisiblePosition = 9
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn16.ValueBasedAppearance = ConditionValueAppearance5
        UltraGridColumn16.Width = 83
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16})
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.MaxBandDepth = 1
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_MASTER_ACCOUNTS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_MASTER_ACCOUNTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_MASTER_ACCOUNTS.Location = New System.Drawing.Point(0, 46)
        Me.DGV_MASTER_ACCOUNTS.Name = "DGV_MASTER_ACCOUNTS"
        Me.DGV_MASTER_ACCOUNTS.Size = New System.Drawing.Size(300, 284)
        Me.DGV_MASTER_ACCOUNTS.TabIndex = 0
        Me.DGV_MASTER_ACCOUNTS.Text = "UltraGrid1"
        '
        'ACCOUNT_MASTERBindingSource
        '
        Me.ACCOUNT_MASTERBindingSource.DataMember = "ACCOUNT_MASTER"
        Me.ACCOUNT_MASTERBindingSource.DataSource = Me.DsConsolidatorAux
        '
        'DsConsolidatorAux
        '
        Me.DsConsolidatorAux.DataSetName = "DsConsolidatorAux"
        Me.DsConsolidatorAux.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Panel2
        '
        Me.Panel2.ClientArea.Controls.Add(Me.BtnClearMainGridFilter)
        Me.Panel2.ClientArea.Controls.Add(Me.LBL_DGV_MASTER_ACCOUNTS)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(300, 46)
        Me.Panel2.TabIndex = 0
        '
        'BtnClearMainGridFilter
        '
        Appearance3.Image = My.Resources.Resources.eb_Filter_Remove
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.BtnClearMainGridFilter.Appearance = Appearance3
        Me.BtnClearMainGridFilter.Location = New System.Drawing.Point(491, 12)
        Me.BtnClearMainGridFilter.Name = "BtnClearMainGridFilter"
        Me.BtnClearMainGridFilter.Size = New System.Drawing.Size(23, 23)
        Me.BtnClearMainGridFilter.TabIndex = 113
        UltraToolTipInfo1.ToolTipText = "Clears the grid's filter"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnClearMainGridFilter, UltraToolTipInfo1)
        '
        'LBL_DGV_MASTER_ACCOUNTS
        '
        Me.LBL_DGV_MASTER_ACCOUNTS.AutoSize = True
        Me.LBL_DGV_MASTER_ACCOUNTS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DGV_MASTER_ACCOUNTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_DGV_MASTER_ACCOUNTS.Location = New System.Drawing.Point(15, 15)
        Me.LBL_DGV_MASTER_ACCOUNTS.Name = "LBL_DGV_MASTER_ACCOUNTS"
        Me.LBL_DGV_MASTER_ACCOUNTS.Size = New System.Drawing.Size(370, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_DGV_MASTER_ACCOUNTS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_DGV_MASTER_ACCOUNTS.TabIndex = 112
        Me.LBL_DGV_MASTER_ACCOUNTS.Text = "Master Database Posting Level Accounts (active):"
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.Location = New System.Drawing.Point(300, 70)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 0
        Me.UltraSplitter1.Size = New System.Drawing.Size(6, 330)
        Me.UltraSplitter1.TabIndex = 117
        '
        'PanelSecondaryAccounts
        '
        Me.PanelSecondaryAccounts.ClientArea.Controls.Add(Me.DGV_MAPPED_ACCOUNTS)
        Me.PanelSecondaryAccounts.ClientArea.Controls.Add(Me.Panel1)
        Me.PanelSecondaryAccounts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSecondaryAccounts.Location = New System.Drawing.Point(306, 70)
        Me.PanelSecondaryAccounts.Name = "PanelSecondaryAccounts"
        Me.PanelSecondaryAccounts.Size = New System.Drawing.Size(794, 330)
        Me.PanelSecondaryAccounts.TabIndex = 118
        '
        'DGV_MAPPED_ACCOUNTS
        '
        Me.DGV_MAPPED_ACCOUNTS.AllowDrop = True
        Me.DGV_MAPPED_ACCOUNTS.DataSource = Me.ACCOUNT_SECONDARYBindingSource
        Me.DGV_MAPPED_ACCOUNTS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn8.Header.Caption = "Account Id"
        UltraGridColumn8.Header.VisiblePosition = 0
        UltraGridColumn8.MaxWidth = 160
        UltraGridColumn8.Width = 101
        UltraGridColumn9.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn9.Header.Caption = "Description"
        UltraGridColumn9.Header.VisiblePosition = 1
        UltraGridColumn9.Width = 498
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn10.Header.Caption = "Type"
        UltraGridColumn10.Header.VisiblePosition = 2
        UltraGridColumn10.MaxWidth = 120
        UltraGridColumn10.MinWidth = 80
        UltraGridColumn10.Width = 87
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn11.Header.VisiblePosition = 3
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn12.Header.VisiblePosition = 4
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn13.Header.VisiblePosition = 5
        UltraGridColumn13.Hidden = True
        UltraGridColumn17.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn17.Header.VisiblePosition = 6
        UltraGridColumn17.Hidden = True
        UltraGridColumn18.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn18.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance6.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance6.TextHAlignAsString = "Center"
        UltraGridColumn18.CellAppearance = Appearance6
        UltraGridColumn18.Header.Caption = "Map to Selected"
        UltraGridColumn18.Header.VisiblePosition = 7
        UltraGridColumn18.MaxWidth = 120
        UltraGridColumn18.MinWidth = 80
        UltraGridColumn18.NullText = "Map"
        UltraGridColumn18.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn18.Width = 87
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn17, UltraGridColumn18})
        Me.DGV_MAPPED_ACCOUNTS.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_MAPPED_ACCOUNTS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_MAPPED_ACCOUNTS.DisplayLayout.MaxBandDepth = 1
        Me.DGV_MAPPED_ACCOUNTS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_MAPPED_ACCOUNTS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_MAPPED_ACCOUNTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_MAPPED_ACCOUNTS.DisplayLayout.Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop
        Me.DGV_MAPPED_ACCOUNTS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_MAPPED_ACCOUNTS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_MAPPED_ACCOUNTS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_MAPPED_ACCOUNTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_MAPPED_ACCOUNTS.Location = New System.Drawing.Point(0, 46)
        Me.DGV_MAPPED_ACCOUNTS.Name = "DGV_MAPPED_ACCOUNTS"
        Me.DGV_MAPPED_ACCOUNTS.Size = New System.Drawing.Size(794, 284)
        Me.DGV_MAPPED_ACCOUNTS.TabIndex = 0
        Me.DGV_MAPPED_ACCOUNTS.Text = "UltraGrid1"
        '
        'ACCOUNT_SECONDARYBindingSource
        '
        Me.ACCOUNT_SECONDARYBindingSource.DataMember = "ACCOUNT_SECONDARY"
        Me.ACCOUNT_SECONDARYBindingSource.DataSource = Me.DsConsolidatorAux
        '
        'Panel1
        '
        Me.Panel1.ClientArea.Controls.Add(Me.BtnClearSecondaryGridFilter)
        Me.Panel1.ClientArea.Controls.Add(Me.LBL_DGV_MAPPED_ACCOUNTS)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(794, 46)
        Me.Panel1.TabIndex = 107
        '
        'BtnClearSecondaryGridFilter
        '
        Me.BtnClearSecondaryGridFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = My.Resources.Resources.eb_Filter_Remove
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.BtnClearSecondaryGridFilter.Appearance = Appearance2
        Me.BtnClearSecondaryGridFilter.Location = New System.Drawing.Point(766, 12)
        Me.BtnClearSecondaryGridFilter.Name = "BtnClearSecondaryGridFilter"
        Me.BtnClearSecondaryGridFilter.Size = New System.Drawing.Size(23, 23)
        Me.BtnClearSecondaryGridFilter.TabIndex = 114
        UltraToolTipInfo2.ToolTipText = "Clears the grid's filter"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnClearSecondaryGridFilter, UltraToolTipInfo2)
        '
        'LBL_DGV_MAPPED_ACCOUNTS
        '
        Me.LBL_DGV_MAPPED_ACCOUNTS.AutoSize = True
        Me.LBL_DGV_MAPPED_ACCOUNTS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DGV_MAPPED_ACCOUNTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_DGV_MAPPED_ACCOUNTS.Location = New System.Drawing.Point(18, 15)
        Me.LBL_DGV_MAPPED_ACCOUNTS.Name = "LBL_DGV_MAPPED_ACCOUNTS"
        Me.LBL_DGV_MAPPED_ACCOUNTS.Size = New System.Drawing.Size(378, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_DGV_MAPPED_ACCOUNTS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_DGV_MAPPED_ACCOUNTS.TabIndex = 113
        Me.LBL_DGV_MAPPED_ACCOUNTS.Text = "Mapped Database Posting Level Accounts (active):"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 25000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 1
        '
        'UC_AccountMapper
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelSecondaryAccounts)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.PanelMasterDB)
        Me.Controls.Add(Me.PanelConsolidationDefinitions)
        Me.Name = "UC_AccountMapper"
        Me.Size = New System.Drawing.Size(1100, 400)
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PanelConsolidationDefinitions.ClientArea.ResumeLayout(False)
        Me.PanelConsolidationDefinitions.ClientArea.PerformLayout()
        Me.PanelConsolidationDefinitions.ResumeLayout(False)
        CType(Me.Chk_Disabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_SEC_CURRENCY_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_SEC_FRIENDLY_NAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_SEC_ENTITY_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES_MASTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES_SECONDARY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMasterDB.ClientArea.ResumeLayout(False)
        Me.PanelMasterDB.ResumeLayout(False)
        CType(Me.DGV_MASTER_ACCOUNTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACCOUNT_MASTERBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsConsolidatorAux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ClientArea.ResumeLayout(False)
        Me.Panel2.ClientArea.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.PanelSecondaryAccounts.ClientArea.ResumeLayout(False)
        Me.PanelSecondaryAccounts.ResumeLayout(False)
        CType(Me.DGV_MAPPED_ACCOUNTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACCOUNT_SECONDARYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ClientArea.ResumeLayout(False)
        Me.Panel1.ClientArea.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelConsolidationDefinitions As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TB_SEC_CURRENCY_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_SEC_FRIENDLY_NAME As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_SEC_ENTITY_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BtnRefreshMasterAccounts As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnLoadCOASelectedDB As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CMBO_DATABASES_MASTER As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CMBO_DATABASES_SECONDARY As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelMasterDB As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents DGV_MASTER_ACCOUNTS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Panel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_DGV_MASTER_ACCOUNTS As System.Windows.Forms.Label
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents PanelSecondaryAccounts As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents DGV_MAPPED_ACCOUNTS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Panel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_DGV_MAPPED_ACCOUNTS As System.Windows.Forms.Label
    Friend WithEvents ACCOUNT_SECONDARYBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DsConsolidatorAux As ZenneTec.DsConsolidatorAux
    Friend WithEvents ACCOUNT_MASTERBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents BtnClearSecondaryGridFilter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnClearMainGridFilter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Chk_Disabled As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
