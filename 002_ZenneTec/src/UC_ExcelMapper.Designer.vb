<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_ExcelMapper
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_ExcelMapper))
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_MASTER", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Type_Desc")
        Dim UltraGridColumn82 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SUMMARY_ACCOUNT")
        Dim UltraGridColumn84 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PARENT_ACCT_ID")
        Dim UltraGridColumn88 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn91 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACTIVE_FLAG")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MAPPED_ACCOUNT_ID")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MAPPED_ACC_DESC")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsMapped")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Clears the grid's filter", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.PanelConsolidationDefinitions = New Infragistics.Win.Misc.UltraPanel()
        Me.Chk_Disabled = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BtnRefreshExcel = New Infragistics.Win.Misc.UltraButton()
        Me.TB_EXCEL_FILE_COMPLETE_NAME = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_SEC_FRIENDLY_NAME = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BtnRefreshMasterAccounts = New Infragistics.Win.Misc.UltraButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CMBO_DATABASES_MASTER = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.PanelMasterDB = New Infragistics.Win.Misc.UltraPanel()
        Me.DGV_MASTER_ACCOUNTS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ACCOUNT_MASTERBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsConsolidatorAux = New ZenneTec.DsConsolidatorAux()
        Me.Panel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnClearMasterGridFilter = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_DGV_MASTER_ACCOUNTS = New System.Windows.Forms.Label()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.PanelSecondaryAccounts = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraSpreadsheet1 = New Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.PanelConsolidationDefinitions.ClientArea.SuspendLayout()
        Me.PanelConsolidationDefinitions.SuspendLayout()
        CType(Me.Chk_Disabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_EXCEL_FILE_COMPLETE_NAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_SEC_FRIENDLY_NAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES_MASTER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMasterDB.ClientArea.SuspendLayout()
        Me.PanelMasterDB.SuspendLayout()
        CType(Me.DGV_MASTER_ACCOUNTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACCOUNT_MASTERBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsConsolidatorAux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.ClientArea.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelSecondaryAccounts.ClientArea.SuspendLayout()
        Me.PanelSecondaryAccounts.SuspendLayout()
        CType(Me.UltraSpreadsheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelConsolidationDefinitions
        '
        Appearance1.BorderColor = System.Drawing.Color.Teal
        Me.PanelConsolidationDefinitions.Appearance = Appearance1
        Me.PanelConsolidationDefinitions.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'PanelConsolidationDefinitions.ClientArea
        '
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.Chk_Disabled)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.BtnRefreshExcel)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.TB_EXCEL_FILE_COMPLETE_NAME)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.Label6)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.TB_SEC_FRIENDLY_NAME)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.Label5)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.BtnRefreshMasterAccounts)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.Label3)
        Me.PanelConsolidationDefinitions.ClientArea.Controls.Add(Me.CMBO_DATABASES_MASTER)
        Me.PanelConsolidationDefinitions.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelConsolidationDefinitions.Location = New System.Drawing.Point(0, 0)
        Me.PanelConsolidationDefinitions.Name = "PanelConsolidationDefinitions"
        Me.PanelConsolidationDefinitions.Size = New System.Drawing.Size(1100, 50)
        Me.PanelConsolidationDefinitions.TabIndex = 115
        Me.PanelConsolidationDefinitions.UseAppStyling = False
        '
        'Chk_Disabled
        '
        Me.Chk_Disabled.BackColor = System.Drawing.Color.Transparent
        Me.Chk_Disabled.BackColorInternal = System.Drawing.Color.Transparent
        Me.Chk_Disabled.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chk_Disabled.Location = New System.Drawing.Point(561, 14)
        Me.Chk_Disabled.Name = "Chk_Disabled"
        Me.Chk_Disabled.Size = New System.Drawing.Size(69, 20)
        Me.Chk_Disabled.TabIndex = 125
        Me.Chk_Disabled.Text = "Disabled"
        UltraToolTipInfo1.ToolTipTextFormatted = "Disables the current mapping while preserving the definition for future use."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Chk_Disabled, UltraToolTipInfo1)
        Me.Chk_Disabled.UseAppStyling = False
        '
        'BtnRefreshExcel
        '
        Me.BtnRefreshExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRefreshExcel.Location = New System.Drawing.Point(1025, 13)
        Me.BtnRefreshExcel.Name = "BtnRefreshExcel"
        Me.BtnRefreshExcel.Size = New System.Drawing.Size(56, 23)
        Me.BtnRefreshExcel.TabIndex = 124
        Me.BtnRefreshExcel.Text = "Refresh"
        '
        'TB_EXCEL_FILE_COMPLETE_NAME
        '
        Me.TB_EXCEL_FILE_COMPLETE_NAME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance4.FontData.UnderlineAsString = "True"
        Appearance4.ForeColor = System.Drawing.Color.Blue
        Me.TB_EXCEL_FILE_COMPLETE_NAME.Appearance = Appearance4
        Me.TB_EXCEL_FILE_COMPLETE_NAME.Location = New System.Drawing.Point(797, 14)
        Me.TB_EXCEL_FILE_COMPLETE_NAME.Name = "TB_EXCEL_FILE_COMPLETE_NAME"
        Me.TB_EXCEL_FILE_COMPLETE_NAME.Size = New System.Drawing.Size(222, 21)
        Me.TB_EXCEL_FILE_COMPLETE_NAME.TabIndex = 123
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(284, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label6.TabIndex = 117
        Me.Label6.Text = "Mapped Friendly Name:"
        '
        'TB_SEC_FRIENDLY_NAME
        '
        Me.TB_SEC_FRIENDLY_NAME.Location = New System.Drawing.Point(410, 14)
        Me.TB_SEC_FRIENDLY_NAME.Name = "TB_SEC_FRIENDLY_NAME"
        Me.TB_SEC_FRIENDLY_NAME.Size = New System.Drawing.Size(113, 21)
        Me.TB_SEC_FRIENDLY_NAME.TabIndex = 6
        UltraToolTipInfo3.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo3.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_SEC_FRIENDLY_NAME, UltraToolTipInfo3)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(690, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 114
        Me.Label5.Text = "Excel file location:"
        '
        'BtnRefreshMasterAccounts
        '
        Appearance20.Image = My.Resources.Resources.eb_Refresh
        Me.BtnRefreshMasterAccounts.Appearance = Appearance20
        Me.BtnRefreshMasterAccounts.ImageSize = New System.Drawing.Size(12, 12)
        Me.BtnRefreshMasterAccounts.Location = New System.Drawing.Point(245, 13)
        Me.BtnRefreshMasterAccounts.Name = "BtnRefreshMasterAccounts"
        Me.BtnRefreshMasterAccounts.Size = New System.Drawing.Size(22, 23)
        Me.BtnRefreshMasterAccounts.TabIndex = 1
        Me.BtnRefreshMasterAccounts.Text = "Refresh"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(29, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "Master Database:"
        '
        'CMBO_DATABASES_MASTER
        '
        Me.CMBO_DATABASES_MASTER.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_DATABASES_MASTER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES_MASTER.Location = New System.Drawing.Point(126, 14)
        Me.CMBO_DATABASES_MASTER.Name = "CMBO_DATABASES_MASTER"
        Me.CMBO_DATABASES_MASTER.Size = New System.Drawing.Size(113, 21)
        Me.CMBO_DATABASES_MASTER.TabIndex = 0
        '
        'PanelMasterDB
        '
        '
        'PanelMasterDB.ClientArea
        '
        Me.PanelMasterDB.ClientArea.Controls.Add(Me.DGV_MASTER_ACCOUNTS)
        Me.PanelMasterDB.ClientArea.Controls.Add(Me.Panel1)
        Me.PanelMasterDB.DataBindings.Add(New System.Windows.Forms.Binding("Size", My.MySettings.Default, "PanelMasterDBSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.PanelMasterDB.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelMasterDB.Location = New System.Drawing.Point(0, 50)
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
        UltraGridColumn1.MaxWidth = 160
        UltraGridColumn1.Width = 8
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn2.Header.Caption = "Description"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 191
        UltraGridColumn55.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn55.Header.VisiblePosition = 2
        UltraGridColumn55.MaxWidth = 120
        UltraGridColumn55.MinWidth = 80
        UltraGridColumn55.Width = 80
        UltraGridColumn82.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn82.Header.VisiblePosition = 3
        UltraGridColumn82.Hidden = True
        UltraGridColumn84.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn84.Header.VisiblePosition = 4
        UltraGridColumn84.Hidden = True
        UltraGridColumn88.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn88.Header.VisiblePosition = 5
        UltraGridColumn88.Hidden = True
        UltraGridColumn91.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn91.Header.VisiblePosition = 6
        UltraGridColumn91.Hidden = True
        UltraGridColumn3.Header.VisiblePosition = 7
        UltraGridColumn3.Hidden = True
        UltraGridColumn3.Width = 115
        UltraGridColumn4.Header.VisiblePosition = 8
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.Width = 86
        UltraGridColumn9.Header.VisiblePosition = 9
        UltraGridColumn9.Hidden = True
        UltraGridColumn9.Width = 56
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn55, UltraGridColumn82, UltraGridColumn84, UltraGridColumn88, UltraGridColumn91, UltraGridColumn3, UltraGridColumn4, UltraGridColumn9})
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.MaxBandDepth = 1
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.AllowMultiCellOperations = Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.None
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.SelectedCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DGV_MASTER_ACCOUNTS.DisplayLayout.Override.SelectedRowAppearance = Appearance6
        Me.DGV_MASTER_ACCOUNTS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_MASTER_ACCOUNTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_MASTER_ACCOUNTS.Location = New System.Drawing.Point(0, 46)
        Me.DGV_MASTER_ACCOUNTS.Name = "DGV_MASTER_ACCOUNTS"
        Me.DGV_MASTER_ACCOUNTS.Size = New System.Drawing.Size(300, 304)
        Me.DGV_MASTER_ACCOUNTS.TabIndex = 109
        Me.DGV_MASTER_ACCOUNTS.Text = "UltraGrid1"
        Me.DGV_MASTER_ACCOUNTS.UseAppStyling = False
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
        'Panel1
        '
        '
        'Panel1.ClientArea
        '
        Me.Panel1.ClientArea.Controls.Add(Me.BtnClearMasterGridFilter)
        Me.Panel1.ClientArea.Controls.Add(Me.LBL_DGV_MASTER_ACCOUNTS)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(300, 46)
        Me.Panel1.TabIndex = 108
        '
        'BtnClearMasterGridFilter
        '
        Appearance3.Image = My.Resources.Resources.eb_Filter_Remove
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.BtnClearMasterGridFilter.Appearance = Appearance3
        Me.BtnClearMasterGridFilter.Location = New System.Drawing.Point(295, 12)
        Me.BtnClearMasterGridFilter.Name = "BtnClearMasterGridFilter"
        Me.BtnClearMasterGridFilter.Size = New System.Drawing.Size(23, 23)
        Me.BtnClearMasterGridFilter.TabIndex = 114
        UltraToolTipInfo5.ToolTipText = "Clears the grid's filter"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnClearMasterGridFilter, UltraToolTipInfo5)
        '
        'LBL_DGV_MASTER_ACCOUNTS
        '
        Me.LBL_DGV_MASTER_ACCOUNTS.AutoSize = True
        Me.LBL_DGV_MASTER_ACCOUNTS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DGV_MASTER_ACCOUNTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_DGV_MASTER_ACCOUNTS.Location = New System.Drawing.Point(9, 15)
        Me.LBL_DGV_MASTER_ACCOUNTS.Name = "LBL_DGV_MASTER_ACCOUNTS"
        Me.LBL_DGV_MASTER_ACCOUNTS.Size = New System.Drawing.Size(242, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_DGV_MASTER_ACCOUNTS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_DGV_MASTER_ACCOUNTS.TabIndex = 113
        Me.LBL_DGV_MASTER_ACCOUNTS.Text = "Posting Level Accounts (active):"
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.Location = New System.Drawing.Point(300, 50)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 5
        Me.UltraSplitter1.Size = New System.Drawing.Size(10, 350)
        Me.UltraSplitter1.TabIndex = 117
        '
        'PanelSecondaryAccounts
        '
        '
        'PanelSecondaryAccounts.ClientArea
        '
        Me.PanelSecondaryAccounts.ClientArea.Controls.Add(Me.UltraSpreadsheet1)
        Me.InboxControlStyler1.SetStyleSettings(Me.PanelSecondaryAccounts.ClientArea, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PanelSecondaryAccounts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSecondaryAccounts.Location = New System.Drawing.Point(310, 50)
        Me.PanelSecondaryAccounts.Name = "PanelSecondaryAccounts"
        Me.PanelSecondaryAccounts.Size = New System.Drawing.Size(790, 350)
        Me.PanelSecondaryAccounts.TabIndex = 118
        '
        'UltraSpreadsheet1
        '
        Me.UltraSpreadsheet1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraSpreadsheet1.Location = New System.Drawing.Point(0, 0)
        Me.UltraSpreadsheet1.Name = "UltraSpreadsheet1"
        Me.UltraSpreadsheet1.Size = New System.Drawing.Size(790, 350)
        Me.UltraSpreadsheet1.TabIndex = 1
        Me.UltraSpreadsheet1.Text = "UltraSpreadsheet1"
        Me.UltraSpreadsheet1.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 25000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 1
        '
        'UC_ExcelMapper
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelSecondaryAccounts)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.PanelMasterDB)
        Me.Controls.Add(Me.PanelConsolidationDefinitions)
        Me.Name = "UC_ExcelMapper"
        Me.Size = New System.Drawing.Size(1100, 400)
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PanelConsolidationDefinitions.ClientArea.ResumeLayout(False)
        Me.PanelConsolidationDefinitions.ClientArea.PerformLayout()
        Me.PanelConsolidationDefinitions.ResumeLayout(False)
        CType(Me.Chk_Disabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_EXCEL_FILE_COMPLETE_NAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_SEC_FRIENDLY_NAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES_MASTER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMasterDB.ClientArea.ResumeLayout(False)
        Me.PanelMasterDB.ResumeLayout(False)
        CType(Me.DGV_MASTER_ACCOUNTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACCOUNT_MASTERBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsConsolidatorAux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ClientArea.ResumeLayout(False)
        Me.Panel1.ClientArea.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.PanelSecondaryAccounts.ClientArea.ResumeLayout(False)
        Me.PanelSecondaryAccounts.ResumeLayout(False)
        CType(Me.UltraSpreadsheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelConsolidationDefinitions As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_SEC_FRIENDLY_NAME As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BtnRefreshMasterAccounts As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CMBO_DATABASES_MASTER As Infragistics.Win.UltraWinEditors.UltraComboEditor

    Friend WithEvents PanelMasterDB As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents PanelSecondaryAccounts As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents DsConsolidatorAux As ZenneTec.DsConsolidatorAux
    Friend WithEvents ACCOUNT_MASTERBindingSource As BindingSource
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents DGV_MASTER_ACCOUNTS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Panel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents BtnClearMasterGridFilter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LBL_DGV_MASTER_ACCOUNTS As Label
    Friend WithEvents TB_EXCEL_FILE_COMPLETE_NAME As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BtnRefreshExcel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Chk_Disabled As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraSpreadsheet1 As Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet
End Class
