<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPhysicalCount2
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("PHYS_COUNT_TAG", -1)
        Dim ROWID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ROWID")
        Dim PHYS_COUNT_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PHYS_COUNT_ID")
        Dim TAG_NO As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TAG_NO")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim GROUP_NO As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GROUP_NO")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PART_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim PRODUCT_CODE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRODUCT_CODE")
        Dim COMMODITY_CODE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COMMODITY_CODE")
        Dim COUNT_QTY As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COUNT_QTY")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition1 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.NotEquals, "0", False, GetType(String))
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition1}, New Infragistics.Win.Appearance() {Appearance4})
        Dim COUNT_USER_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COUNT_USER_ID")
        Dim RECOUNT_QTY As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RECOUNT_QTY")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition2 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.NotEquals, "0", False, GetType(String))
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition2}, New Infragistics.Win.Appearance() {Appearance6})
        Dim RECOUNT_USER_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RECOUNT_USER_ID")
        Dim COUNT_DATE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COUNT_DATE")
        Dim STATUS As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATUS")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition3 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "A", False, GetType(String))
        Dim OperatorCondition4 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "X", False, GetType(String))
        Dim ConditionValueAppearance3 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition3, OperatorCondition4}, New Infragistics.Win.Appearance() {Appearance8, Appearance9})
        Dim TRACE_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRACE_ID")
        Dim WAREHOUSE_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WAREHOUSE_ID")
        Dim WBS_CODE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WBS_CODE")
        Dim PROJ_REF_SEQ_NO As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PROJ_REF_SEQ_NO")
        Dim PROJ_REF_SUB_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PROJ_REF_SUB_ID")
        Dim DEPARTMENT_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DEPARTMENT_ID")
        Dim STOCK_UM As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STOCK_UM")
        Dim PartStatus As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PartStatus")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition5 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Obsolete", False, GetType(String))
        Dim ConditionValueAppearance4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition5}, New Infragistics.Win.Appearance() {Appearance10})
        Dim DESCRIPTION As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim LOCATION_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LOCATION_ID")
        Dim TotUnitCost As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotUnitCost")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComplementCondition1 As Infragistics.Win.ComplementCondition = New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, False, GetType(Object)))
        Dim ConditionValueAppearance5 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {ComplementCondition1}, New Infragistics.Win.Appearance() {Appearance12})
        Dim FIXED_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FIXED_COST")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComplementCondition2 As Infragistics.Win.ComplementCondition = New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object)))
        Dim ConditionValueAppearance6 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {ComplementCondition2}, New Infragistics.Win.Appearance() {Appearance14})
        Dim QTY_ON_HAND As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QTY_ON_HAND")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition6 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, "0", False, GetType(String))
        Dim OperatorCondition7 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))
        Dim ConditionValueAppearance7 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition6, OperatorCondition7}, New Infragistics.Win.Appearance() {Appearance16, Appearance17})
        Dim TotValueBeforeCount As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotValueBeforeCount")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition8 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, "0", False, GetType(String))
        Dim OperatorCondition9 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))
        Dim ConditionValueAppearance8 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition8, OperatorCondition9}, New Infragistics.Win.Appearance() {Appearance19, Appearance20})
        Dim TotValueAfterCount As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotValueAfterCount")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition10 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, "0", False, GetType(String))
        Dim OperatorCondition11 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String))
        Dim ConditionValueAppearance9 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition10, OperatorCondition11}, New Infragistics.Win.Appearance() {Appearance22, Appearance23})
        Dim Variance As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Variance")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition12 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, "0", False, GetType(String))
        Dim OperatorCondition13 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))
        Dim ConditionValueAppearance10 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition12, OperatorCondition13}, New Infragistics.Win.Appearance() {Appearance25, Appearance26})
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("TotValAfterCount", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "TotValueAfterCount", 27, True, "PHYS_COUNT_TAG", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings2 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("TotValBeroreCount", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "TotValueBeforeCount", 26, True, "PHYS_COUNT_TAG", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings3 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("TotVar", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Variance", 28, True, "PHYS_COUNT_TAG", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Resize Columns", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Creates a Pre-Populated Count Sheet with the Filtered records from the Phisical Count Tags", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Refreshes the existing tags from Visual.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Transfer the counts from this app to Visual. This is the last step before closing the Physical Inventory Count within Visual.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Loads the data collected during the physical count to the app so it can be verified and ad" &
        "justed if required. This is the last step before uploading the counts to Visual in step 4.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPhysicalCount2))
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("BtnDataCollection.UltraToolTip"), Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("PHYSICAL_COUNT", -1)
        Dim ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim DESCRIPTION1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim START_DATE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("START_DATE")
        Dim STARTING_TAG_NO As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STARTING_TAG_NO")
        Dim EXTRA_TAGS_BLANK As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EXTRA_TAGS_BLANK")
        Dim TAGS_PER_GROUP As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TAGS_PER_GROUP")
        Dim STATUS1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATUS")
        Dim LOCK_INVENTORY As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LOCK_INVENTORY")
        Dim ADJ_GL_ACCT_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ADJ_GL_ACCT_ID")
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_TAGS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.LblTagsCount = New System.Windows.Forms.Label()
        Me.BtnResizeColumns = New Infragistics.Win.Misc.UltraButton()
        Me.BtnQuickPrint = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_export_to_excel = New Infragistics.Win.Misc.UltraButton()
        Me.BtnCopyFilteredRowsToCountSheet = New Infragistics.Win.Misc.UltraButton()
        Me.PanelMenu = New Infragistics.Win.Misc.UltraPanel()
        Me.OptSetBlankSheetOrPrepopulated = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.LblNowDoing = New System.Windows.Forms.Label()
        Me.BtnRefreshTags = New Infragistics.Win.Misc.UltraButton()
        Me.BtnTransferCountsToVisual = New Infragistics.Win.Misc.UltraButton()
        Me.BtnUploadCountSheets = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnDataCollection = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_EnhancementReq = New System.Windows.Forms.Label()
        Me.COMBO_PHYS_COUNT = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraMessageBoxManager1 = New Infragistics.Win.UltraMessageBox.UltraMessageBoxManager(Me.components)
        Me.PHYS_COUNT_TAGBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsPhyCo = New WelvoVex.DsPhyCo()
        Me.PHYSICAL_COUNTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.DGV_TAGS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.PanelMenu.ClientArea.SuspendLayout()
        Me.PanelMenu.SuspendLayout()
        CType(Me.OptSetBlankSheetOrPrepopulated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.COMBO_PHYS_COUNT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.PHYS_COUNT_TAGBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsPhyCo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PHYSICAL_COUNTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.DGV_TAGS)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPanel1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1482, 520)
        '
        'DGV_TAGS
        '
        Me.DGV_TAGS.DataSource = Me.PHYS_COUNT_TAGBindingSource
        ROWID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        ROWID.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        ROWID.Header.VisiblePosition = 0
        ROWID.Hidden = True
        PHYS_COUNT_ID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        PHYS_COUNT_ID.Header.Caption = "Count Id"
        PHYS_COUNT_ID.Header.VisiblePosition = 1
        PHYS_COUNT_ID.Hidden = True
        PHYS_COUNT_ID.Width = 67
        TAG_NO.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance1.TextHAlignAsString = "Right"
        TAG_NO.CellAppearance = Appearance1
        TAG_NO.Header.Caption = "Tag#"
        TAG_NO.Header.VisiblePosition = 2
        TAG_NO.Width = 74
        GROUP_NO.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance2.TextHAlignAsString = "Right"
        GROUP_NO.CellAppearance = Appearance2
        GROUP_NO.Header.Caption = "Group#"
        GROUP_NO.Header.VisiblePosition = 3
        GROUP_NO.Hidden = True
        GROUP_NO.Width = 70
        PART_ID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        PART_ID.Header.Caption = "Part Id"
        PART_ID.Header.VisiblePosition = 4
        PART_ID.Width = 84
        PRODUCT_CODE.Header.Caption = "Product Code"
        PRODUCT_CODE.Header.VisiblePosition = 6
        COMMODITY_CODE.Header.Caption = "Commodity Code"
        COMMODITY_CODE.Header.VisiblePosition = 7
        Appearance3.TextHAlignAsString = "Right"
        COUNT_QTY.CellAppearance = Appearance3
        COUNT_QTY.Header.Caption = "Count Qty"
        COUNT_QTY.Header.VisiblePosition = 12
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance4.ForeColor = System.Drawing.Color.Black
        COUNT_QTY.ValueBasedAppearance = ConditionValueAppearance1
        COUNT_QTY.Width = 70
        COUNT_USER_ID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        COUNT_USER_ID.Header.Caption = "Count User Id"
        COUNT_USER_ID.Header.VisiblePosition = 14
        COUNT_USER_ID.Width = 62
        RECOUNT_QTY.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance5.TextHAlignAsString = "Right"
        RECOUNT_QTY.CellAppearance = Appearance5
        RECOUNT_QTY.Header.Caption = "Recount Qty"
        RECOUNT_QTY.Header.VisiblePosition = 13
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance6.ForeColor = System.Drawing.Color.Black
        RECOUNT_QTY.ValueBasedAppearance = ConditionValueAppearance2
        RECOUNT_QTY.Width = 58
        RECOUNT_USER_ID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        RECOUNT_USER_ID.Header.Caption = "Recount User"
        RECOUNT_USER_ID.Header.VisiblePosition = 15
        RECOUNT_USER_ID.Width = 56
        COUNT_DATE.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        COUNT_DATE.Header.Caption = "Count Date"
        COUNT_DATE.Header.VisiblePosition = 16
        COUNT_DATE.Hidden = True
        COUNT_DATE.Width = 48
        Appearance7.TextHAlignAsString = "Center"
        STATUS.CellAppearance = Appearance7
        STATUS.Header.Caption = "Tag Status"
        STATUS.Header.VisiblePosition = 17
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        STATUS.ValueBasedAppearance = ConditionValueAppearance3
        STATUS.Width = 66
        TRACE_ID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        TRACE_ID.Header.Caption = "Trace Id"
        TRACE_ID.Header.VisiblePosition = 18
        TRACE_ID.Width = 78
        WAREHOUSE_ID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        WAREHOUSE_ID.Header.Caption = "Whse Id"
        WAREHOUSE_ID.Header.VisiblePosition = 10
        WAREHOUSE_ID.Width = 68
        WBS_CODE.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        WBS_CODE.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        WBS_CODE.Header.VisiblePosition = 19
        WBS_CODE.Hidden = True
        PROJ_REF_SEQ_NO.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        PROJ_REF_SEQ_NO.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        PROJ_REF_SEQ_NO.Header.VisiblePosition = 20
        PROJ_REF_SEQ_NO.Hidden = True
        PROJ_REF_SUB_ID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        PROJ_REF_SUB_ID.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        PROJ_REF_SUB_ID.Header.VisiblePosition = 21
        PROJ_REF_SUB_ID.Hidden = True
        DEPARTMENT_ID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        DEPARTMENT_ID.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        DEPARTMENT_ID.Header.VisiblePosition = 22
        DEPARTMENT_ID.Hidden = True
        STOCK_UM.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        STOCK_UM.Header.Caption = "Stock UoM"
        STOCK_UM.Header.VisiblePosition = 8
        STOCK_UM.Width = 62
        PartStatus.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        PartStatus.Header.Caption = "Part Status"
        PartStatus.Header.VisiblePosition = 9
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        PartStatus.ValueBasedAppearance = ConditionValueAppearance4
        PartStatus.Width = 78
        DESCRIPTION.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        DESCRIPTION.Header.Caption = "Description"
        DESCRIPTION.Header.VisiblePosition = 5
        DESCRIPTION.Width = 68
        LOCATION_ID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        LOCATION_ID.Header.Caption = "Location Id"
        LOCATION_ID.Header.VisiblePosition = 11
        LOCATION_ID.Width = 120
        TotUnitCost.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance11.TextHAlignAsString = "Right"
        TotUnitCost.CellAppearance = Appearance11
        TotUnitCost.Format = "C2"
        TotUnitCost.Header.Caption = "Tot Unit Cost"
        TotUnitCost.Header.VisiblePosition = 23
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance12.ForeColor = System.Drawing.Color.Black
        TotUnitCost.ValueBasedAppearance = ConditionValueAppearance5
        FIXED_COST.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance13.TextHAlignAsString = "Right"
        FIXED_COST.CellAppearance = Appearance13
        FIXED_COST.Format = "C2"
        FIXED_COST.Header.Caption = "Fixed Cost"
        FIXED_COST.Header.VisiblePosition = 24
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance14.ForeColor = System.Drawing.Color.Black
        FIXED_COST.ValueBasedAppearance = ConditionValueAppearance6
        QTY_ON_HAND.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance15.TextHAlignAsString = "Right"
        QTY_ON_HAND.CellAppearance = Appearance15
        QTY_ON_HAND.Format = ""
        QTY_ON_HAND.Header.Caption = "Qty On Hand"
        QTY_ON_HAND.Header.VisiblePosition = 25
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(72, Byte), Integer))
        Appearance17.ForeColor = System.Drawing.Color.Black
        QTY_ON_HAND.ValueBasedAppearance = ConditionValueAppearance7
        Appearance18.TextHAlignAsString = "Right"
        TotValueBeforeCount.CellAppearance = Appearance18
        TotValueBeforeCount.Format = "C2"
        TotValueBeforeCount.Header.VisiblePosition = 26
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance20.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(72, Byte), Integer))
        Appearance20.ForeColor = System.Drawing.Color.Black
        TotValueBeforeCount.ValueBasedAppearance = ConditionValueAppearance8
        TotValueAfterCount.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance21.TextHAlignAsString = "Right"
        TotValueAfterCount.CellAppearance = Appearance21
        TotValueAfterCount.Format = "C2"
        TotValueAfterCount.Header.VisiblePosition = 27
        Appearance22.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance22.ForeColor = System.Drawing.Color.Black
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(72, Byte), Integer))
        Appearance23.ForeColor = System.Drawing.Color.Black
        TotValueAfterCount.ValueBasedAppearance = ConditionValueAppearance9
        Appearance24.TextHAlignAsString = "Right"
        Variance.CellAppearance = Appearance24
        Variance.Format = "C2"
        Variance.Header.VisiblePosition = 28
        Appearance25.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance25.ForeColor = System.Drawing.Color.Black
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(72, Byte), Integer))
        Appearance26.ForeColor = System.Drawing.Color.Black
        Variance.ValueBasedAppearance = ConditionValueAppearance10
        UltraGridBand1.Columns.AddRange(New Object() {ROWID, PHYS_COUNT_ID, TAG_NO, GROUP_NO, PART_ID, PRODUCT_CODE, COMMODITY_CODE, COUNT_QTY, COUNT_USER_ID, RECOUNT_QTY, RECOUNT_USER_ID, COUNT_DATE, STATUS, TRACE_ID, WAREHOUSE_ID, WBS_CODE, PROJ_REF_SEQ_NO, PROJ_REF_SUB_ID, DEPARTMENT_ID, STOCK_UM, PartStatus, DESCRIPTION, LOCATION_ID, TotUnitCost, FIXED_COST, QTY_ON_HAND, TotValueBeforeCount, TotValueAfterCount, Variance})
        Appearance27.FontData.BoldAsString = "True"
        Appearance27.TextHAlignAsString = "Right"
        SummarySettings1.Appearance = Appearance27
        SummarySettings1.DisplayFormat = "{0:###,###,###.00}"
        SummarySettings1.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Appearance28.FontData.BoldAsString = "True"
        Appearance28.TextHAlignAsString = "Right"
        SummarySettings2.Appearance = Appearance28
        SummarySettings2.DisplayFormat = "{0:###,###,###.00}"
        SummarySettings2.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Appearance29.FontData.BoldAsString = "True"
        Appearance29.TextHAlignAsString = "Right"
        SummarySettings3.Appearance = Appearance29
        SummarySettings3.DisplayFormat = "{0:###,###,###.00}"
        SummarySettings3.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        UltraGridBand1.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1, SummarySettings2, SummarySettings3})
        Me.DGV_TAGS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_TAGS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_TAGS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TAGS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_TAGS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.SingleSummaryBasedOnDataType
        Me.DGV_TAGS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TAGS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_TAGS.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Me.DGV_TAGS.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DGV_TAGS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_TAGS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_TAGS.Location = New System.Drawing.Point(0, 37)
        Me.DGV_TAGS.Name = "DGV_TAGS"
        Me.DGV_TAGS.Size = New System.Drawing.Size(1482, 483)
        Me.DGV_TAGS.TabIndex = 3
        Me.DGV_TAGS.Text = "Physical Count Tags "
        '
        'UltraPanel1
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LblTagsCount)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnResizeColumns)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnQuickPrint)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_export_to_excel)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1482, 37)
        Me.UltraPanel1.TabIndex = 4
        '
        'LblTagsCount
        '
        Me.LblTagsCount.AutoSize = True
        Me.LblTagsCount.BackColor = System.Drawing.Color.Transparent
        Me.LblTagsCount.Location = New System.Drawing.Point(12, 13)
        Me.LblTagsCount.Name = "LblTagsCount"
        Me.LblTagsCount.Size = New System.Drawing.Size(16, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblTagsCount, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.LblTagsCount.TabIndex = 9
        Me.LblTagsCount.Text = "..."
        '
        'BtnResizeColumns
        '
        Me.BtnResizeColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance30.Image = My.Resources.Resources.Columns
        Appearance30.ImageHAlign = Infragistics.Win.HAlign.Center
        Me.BtnResizeColumns.Appearance = Appearance30
        Me.BtnResizeColumns.Location = New System.Drawing.Point(1268, 6)
        Me.BtnResizeColumns.Name = "BtnResizeColumns"
        Me.BtnResizeColumns.Size = New System.Drawing.Size(29, 24)
        Me.BtnResizeColumns.TabIndex = 8
        UltraToolTipInfo1.ToolTipText = "Resize Columns"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResizeColumns, UltraToolTipInfo1)
        '
        'BtnQuickPrint
        '
        Me.BtnQuickPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance31.Image = My.Resources.Resources.Printer
        Me.BtnQuickPrint.Appearance = Appearance31
        Me.BtnQuickPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrint.ImageSize = New System.Drawing.Size(20, 20)
        Me.BtnQuickPrint.Location = New System.Drawing.Point(1390, 6)
        Me.BtnQuickPrint.Name = "BtnQuickPrint"
        Me.BtnQuickPrint.Size = New System.Drawing.Size(81, 24)
        Me.BtnQuickPrint.TabIndex = 7
        Me.BtnQuickPrint.Text = "Print"
        '
        'Btn_export_to_excel
        '
        Me.Btn_export_to_excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance32.Image = My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel.Appearance = Appearance32
        Me.Btn_export_to_excel.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_export_to_excel.Location = New System.Drawing.Point(1303, 6)
        Me.Btn_export_to_excel.Name = "Btn_export_to_excel"
        Me.Btn_export_to_excel.Size = New System.Drawing.Size(81, 24)
        Me.Btn_export_to_excel.TabIndex = 6
        Me.Btn_export_to_excel.Text = "Export"
        '
        'BtnCopyFilteredRowsToCountSheet
        '
        Appearance33.Image = My.Resources.Resources.circle2
        Me.BtnCopyFilteredRowsToCountSheet.Appearance = Appearance33
        Me.BtnCopyFilteredRowsToCountSheet.Enabled = False
        Me.BtnCopyFilteredRowsToCountSheet.ImageSize = New System.Drawing.Size(32, 32)
        Me.BtnCopyFilteredRowsToCountSheet.Location = New System.Drawing.Point(712, 49)
        Me.BtnCopyFilteredRowsToCountSheet.Name = "BtnCopyFilteredRowsToCountSheet"
        Me.BtnCopyFilteredRowsToCountSheet.Size = New System.Drawing.Size(157, 55)
        Me.BtnCopyFilteredRowsToCountSheet.TabIndex = 10
        Me.BtnCopyFilteredRowsToCountSheet.Text = "Create Pre-Populated Count Sheet"
        UltraToolTipInfo2.ToolTipText = "Creates a Pre-Populated Count Sheet with the Filtered records from the Phisical C" &
    "ount Tags"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnCopyFilteredRowsToCountSheet, UltraToolTipInfo2)
        '
        'PanelMenu
        '
        Me.PanelMenu.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'PanelMenu.ClientArea
        '
        Me.PanelMenu.ClientArea.Controls.Add(Me.OptSetBlankSheetOrPrepopulated)
        Me.PanelMenu.ClientArea.Controls.Add(Me.BtnCopyFilteredRowsToCountSheet)
        Me.PanelMenu.ClientArea.Controls.Add(Me.LblNowDoing)
        Me.PanelMenu.ClientArea.Controls.Add(Me.BtnRefreshTags)
        Me.PanelMenu.ClientArea.Controls.Add(Me.BtnTransferCountsToVisual)
        Me.PanelMenu.ClientArea.Controls.Add(Me.BtnUploadCountSheets)
        Me.PanelMenu.ClientArea.Controls.Add(Me.Label1)
        Me.PanelMenu.ClientArea.Controls.Add(Me.BtnDataCollection)
        Me.PanelMenu.ClientArea.Controls.Add(Me.LBL_EnhancementReq)
        Me.PanelMenu.ClientArea.Controls.Add(Me.COMBO_PHYS_COUNT)
        Me.PanelMenu.ClientArea.Controls.Add(Me.Label5)
        Me.PanelMenu.ClientArea.Controls.Add(Me.LabelTitulo)
        Me.PanelMenu.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PanelMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMenu.Location = New System.Drawing.Point(0, 0)
        Me.PanelMenu.Name = "PanelMenu"
        Me.PanelMenu.Size = New System.Drawing.Size(1484, 119)
        Me.PanelMenu.TabIndex = 1
        '
        'OptSetBlankSheetOrPrepopulated
        '
        Me.OptSetBlankSheetOrPrepopulated.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OptSetBlankSheetOrPrepopulated.CheckedIndex = 0
        Me.OptSetBlankSheetOrPrepopulated.ItemOrigin = New System.Drawing.Point(5, 5)
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = "Use blank Count Sheets"
        ValueListItem1.DisplayText = "Use blank Count Sheets"
        ValueListItem2.DataValue = "Use Pre-Populated Count Sheets"
        ValueListItem2.DisplayText = "Use Pre-Populated Count Sheets"
        Me.OptSetBlankSheetOrPrepopulated.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.OptSetBlankSheetOrPrepopulated.ItemSpacingVertical = 4
        Me.OptSetBlankSheetOrPrepopulated.Location = New System.Drawing.Point(1201, 53)
        Me.OptSetBlankSheetOrPrepopulated.Name = "OptSetBlankSheetOrPrepopulated"
        Me.OptSetBlankSheetOrPrepopulated.Size = New System.Drawing.Size(205, 51)
        Me.OptSetBlankSheetOrPrepopulated.TabIndex = 124
        Me.OptSetBlankSheetOrPrepopulated.Text = "Use blank Count Sheets"
        '
        'LblNowDoing
        '
        Me.LblNowDoing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblNowDoing.AutoSize = True
        Me.LblNowDoing.BackColor = System.Drawing.Color.Transparent
        Me.LblNowDoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNowDoing.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblNowDoing.Location = New System.Drawing.Point(363, 11)
        Me.LblNowDoing.Name = "LblNowDoing"
        Me.LblNowDoing.Size = New System.Drawing.Size(14, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblNowDoing, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblNowDoing.TabIndex = 123
        Me.LblNowDoing.Text = "."
        '
        'BtnRefreshTags
        '
        Appearance34.FontData.BoldAsString = "False"
        Appearance34.FontData.SizeInPoints = 10.0!
        Appearance34.Image = My.Resources.Resources.circle1
        Me.BtnRefreshTags.Appearance = Appearance34
        Me.BtnRefreshTags.ImageSize = New System.Drawing.Size(32, 32)
        Me.BtnRefreshTags.Location = New System.Drawing.Point(386, 49)
        Me.BtnRefreshTags.Name = "BtnRefreshTags"
        Me.BtnRefreshTags.Size = New System.Drawing.Size(157, 55)
        Me.BtnRefreshTags.TabIndex = 122
        Me.BtnRefreshTags.Text = "Refresh" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tags/Counts"
        UltraToolTipInfo3.ToolTipText = "Refreshes the existing tags from Visual."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnRefreshTags, UltraToolTipInfo3)
        '
        'BtnTransferCountsToVisual
        '
        Appearance35.FontData.BoldAsString = "False"
        Appearance35.FontData.SizeInPoints = 10.0!
        Appearance35.Image = My.Resources.Resources.circle4
        Appearance35.TextHAlignAsString = "Center"
        Me.BtnTransferCountsToVisual.Appearance = Appearance35
        Me.BtnTransferCountsToVisual.ImageSize = New System.Drawing.Size(32, 32)
        Me.BtnTransferCountsToVisual.Location = New System.Drawing.Point(1038, 49)
        Me.BtnTransferCountsToVisual.Name = "BtnTransferCountsToVisual"
        Me.BtnTransferCountsToVisual.Size = New System.Drawing.Size(157, 55)
        Me.BtnTransferCountsToVisual.TabIndex = 121
        Me.BtnTransferCountsToVisual.Text = "Transfer Counts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " to Visual"
        UltraToolTipInfo4.ToolTipText = "Transfer the counts from this app to Visual. This is the last step before closing" &
    " the Physical Inventory Count within Visual."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnTransferCountsToVisual, UltraToolTipInfo4)
        '
        'BtnUploadCountSheets
        '
        Appearance36.FontData.BoldAsString = "False"
        Appearance36.FontData.SizeInPoints = 10.0!
        Appearance36.Image = My.Resources.Resources.circle3
        Appearance36.TextHAlignAsString = "Center"
        Me.BtnUploadCountSheets.Appearance = Appearance36
        Me.BtnUploadCountSheets.ImageSize = New System.Drawing.Size(32, 32)
        Me.BtnUploadCountSheets.Location = New System.Drawing.Point(875, 49)
        Me.BtnUploadCountSheets.Name = "BtnUploadCountSheets"
        Me.BtnUploadCountSheets.Size = New System.Drawing.Size(157, 55)
        Me.BtnUploadCountSheets.TabIndex = 120
        Me.BtnUploadCountSheets.Text = "Load count sheet" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from file"
        UltraToolTipInfo5.ToolTipText = "Loads the data collected during the physical count to the app so it can be verifi" &
    "ed and adjusted if required. This is the last step before uploading the counts t" &
    "o Visual in step 4."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnUploadCountSheets, UltraToolTipInfo5)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 118
        Me.Label1.Text = "Count Id:"
        '
        'BtnDataCollection
        '
        Appearance37.FontData.BoldAsString = "False"
        Appearance37.FontData.SizeInPoints = 10.0!
        Appearance37.Image = My.Resources.Resources.circle2
        Appearance37.TextHAlignAsString = "Center"
        Me.BtnDataCollection.Appearance = Appearance37
        Me.BtnDataCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.BtnDataCollection.Location = New System.Drawing.Point(549, 49)
        Me.BtnDataCollection.Name = "BtnDataCollection"
        Me.BtnDataCollection.Size = New System.Drawing.Size(157, 55)
        Me.BtnDataCollection.TabIndex = 117
        Me.BtnDataCollection.Text = "Launch Mobile" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Data Collection"
        UltraToolTipInfo6.ToolTipText = resources.GetString("UltraToolTipInfo5.ToolTipText")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnDataCollection, UltraToolTipInfo6)
        '
        'LBL_EnhancementReq
        '
        Me.LBL_EnhancementReq.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_EnhancementReq.AutoSize = True
        Me.LBL_EnhancementReq.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LBL_EnhancementReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_EnhancementReq.ForeColor = System.Drawing.Color.Blue
        Me.LBL_EnhancementReq.Location = New System.Drawing.Point(1069, 13)
        Me.LBL_EnhancementReq.Name = "LBL_EnhancementReq"
        Me.LBL_EnhancementReq.Size = New System.Drawing.Size(116, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_EnhancementReq, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_EnhancementReq.TabIndex = 115
        Me.LBL_EnhancementReq.Text = "Request Enhancement"
        '
        'COMBO_PHYS_COUNT
        '
        Appearance38.FontData.SizeInPoints = 12.0!
        Me.COMBO_PHYS_COUNT.Appearance = Appearance38
        Me.COMBO_PHYS_COUNT.DataSource = Me.PHYSICAL_COUNTBindingSource
        ID.Header.Caption = "Count Id"
        ID.Header.VisiblePosition = 0
        ID.Width = 96
        DESCRIPTION1.Header.Caption = "Description"
        DESCRIPTION1.Header.VisiblePosition = 1
        DESCRIPTION1.Width = 203
        START_DATE.Header.VisiblePosition = 2
        START_DATE.Hidden = True
        STARTING_TAG_NO.Header.VisiblePosition = 3
        STARTING_TAG_NO.Hidden = True
        EXTRA_TAGS_BLANK.Header.Caption = "Extra Tags Blank"
        EXTRA_TAGS_BLANK.Header.VisiblePosition = 4
        EXTRA_TAGS_BLANK.Hidden = True
        TAGS_PER_GROUP.Header.VisiblePosition = 5
        TAGS_PER_GROUP.Hidden = True
        STATUS1.Header.VisiblePosition = 6
        STATUS1.Hidden = True
        LOCK_INVENTORY.Header.VisiblePosition = 7
        LOCK_INVENTORY.Hidden = True
        ADJ_GL_ACCT_ID.Header.VisiblePosition = 8
        ADJ_GL_ACCT_ID.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {ID, DESCRIPTION1, START_DATE, STARTING_TAG_NO, EXTRA_TAGS_BLANK, TAGS_PER_GROUP, STATUS1, LOCK_INVENTORY, ADJ_GL_ACCT_ID})
        Me.COMBO_PHYS_COUNT.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.COMBO_PHYS_COUNT.DisplayMember = "DESCRIPTION"
        Me.COMBO_PHYS_COUNT.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2013
        Me.COMBO_PHYS_COUNT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COMBO_PHYS_COUNT.Location = New System.Drawing.Point(66, 49)
        Me.COMBO_PHYS_COUNT.Name = "COMBO_PHYS_COUNT"
        Me.COMBO_PHYS_COUNT.Size = New System.Drawing.Size(314, 29)
        Me.COMBO_PHYS_COUNT.TabIndex = 2
        Me.COMBO_PHYS_COUNT.ValueMember = "ID"
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(21, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 114
        Me.Label5.Text = "Physical Count"
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.BackColor = System.Drawing.Color.Transparent
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelTitulo.Location = New System.Drawing.Point(1218, 11)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelTitulo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelTitulo.TabIndex = 113
        Me.LabelTitulo.Text = "Database:"
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(1316, 7)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(150, 28)
        Me.CMBO_DATABASES.TabIndex = 112
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.AllowTabMoving = True
        Me.UltraTabControl1.CloseButtonLocation = Infragistics.Win.UltraWinTabs.TabCloseButtonLocation.FixedRight
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 119)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1484, 543)
        Me.UltraTabControl1.SpaceAfterTabs = New Infragistics.Win.DefaultableInteger(5)
        Me.UltraTabControl1.SpaceBeforeTabs = New Infragistics.Win.DefaultableInteger(5)
        Me.UltraTabControl1.TabIndex = 5
        UltraTab1.AllowClosing = Infragistics.Win.DefaultableBoolean.[False]
        UltraTab1.CloseButtonVisibility = Infragistics.Win.UltraWinTabs.TabCloseButtonVisibility.Never
        UltraTab1.Key = "Physical Count Tags"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Physical Count Tags (From Visual)"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2010
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1482, 520)
        '
        'UltraMessageBoxManager1
        '
        Me.UltraMessageBoxManager1.ContainingControl = Me
        '
        'PHYS_COUNT_TAGBindingSource
        '
        Me.PHYS_COUNT_TAGBindingSource.DataMember = "PHYS_COUNT_TAG"
        Me.PHYS_COUNT_TAGBindingSource.DataSource = Me.DsPhyCo
        '
        'DsPhyCo
        '
        Me.DsPhyCo.DataSetName = "DsPhyCo"
        Me.DsPhyCo.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'PHYSICAL_COUNTBindingSource
        '
        Me.PHYSICAL_COUNTBindingSource.DataMember = "PHYSICAL_COUNT"
        Me.PHYSICAL_COUNTBindingSource.DataSource = Me.DsPhyCo
        '
        'FPhysicalCount2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1484, 662)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.PanelMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 500)
        Me.Name = "FPhysicalCount2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Physical Count"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.DGV_TAGS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        Me.PanelMenu.ClientArea.ResumeLayout(False)
        Me.PanelMenu.ClientArea.PerformLayout()
        Me.PanelMenu.ResumeLayout(False)
        CType(Me.OptSetBlankSheetOrPrepopulated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.COMBO_PHYS_COUNT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.PHYS_COUNT_TAGBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsPhyCo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PHYSICAL_COUNTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMenu As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LabelTitulo As System.Windows.Forms.Label
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LBL_EnhancementReq As System.Windows.Forms.Label
    Friend WithEvents COMBO_PHYS_COUNT As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents DsPhyCo As WelvoVex.DsPhyCo
    Friend WithEvents PHYSICAL_COUNTBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DGV_TAGS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents PHYS_COUNT_TAGBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents BtnDataCollection As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnUploadCountSheets As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BtnTransferCountsToVisual As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnRefreshTags As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_export_to_excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnQuickPrint As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnResizeColumns As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LblNowDoing As Label
    Friend WithEvents LblTagsCount As Label
    Friend WithEvents BtnCopyFilteredRowsToCountSheet As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OptSetBlankSheetOrPrepopulated As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraMessageBoxManager1 As Infragistics.Win.UltraMessageBox.UltraMessageBoxManager
End Class
