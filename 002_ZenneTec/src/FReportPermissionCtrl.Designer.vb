<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FReportPermissionCtrl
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
        Me.components = New System.ComponentModel.Container()
        Dim REPORTS_PERMISSION_CTROL_Band As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("REPORTS_PERMISSION_CTROL", -1)
        Dim DATABASE_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DATABASE")
        Dim REPORT_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("REPORT_ID", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim USER_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USER_ID")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TorsatraFinancialReport_Band As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TorsatraFinancialReport", -1)
        Dim ReportId_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportId")
        Dim IsStandardReport_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsStandardReport")
        Dim Folder_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Folder")
        Dim Description_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim Title_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Title")
        Dim ReportTypeStr_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportTypeStr")
        Dim VerticalAnalysisBaseAccId_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VerticalAnalysisBaseAccId")
        Dim VerticalAnalysisBaseAccDesc_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VerticalAnalysisBaseAccDesc")
        Dim LastModified_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastModified")
        Dim LastModifiedBy_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastModifiedBy")
        Dim TotalNumberOfLines_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalNumberOfLines")
        Dim IsAlreadyAssignedToCurrentUser_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsAlreadyAssignedToCurrentUser")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Lines_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Lines")
        Dim Lines_Band As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Lines", 0)
        Dim NodeKey_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NodeKey")
        Dim ParentNodeKey_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ParentNodeKey")
        Dim NodeType_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NodeType")
        Dim NodeText_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NodeText")
        Dim NodeDescription_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NodeDescription")
        Dim AddOrSubstract_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddOrSubstract")
        Dim LineExtraInfo_UltraGridColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LineExtraInfo")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FReportPermissionCtrl))
        Me.DsReports = New ZenneTec.DsReports()
        Me.CMBO_USERS = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DsPermissions = New ZenneTec.DsPermissions()
        Me.REPORTS_PERMISSION_CTROLBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DGV_PERMISSION_CTRL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Btn_Save = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Add_Copy_Permission = New Infragistics.Win.Misc.UltraButton()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.USERSTableAdapter = New ZenneTec.DsPermissionsTableAdapters.USERSTableAdapter()
        Me.TableAdapterManager = New ZenneTec.DsPermissionsTableAdapters.TableAdapterManager()
        Me.LblUserFrom = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblUser = New System.Windows.Forms.Label()
        Me.Btn_Export_Rpt_List = New Infragistics.Win.Misc.UltraButton()
        Me.ChkEnableCopy = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CMBO_USERS_COPY_TO = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CmboReports = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TorsatraFinancialReportBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.DsReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_USERS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsPermissions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REPORTS_PERMISSION_CTROLBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_PERMISSION_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkEnableCopy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_USERS_COPY_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmboReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TorsatraFinancialReportBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DsReports
        '
        Me.DsReports.DataSetName = "DsReports"
        Me.DsReports.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'CMBO_USERS
        '
        Me.CMBO_USERS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_USERS.DisplayMember = "USER_ID"
        Me.CMBO_USERS.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_USERS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_USERS.LimitToList = True
        Me.CMBO_USERS.Location = New System.Drawing.Point(118, 64)
        Me.CMBO_USERS.Name = "CMBO_USERS"
        Me.CMBO_USERS.ShowOverflowIndicator = True
        Me.CMBO_USERS.Size = New System.Drawing.Size(125, 28)
        Me.CMBO_USERS.TabIndex = 4
        Me.CMBO_USERS.ValueMember = "USER_ID"
        '
        'DsPermissions
        '
        Me.DsPermissions.DataSetName = "DsPermissions"
        Me.DsPermissions.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'REPORTS_PERMISSION_CTROLBindingSource
        '
        Me.REPORTS_PERMISSION_CTROLBindingSource.DataMember = "REPORTS_PERMISSION_CTROL"
        Me.REPORTS_PERMISSION_CTROLBindingSource.DataSource = Me.DsPermissions
        '
        'DGV_PERMISSION_CTRL
        '
        Me.DGV_PERMISSION_CTRL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_PERMISSION_CTRL.DataSource = Me.REPORTS_PERMISSION_CTROLBindingSource
        Me.DGV_PERMISSION_CTRL.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        DATABASE_UltraGridColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        DATABASE_UltraGridColumn.Header.Caption = "Database"
        DATABASE_UltraGridColumn.Header.VisiblePosition = 0
        DATABASE_UltraGridColumn.Width = 101
        REPORT_ID.EditorComponent = Me.CmboReports
        REPORT_ID.Header.Caption = "Report Title"
        REPORT_ID.Header.VisiblePosition = 2
        REPORT_ID.Width = 390
        USER_ID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        USER_ID.Header.Caption = "User Id"
        USER_ID.Header.VisiblePosition = 1
        USER_ID.Width = 142
        REPORTS_PERMISSION_CTROL_Band.Columns.AddRange(New Object() {DATABASE_UltraGridColumn, REPORT_ID, USER_ID})
        Me.DGV_PERMISSION_CTRL.DisplayLayout.BandsSerializer.Add(REPORTS_PERMISSION_CTROL_Band)
        Me.DGV_PERMISSION_CTRL.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_PERMISSION_CTRL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.DGV_PERMISSION_CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_PERMISSION_CTRL.Location = New System.Drawing.Point(13, 102)
        Me.DGV_PERMISSION_CTRL.Name = "DGV_PERMISSION_CTRL"
        Me.DGV_PERMISSION_CTRL.Size = New System.Drawing.Size(654, 382)
        Me.DGV_PERMISSION_CTRL.TabIndex = 2
        Me.DGV_PERMISSION_CTRL.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Btn_Save
        '
        Me.Btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = My.Resources.Resources.eb_SaveAs
        Me.Btn_Save.Appearance = Appearance2
        Me.Btn_Save.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_Save.Location = New System.Drawing.Point(532, 66)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(135, 28)
        Me.Btn_Save.TabIndex = 75
        Me.Btn_Save.Text = "Save"
        '
        'Btn_Add_Copy_Permission
        '
        Me.Btn_Add_Copy_Permission.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.Image = My.Resources.Resources.eb_AddNew
        Me.Btn_Add_Copy_Permission.Appearance = Appearance4
        Me.Btn_Add_Copy_Permission.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_Add_Copy_Permission.Location = New System.Drawing.Point(391, 66)
        Me.Btn_Add_Copy_Permission.Name = "Btn_Add_Copy_Permission"
        Me.Btn_Add_Copy_Permission.Size = New System.Drawing.Size(135, 28)
        Me.Btn_Add_Copy_Permission.TabIndex = 73
        Me.Btn_Add_Copy_Permission.Text = "Add Permission"
        '
        'LblTitle
        '
        Me.LblTitle.AutoSize = True
        Me.LblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.22642!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitle.ForeColor = System.Drawing.Color.Black
        Me.LblTitle.Location = New System.Drawing.Point(20, 16)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(252, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblTitle, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblTitle.TabIndex = 76
        Me.LblTitle.Text = "Reports Permissions Control"
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(531, 12)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(137, 28)
        Me.CMBO_DATABASES.TabIndex = 94
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.Location = New System.Drawing.Point(433, 16)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelTitulo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelTitulo.TabIndex = 95
        Me.LabelTitulo.Text = "Database:"
        '
        'USERSTableAdapter
        '
        Me.USERSTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.UpdateOrder = ZenneTec.DsPermissionsTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'LblUserFrom
        '
        Me.LblUserFrom.AutoSize = True
        Me.LblUserFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUserFrom.Location = New System.Drawing.Point(12, 68)
        Me.LblUserFrom.Name = "LblUserFrom"
        Me.LblUserFrom.Size = New System.Drawing.Size(100, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblUserFrom, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblUserFrom.TabIndex = 98
        Me.LblUserFrom.Text = "Copy From:"
        Me.LblUserFrom.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 493)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(439, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "To remove permissions select the desired rows from the left margin and press the D" & _
    "elete key"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(78, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 104
        Me.Label1.Text = "To:"
        '
        'LblUser
        '
        Me.LblUser.AutoSize = True
        Me.LblUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUser.Location = New System.Drawing.Point(60, 69)
        Me.LblUser.Name = "LblUser"
        Me.LblUser.Size = New System.Drawing.Size(52, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblUser, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblUser.TabIndex = 105
        Me.LblUser.Text = "User:"
        '
        'Btn_Export_Rpt_List
        '
        Me.Btn_Export_Rpt_List.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.Image = My.Resources.Resources.eb_Export
        Me.Btn_Export_Rpt_List.Appearance = Appearance6
        Me.Btn_Export_Rpt_List.ImageSize = New System.Drawing.Size(18, 18)
        Me.Btn_Export_Rpt_List.Location = New System.Drawing.Point(355, 66)
        Me.Btn_Export_Rpt_List.Name = "Btn_Export_Rpt_List"
        Me.Btn_Export_Rpt_List.Size = New System.Drawing.Size(30, 28)
        Me.Btn_Export_Rpt_List.TabIndex = 100
        '
        'ChkEnableCopy
        '
        Me.ChkEnableCopy.AutoSize = True
        Me.ChkEnableCopy.Location = New System.Drawing.Point(250, 70)
        Me.ChkEnableCopy.Name = "ChkEnableCopy"
        Me.ChkEnableCopy.Size = New System.Drawing.Size(86, 17)
        Me.ChkEnableCopy.TabIndex = 101
        Me.ChkEnableCopy.Text = "Enable Copy"
        Me.ChkEnableCopy.UseAppStyling = False
        '
        'CMBO_USERS_COPY_TO
        '
        Me.CMBO_USERS_COPY_TO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_USERS_COPY_TO.DisplayMember = "USER_ID"
        Me.CMBO_USERS_COPY_TO.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_USERS_COPY_TO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_USERS_COPY_TO.LimitToList = True
        Me.CMBO_USERS_COPY_TO.Location = New System.Drawing.Point(118, 102)
        Me.CMBO_USERS_COPY_TO.Name = "CMBO_USERS_COPY_TO"
        Me.CMBO_USERS_COPY_TO.ShowOverflowIndicator = True
        Me.CMBO_USERS_COPY_TO.Size = New System.Drawing.Size(125, 28)
        Me.CMBO_USERS_COPY_TO.TabIndex = 106
        Me.CMBO_USERS_COPY_TO.ValueMember = "USER_ID"
        '
        'CmboReports
        '
        Me.CmboReports.DataSource = Me.TorsatraFinancialReportBindingSource
        Me.CmboReports.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        ReportId_UltraGridColumn.Header.VisiblePosition = 0
        ReportId_UltraGridColumn.Hidden = True
        IsStandardReport_UltraGridColumn.Header.VisiblePosition = 1
        IsStandardReport_UltraGridColumn.Hidden = True
        Folder_UltraGridColumn.Header.VisiblePosition = 2
        Folder_UltraGridColumn.Hidden = True
        Description_UltraGridColumn.Header.VisiblePosition = 3
        Description_UltraGridColumn.Hidden = True
        Title_UltraGridColumn.Header.VisiblePosition = 4
        Title_UltraGridColumn.Width = 250
        ReportTypeStr_UltraGridColumn.Header.VisiblePosition = 5
        ReportTypeStr_UltraGridColumn.Hidden = True
        VerticalAnalysisBaseAccId_UltraGridColumn.Header.VisiblePosition = 6
        VerticalAnalysisBaseAccId_UltraGridColumn.Hidden = True
        VerticalAnalysisBaseAccDesc_UltraGridColumn.Header.VisiblePosition = 7
        VerticalAnalysisBaseAccDesc_UltraGridColumn.Hidden = True
        LastModified_UltraGridColumn.Header.VisiblePosition = 8
        LastModified_UltraGridColumn.Hidden = True
        LastModifiedBy_UltraGridColumn.Header.VisiblePosition = 9
        LastModifiedBy_UltraGridColumn.Hidden = True
        TotalNumberOfLines_UltraGridColumn.Header.VisiblePosition = 10
        TotalNumberOfLines_UltraGridColumn.Hidden = True
        Appearance1.TextHAlignAsString = "Center"
        IsAlreadyAssignedToCurrentUser_UltraGridColumn.CellAppearance = Appearance1
        IsAlreadyAssignedToCurrentUser_UltraGridColumn.Header.Caption = "Already Assigned"
        IsAlreadyAssignedToCurrentUser_UltraGridColumn.Header.VisiblePosition = 11
        IsAlreadyAssignedToCurrentUser_UltraGridColumn.Width = 135
        Lines_UltraGridColumn.Header.VisiblePosition = 12
        TorsatraFinancialReport_Band.Columns.AddRange(New Object() {ReportId_UltraGridColumn, IsStandardReport_UltraGridColumn, Folder_UltraGridColumn, Description_UltraGridColumn, Title_UltraGridColumn, ReportTypeStr_UltraGridColumn, VerticalAnalysisBaseAccId_UltraGridColumn, VerticalAnalysisBaseAccDesc_UltraGridColumn, LastModified_UltraGridColumn, LastModifiedBy_UltraGridColumn, TotalNumberOfLines_UltraGridColumn, IsAlreadyAssignedToCurrentUser_UltraGridColumn, Lines_UltraGridColumn})
        NodeKey_UltraGridColumn.Header.VisiblePosition = 0
        ParentNodeKey_UltraGridColumn.Header.VisiblePosition = 1
        NodeType_UltraGridColumn.Header.VisiblePosition = 2
        NodeText_UltraGridColumn.Header.VisiblePosition = 3
        NodeDescription_UltraGridColumn.Header.VisiblePosition = 4
        AddOrSubstract_UltraGridColumn.Header.VisiblePosition = 5
        LineExtraInfo_UltraGridColumn.Header.VisiblePosition = 6
        Lines_Band.Columns.AddRange(New Object() {NodeKey_UltraGridColumn, ParentNodeKey_UltraGridColumn, NodeType_UltraGridColumn, NodeText_UltraGridColumn, NodeDescription_UltraGridColumn, AddOrSubstract_UltraGridColumn, LineExtraInfo_UltraGridColumn})
        Me.CmboReports.DisplayLayout.BandsSerializer.Add(TorsatraFinancialReport_Band)
        Me.CmboReports.DisplayLayout.BandsSerializer.Add(Lines_Band)
        Me.CmboReports.DisplayMember = "Title"
        Me.CmboReports.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.CmboReports.DropDownWidth = 390
        Me.CmboReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmboReports.LimitToList = True
        Me.CmboReports.Location = New System.Drawing.Point(11, 37)
        Me.CmboReports.Name = "CmboReports"
        Me.CmboReports.Size = New System.Drawing.Size(120, 22)
        Me.CmboReports.TabIndex = 108
        Me.CmboReports.ValueMember = "ReportId"
        Me.CmboReports.Visible = False
        '
        'TorsatraFinancialReportBindingSource
        '
        Me.TorsatraFinancialReportBindingSource.DataSource = GetType(BravoBex.FinBoard.TorsatraFinancialReport)
        '
        'FReportPermissionCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 517)
        Me.Controls.Add(Me.CmboReports)
        Me.Controls.Add(Me.DGV_PERMISSION_CTRL)
        Me.Controls.Add(Me.CMBO_USERS_COPY_TO)
        Me.Controls.Add(Me.LblUser)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ChkEnableCopy)
        Me.Controls.Add(Me.Btn_Export_Rpt_List)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LblUserFrom)
        Me.Controls.Add(Me.CMBO_DATABASES)
        Me.Controls.Add(Me.LabelTitulo)
        Me.Controls.Add(Me.LblTitle)
        Me.Controls.Add(Me.Btn_Save)
        Me.Controls.Add(Me.Btn_Add_Copy_Permission)
        Me.Controls.Add(Me.CMBO_USERS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FReportPermissionCtrl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Reports Permission Control"
        CType(Me.DsReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_USERS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsPermissions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REPORTS_PERMISSION_CTROLBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_PERMISSION_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkEnableCopy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_USERS_COPY_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmboReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TorsatraFinancialReportBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV_PERMISSION_CTRL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CMBO_USERS As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Btn_Save As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Add_Copy_Permission As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents DsPermissions As ZenneTec.DsPermissions
    Friend WithEvents USERSTableAdapter As ZenneTec.DsPermissionsTableAdapters.USERSTableAdapter
    Friend WithEvents TableAdapterManager As ZenneTec.DsPermissionsTableAdapters.TableAdapterManager
    Friend WithEvents REPORTS_PERMISSION_CTROLBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelTitulo As System.Windows.Forms.Label
    Friend WithEvents DsReports As DsReports
    Friend WithEvents LblUserFrom As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents Btn_Export_Rpt_List As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ChkEnableCopy As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblUser As System.Windows.Forms.Label
    Friend WithEvents CMBO_USERS_COPY_TO As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CmboReports As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TorsatraFinancialReportBindingSource As System.Windows.Forms.BindingSource
End Class
