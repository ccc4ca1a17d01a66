<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSalesAnalysis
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
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PROMISE_DATE")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DAYS_BEHIND")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PROMISE_DATE_SOURCE")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_NAME")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_ID")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_STATUS")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "R", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "F", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "H", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance4, Appearance2, Appearance3})
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_PO_REF")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LINE_NO")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_DESC")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MISC_REFERENCE")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ORDER_QTY")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UNIT_PRICE")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRADE_DISC_PERCENT")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GL_REVENUE_ACCT_ID")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SELL_RATE")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AMNT_TO_BE_SHIP_SYS_CURR")
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("BACKLOG", -1)
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Sales")
        Dim RibbonGroup11 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SA1")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SA2")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContCurrency")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SA3")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnLoadView")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnSaveView")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnResetGPDetailsGridLayout")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SA4")
        Dim ControlContainerTool4 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance("Gross Profit")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ControlContainerTool3 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContNowDoing")
        Dim ControlContainerTool5 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim ControlContainerTool6 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContFilters")
        Dim ControlContainerTool7 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDataSource")
        Dim ControlContainerTool8 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContCurrency")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnLoadView")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnSaveView")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnResetGPDetailsGridLayout")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ControlContainerTool10 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.DGV_BACKLOG = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.BACKLOGBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsSales = New ZenneTec.DsSales
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.PanelDatabase = New Infragistics.Win.Misc.UltraPanel
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ultraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.FSalesAnalysis_Fill_Panel = New Infragistics.Win.Misc.UltraPanel
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.DGV_BACKLOG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BACKLOGBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsSales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.PanelDatabase.ClientArea.SuspendLayout()
        Me.PanelDatabase.SuspendLayout()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FSalesAnalysis_Fill_Panel.ClientArea.SuspendLayout()
        Me.FSalesAnalysis_Fill_Panel.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.DGV_BACKLOG)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1184, 423)
        '
        'DGV_BACKLOG
        '
        Me.DGV_BACKLOG.DataSource = Me.BACKLOGBindingSource
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn13.Header.VisiblePosition = 1
        UltraGridColumn14.Header.VisiblePosition = 2
        UltraGridColumn2.Header.VisiblePosition = 3
        UltraGridColumn3.Header.VisiblePosition = 4
        UltraGridColumn4.Header.VisiblePosition = 5
        Appearance1.TextHAlignAsString = "Center"
        UltraGridColumn11.CellAppearance = Appearance1
        UltraGridColumn11.Header.VisiblePosition = 6
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(56, Byte), Integer))
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        UltraGridColumn11.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn5.Header.VisiblePosition = 7
        UltraGridColumn6.Header.VisiblePosition = 8
        UltraGridColumn7.Header.VisiblePosition = 9
        UltraGridColumn8.Header.VisiblePosition = 10
        UltraGridColumn9.Header.VisiblePosition = 11
        UltraGridColumn10.Header.VisiblePosition = 12
        UltraGridColumn12.Header.VisiblePosition = 13
        UltraGridColumn15.Header.VisiblePosition = 14
        UltraGridColumn16.Header.VisiblePosition = 15
        UltraGridColumn17.Header.VisiblePosition = 16
        UltraGridColumn18.Header.VisiblePosition = 17
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.Header.VisiblePosition = 18
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn13, UltraGridColumn14, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn11, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn12, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19})
        Me.DGV_BACKLOG.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_BACKLOG.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_BACKLOG.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_BACKLOG.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        Me.DGV_BACKLOG.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_BACKLOG.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_BACKLOG.DisplayLayout.UseFixedHeaders = True
        Me.DGV_BACKLOG.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_BACKLOG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_BACKLOG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_BACKLOG.Location = New System.Drawing.Point(0, 0)
        Me.DGV_BACKLOG.Name = "DGV_BACKLOG"
        Me.DGV_BACKLOG.Size = New System.Drawing.Size(1184, 423)
        Me.DGV_BACKLOG.TabIndex = 0
        Me.DGV_BACKLOG.Text = "Backlog"
        '
        'BACKLOGBindingSource
        '
        Me.BACKLOGBindingSource.DataMember = "BACKLOG"
        Me.BACKLOGBindingSource.DataSource = Me.DsSales
        '
        'DsSales
        '
        Me.DsSales.DataSetName = "DsSales"
        Me.DsSales.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1184, 448)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1184, 448)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.PanelDatabase)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1184, 448)
        '
        'PanelDatabase
        '
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance11.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDatabase.Appearance = Appearance11
        Me.PanelDatabase.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        '
        'PanelDatabase.ClientArea
        '
        Me.PanelDatabase.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PanelDatabase.Location = New System.Drawing.Point(976, 56)
        Me.PanelDatabase.Name = "PanelDatabase"
        Me.PanelDatabase.Size = New System.Drawing.Size(180, 73)
        Me.PanelDatabase.TabIndex = 145
        Me.PanelDatabase.UseAppStyling = False
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(20, 20)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(150, 28)
        Me.CMBO_DATABASES.TabIndex = 97
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Top
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Top"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1190, 174)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.UseAppStyling = False
        '
        'ultraToolbarsManager1
        '
        Me.ultraToolbarsManager1.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.True
        Me.ultraToolbarsManager1.DesignerFlags = 1
        Me.ultraToolbarsManager1.DockWithinContainer = Me
        Me.ultraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.ultraToolbarsManager1.LockToolbars = True
        Me.ultraToolbarsManager1.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.Slide
        Me.ultraToolbarsManager1.Office2007UICompatibility = False
        Me.ultraToolbarsManager1.Ribbon.AllowAutoHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.ultraToolbarsManager1.Ribbon.Caption = "Sales Analysis"
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Appearance12.FontData.SizeInPoints = 9.0!
        Me.ultraToolbarsManager1.Ribbon.CaptionAreaAppearance = Appearance12
        Appearance13.FontData.SizeInPoints = 7.5!
        Appearance13.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.CaptionAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance14.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance14.BorderColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Appearance14.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.HotTrackAppearance = Appearance14
        Appearance15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.ToolAppearance = Appearance15
        RibbonTab2.Caption = "Sales Analysis"
        RibbonGroup11.Caption = "Date Filters"
        RibbonGroup11.MergeOrder = 50
        ControlContainerTool1.ControlName = "PanelDates"
        ControlContainerTool1.InstanceProps.IsFirstInGroup = True
        ControlContainerTool1.InstanceProps.Width = 206
        RibbonGroup11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1})
        RibbonGroup1.Caption = "Options"
        RibbonGroup1.MergeOrder = 51
        ControlContainerTool2.ControlName = "PanelCurrency"
        ControlContainerTool2.InstanceProps.IsFirstInGroup = True
        ControlContainerTool2.InstanceProps.Width = 344
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool2})
        RibbonGroup1.Visible = False
        RibbonGroup2.Caption = "Main Actions"
        RibbonGroup2.MergeOrder = 53
        RibbonGroup2.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool15.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.ImageOnly
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool13.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool14, ButtonTool15, ButtonTool4, ButtonTool13, ButtonTool16})
        RibbonGroup3.Caption = "Database"
        RibbonGroup3.MergeOrder = 95
        ControlContainerTool4.ControlName = "PanelDatabase"
        ControlContainerTool4.InstanceProps.Width = 180
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool4})
        RibbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup11, RibbonGroup1, RibbonGroup2, RibbonGroup3})
        RibbonTab2.MergeOrder = 10
        Me.ultraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab2})
        Me.ultraToolbarsManager1.Ribbon.QuickAccessToolbar.Visible = False
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabAreaAppearance = Appearance5
        Appearance20.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance20.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance20.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.TabSettings.Appearance = Appearance20
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance21.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.ultraToolbarsManager1.Ribbon.TabSettings.SelectedTabItemAppearance = Appearance21
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabSettings.TabItemAppearance = Appearance23
        Me.ultraToolbarsManager1.Ribbon.Visible = True
        Me.ultraToolbarsManager1.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.ultraToolbarsManager1.SaveSettingsFormat = Infragistics.Win.SaveSettingsFormat.Xml
        Me.ultraToolbarsManager1.SettingsKey = "5"
        Me.ultraToolbarsManager1.ShowFontNamesInFont = False
        Me.ultraToolbarsManager1.ShowFullMenusDelay = 0
        Me.ultraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2013
        Appearance16.BackColor = System.Drawing.Color.OrangeRed
        Appearance16.Image = Global.ZenneTec.My.Resources.Resources.eb_Refresh2
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance16
        ButtonTool1.SharedPropsInternal.Caption = "Refresh"
        Appearance25.Image = Global.ZenneTec.My.Resources.Resources.eb_Export
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance25
        ButtonTool2.SharedPropsInternal.Caption = "Export to Excel"
        Appearance18.Image = Global.ZenneTec.My.Resources.Resources.eb_Filter_Remove
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance18
        ButtonTool3.SharedPropsInternal.Caption = "Remove Filters"
        ControlContainerTool3.SharedPropsInternal.Width = 266
        ControlContainerTool5.ControlName = "PanelDates"
        ControlContainerTool5.SharedPropsInternal.Width = 206
        ControlContainerTool6.CanSetWidth = True
        ControlContainerTool6.ControlName = "PanelFilters"
        ControlContainerTool7.ControlName = "PanelDataSources"
        ControlContainerTool8.ControlName = "PanelCurrency"
        ControlContainerTool8.SharedPropsInternal.Width = 344
        Appearance7.Image = Global.ZenneTec.My.Resources.Resources.eb_load_smartview
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        ButtonTool5.SharedPropsInternal.Caption = "Load View"
        ButtonTool5.SharedPropsInternal.Visible = False
        Appearance8.Image = Global.ZenneTec.My.Resources.Resources.eb_save_smartview
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        ButtonTool8.SharedPropsInternal.Caption = "Save View"
        ButtonTool8.SharedPropsInternal.Visible = False
        Appearance9.Image = Global.ZenneTec.My.Resources.Resources.eb_Layouts
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        ButtonTool11.SharedPropsInternal.Caption = "Reset Grid Layout"
        ControlContainerTool10.ControlName = "PanelDatabase"
        ControlContainerTool10.SharedPropsInternal.Width = 180
        Me.ultraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ControlContainerTool3, ControlContainerTool5, ControlContainerTool6, ControlContainerTool7, ControlContainerTool8, ButtonTool5, ButtonTool8, ButtonTool11, ControlContainerTool10})
        Me.ultraToolbarsManager1.UseAppStyling = False
        Me.ultraToolbarsManager1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Bottom
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 623)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Bottom"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1190, 1)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.UseAppStyling = False
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Left
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 174)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Left"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(1, 449)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.UseAppStyling = False
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Right
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1189, 174)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Right"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(1, 449)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.UseAppStyling = False
        '
        'FSalesAnalysis_Fill_Panel
        '
        '
        'FSalesAnalysis_Fill_Panel.ClientArea
        '
        Me.FSalesAnalysis_Fill_Panel.ClientArea.Controls.Add(Me.UltraTabControl1)
        Me.FSalesAnalysis_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FSalesAnalysis_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FSalesAnalysis_Fill_Panel.Location = New System.Drawing.Point(1, 174)
        Me.FSalesAnalysis_Fill_Panel.Name = "FSalesAnalysis_Fill_Panel"
        Me.FSalesAnalysis_Fill_Panel.Size = New System.Drawing.Size(1188, 449)
        Me.FSalesAnalysis_Fill_Panel.TabIndex = 8
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1188, 449)
        Me.UltraTabControl1.TabIndex = 1
        UltraTab1.Key = "Backlog"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Backlog"
        UltraTab1.ToolTipText = "Returns records with amount to be shipped > 0 with CO Status not X or C"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Bookings"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "Past Sales"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Hidden Controls"
        UltraTab4.Visible = False
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1184, 423)
        '
        'FSalesAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1190, 624)
        Me.Controls.Add(Me.FSalesAnalysis_Fill_Panel)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Top)
        Me.Name = "FSalesAnalysis"
        Me.Text = "FSalesAnalysis"
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.DGV_BACKLOG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BACKLOGBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsSales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.PanelDatabase.ClientArea.ResumeLayout(False)
        Me.PanelDatabase.ClientArea.PerformLayout()
        Me.PanelDatabase.ResumeLayout(False)
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FSalesAnalysis_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.FSalesAnalysis_Fill_Panel.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ultraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents FSalesAnalysis_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents DGV_BACKLOG As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PanelDatabase As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents BACKLOGBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DsSales As ZenneTec.DsSales
End Class
