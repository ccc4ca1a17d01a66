Partial Class FTraceTree
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeColumnSet2 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet()
        Dim UltraTreeNodeColumn2 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn3 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn4 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn5 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn6 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn7 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn1 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn8 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn9 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn10 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn11 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn12 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn13 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn14 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn15 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn16 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn17 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn18 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn19 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn20 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn21 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FTraceTree))
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("AUX_EXPORT_TREE", -1)
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oIcon")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oLEVEL")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INFO")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_DESC")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRACE_ID")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRX_TYPE")
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("Top Level"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("Receipt"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("Shipment"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("Generated by WO"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("Still in stock"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("Issue"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, CObj("Issue-Return"), False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Contains, CObj("Adjust"), False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance49, Appearance50, Appearance51, Appearance52, Appearance53, Appearance54, Appearance55, Appearance56})
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QTY")
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraFormattedLinkLabel1 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TREE_FORWARD = New WelvoVex.ClsMyTree()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraPanelDetailsBotton = New Infragistics.Win.Misc.UltraPanel()
        Me.TB_PART1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_TRACE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TB_QTY = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TB_PART_PROD_CODE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TB_DATE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TB_TRX_DESC = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_ECN = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TB_WO_STATUS = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UltraPanel3 = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnResizeColumns = New Infragistics.Win.Misc.UltraButton()
        Me.CHK_SHOW_COL_FORW_TREE = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Btn_Expand_TREE = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Collapse_TREE = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_TOT_TRACES_FOUND = New System.Windows.Forms.Label()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UC_BackwardTree = New WelvoVex.UC_BackwardTree()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_EXPORT_TREE = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraPanel4 = New Infragistics.Win.Misc.UltraPanel()
        Me.LBL_DGV_EXPORT_TREE_ROWS = New System.Windows.Forms.Label()
        Me.CHK_DO_NOT_INDENT_NODE_TYPE = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Btn_Build_Tree = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LBL_NOW_DOING = New System.Windows.Forms.Label()
        Me.TB_PART = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Btn_TreetoTable = New Infragistics.Win.Misc.UltraButton()
        Me.TB_FIND_PART_IN_NODE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Btn_Find_Text_in_Node = New Infragistics.Win.Misc.UltraButton()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LBL_LOT_LN = New System.Windows.Forms.Label()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnCreateDocPackage = New Infragistics.Win.Misc.UltraButton()
        Me.PANEL_BCKW_FILTERS = New Infragistics.Win.Misc.UltraPanel()
        Me.TB_LOT_OR_LINE_BACKWARD_TREE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.OP_DOC_TYPE_BACKWARD_TREE = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.TB_DOC_ID_BACKWARD_TREE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PANEL_FORW_FILTERS = New Infragistics.Win.Misc.UltraPanel()
        Me.Btn_FindTraces = New Infragistics.Win.Misc.UltraButton()
        Me.CMBO_TRACE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.BtnExportExcel = New Infragistics.Win.Misc.UltraButton()
        Me.OP_FORWARD_OR_BACKWARD = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.Btn_Print_Tree = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.AUX_EXPORT_TREEBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsPartTracing = New WelvoVex.DsPartTracing()
        Me.T_PART_TRACINGBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TRACES_FOR_PARTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.T_TRACES_GENERATED_BY_WOBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.T_PART_TRACINGTableAdapter = New WelvoVex.DsPartTracingTableAdapters.T_PART_TRACINGTableAdapter()
        Me.T_TRACES_GENERATED_BY_WOTableAdapter = New WelvoVex.DsPartTracingTableAdapters.T_TRACES_GENERATED_BY_WOTableAdapter()
        Me.T_ECNBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.T_ECNTableAdapter = New WelvoVex.DsPartTracingTableAdapters.T_ECNTableAdapter()
        Me.TRACES_FOR_PARTTableAdapter = New WelvoVex.DsPartTracingTableAdapters.TRACES_FOR_PARTTableAdapter()
        Me.TableAdapterManager = New WelvoVex.DsPartTracingTableAdapters.TableAdapterManager()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.TREE_FORWARD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanelDetailsBotton.ClientArea.SuspendLayout()
        Me.UltraPanelDetailsBotton.SuspendLayout()
        CType(Me.TB_PART1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_TRACE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_QTY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PART_PROD_CODE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_TRX_DESC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_ECN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_WO_STATUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel3.ClientArea.SuspendLayout()
        Me.UltraPanel3.SuspendLayout()
        CType(Me.CHK_SHOW_COL_FORW_TREE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.DGV_EXPORT_TREE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel4.ClientArea.SuspendLayout()
        Me.UltraPanel4.SuspendLayout()
        CType(Me.CHK_DO_NOT_INDENT_NODE_TYPE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_FIND_PART_IN_NODE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.PANEL_BCKW_FILTERS.ClientArea.SuspendLayout()
        Me.PANEL_BCKW_FILTERS.SuspendLayout()
        CType(Me.TB_LOT_OR_LINE_BACKWARD_TREE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OP_DOC_TYPE_BACKWARD_TREE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_DOC_ID_BACKWARD_TREE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_FORW_FILTERS.ClientArea.SuspendLayout()
        Me.PANEL_FORW_FILTERS.SuspendLayout()
        CType(Me.CMBO_TRACE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OP_FORWARD_OR_BACKWARD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.AUX_EXPORT_TREEBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsPartTracing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T_PART_TRACINGBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TRACES_FOR_PARTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T_TRACES_GENERATED_BY_WOBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T_ECNBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraFormattedLinkLabel1
        '
        Appearance45.TextHAlignAsString = "Left"
        Appearance45.TextVAlignAsString = "Middle"
        Me.UltraFormattedLinkLabel1.Appearance = Appearance45
        Me.UltraFormattedLinkLabel1.Location = New System.Drawing.Point(684, 8)
        Me.UltraFormattedLinkLabel1.Name = "UltraFormattedLinkLabel1"
        Me.UltraFormattedLinkLabel1.Size = New System.Drawing.Size(130, 23)
        Me.UltraFormattedLinkLabel1.TabIndex = 137
        Me.UltraFormattedLinkLabel1.TabStop = True
        Me.UltraFormattedLinkLabel1.Value = "<span style=""font-weight:bold;"">Trace:</span>"
        Me.UltraFormattedLinkLabel1.Visible = False
        Me.UltraFormattedLinkLabel1.WrapText = False
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.TREE_FORWARD)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPanelDetailsBotton)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPanel3)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1187, 476)
        '
        'TREE_FORWARD
        '
        Me.TREE_FORWARD.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        UltraTreeNodeColumn2.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn2.DataType = GetType(String)
        UltraTreeNodeColumn2.Key = "NodeTypeStr"
        UltraTreeNodeColumn2.LayoutInfo.OriginX = 0
        UltraTreeNodeColumn2.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn2.LayoutInfo.PreferredCellSize = New System.Drawing.Size(139, 16)
        UltraTreeNodeColumn2.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(139, 0)
        UltraTreeNodeColumn2.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn2.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn2.Text = "Type"
        UltraTreeNodeColumn3.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn3.DataType = GetType(String)
        UltraTreeNodeColumn3.Key = "WORKORDER_BASE_ID"
        UltraTreeNodeColumn3.LayoutInfo.OriginX = 2
        UltraTreeNodeColumn3.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn3.LayoutInfo.PreferredCellSize = New System.Drawing.Size(81, 16)
        UltraTreeNodeColumn3.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(81, 0)
        UltraTreeNodeColumn3.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn3.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn3.Text = "Base Id"
        UltraTreeNodeColumn4.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn4.DataType = GetType(String)
        UltraTreeNodeColumn4.Key = "WORKORDER_LOT_ID"
        UltraTreeNodeColumn4.LayoutInfo.OriginX = 4
        UltraTreeNodeColumn4.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn4.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn4.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn4.Text = "Lot Id"
        UltraTreeNodeColumn5.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn5.DataType = GetType(String)
        UltraTreeNodeColumn5.Key = "WORKORDER_SPLIT_ID"
        UltraTreeNodeColumn5.LayoutInfo.OriginX = 6
        UltraTreeNodeColumn5.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn5.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn5.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn5.Text = "Split Id"
        UltraTreeNodeColumn6.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn6.DataType = GetType(String)
        UltraTreeNodeColumn6.Key = "WORKORDER_SUB_ID"
        UltraTreeNodeColumn6.LayoutInfo.OriginX = 8
        UltraTreeNodeColumn6.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn6.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn6.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn6.Text = "Sub Id"
        UltraTreeNodeColumn7.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn7.DataType = GetType(String)
        UltraTreeNodeColumn7.Key = "PART_ID"
        UltraTreeNodeColumn7.LayoutInfo.OriginX = 12
        UltraTreeNodeColumn7.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn7.LayoutInfo.PreferredCellSize = New System.Drawing.Size(105, 16)
        UltraTreeNodeColumn7.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(105, 0)
        UltraTreeNodeColumn7.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn7.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn7.Text = "Part id"
        UltraTreeNodeColumn1.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn1.DataType = GetType(String)
        UltraTreeNodeColumn1.Key = "oPartDescription"
        UltraTreeNodeColumn1.LayoutInfo.OriginX = 14
        UltraTreeNodeColumn1.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn1.LayoutInfo.PreferredCellSize = New System.Drawing.Size(117, 16)
        UltraTreeNodeColumn1.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(117, 0)
        UltraTreeNodeColumn1.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn1.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn1.Text = "Desc"
        UltraTreeNodeColumn8.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn8.DataType = GetType(String)
        UltraTreeNodeColumn8.Key = "PRODUCT_CODE"
        UltraTreeNodeColumn8.LayoutInfo.OriginX = 30
        UltraTreeNodeColumn8.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn8.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn8.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn8.Text = "Prod Code"
        UltraTreeNodeColumn9.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        Appearance6.TextHAlignAsString = "Right"
        UltraTreeNodeColumn9.CellAppearance = Appearance6
        UltraTreeNodeColumn9.DataType = GetType(Decimal)
        UltraTreeNodeColumn9.Key = "oWO_DESIRED_QTY"
        UltraTreeNodeColumn9.LayoutInfo.OriginX = 32
        UltraTreeNodeColumn9.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn9.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn9.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn9.Text = "WO Desired Qty"
        UltraTreeNodeColumn10.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        Appearance7.TextHAlignAsString = "Right"
        UltraTreeNodeColumn10.CellAppearance = Appearance7
        UltraTreeNodeColumn10.DataType = GetType(Decimal)
        UltraTreeNodeColumn10.Key = "oWO_RECEIVED_QTY"
        UltraTreeNodeColumn10.LayoutInfo.OriginX = 34
        UltraTreeNodeColumn10.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn10.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn10.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn10.Text = "WO Received Qty"
        UltraTreeNodeColumn11.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn11.DataType = GetType(String)
        UltraTreeNodeColumn11.Key = "oWO_STATUS"
        UltraTreeNodeColumn11.LayoutInfo.OriginX = 36
        UltraTreeNodeColumn11.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn11.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn11.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn11.Text = "WO Status"
        UltraTreeNodeColumn12.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn12.DataType = GetType(String)
        UltraTreeNodeColumn12.Key = "TRACE_ID"
        UltraTreeNodeColumn12.LayoutInfo.OriginX = 16
        UltraTreeNodeColumn12.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn12.LayoutInfo.PreferredCellSize = New System.Drawing.Size(81, 16)
        UltraTreeNodeColumn12.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(81, 0)
        UltraTreeNodeColumn12.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn12.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn12.Text = "Trace Id"
        UltraTreeNodeColumn13.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn13.DataType = GetType(Integer)
        UltraTreeNodeColumn13.Key = "TRANSACTION_ID"
        UltraTreeNodeColumn13.LayoutInfo.OriginX = 10
        UltraTreeNodeColumn13.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn13.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn13.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn13.Text = "Trx Id"
        UltraTreeNodeColumn14.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn14.DataType = GetType(Date)
        UltraTreeNodeColumn14.Key = "oDate"
        UltraTreeNodeColumn14.LayoutInfo.OriginX = 24
        UltraTreeNodeColumn14.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn14.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn14.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn14.Text = "Date"
        Appearance8.TextHAlignAsString = "Right"
        UltraTreeNodeColumn15.ActiveCellAppearance = Appearance8
        UltraTreeNodeColumn15.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        Appearance9.BackColor = System.Drawing.Color.MintCream
        UltraTreeNodeColumn15.CellAppearance = Appearance9
        UltraTreeNodeColumn15.DataType = GetType(Decimal)
        UltraTreeNodeColumn15.Key = "oOnHandQty"
        UltraTreeNodeColumn15.LayoutInfo.OriginX = 18
        UltraTreeNodeColumn15.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn15.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn15.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn15.Text = "On Hand Qty"
        Appearance10.TextHAlignAsString = "Right"
        UltraTreeNodeColumn16.ActiveCellAppearance = Appearance10
        UltraTreeNodeColumn16.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        Appearance11.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        UltraTreeNodeColumn16.CellAppearance = Appearance11
        UltraTreeNodeColumn16.DataType = GetType(Decimal)
        UltraTreeNodeColumn16.Key = "oQty"
        UltraTreeNodeColumn16.LayoutInfo.OriginX = 20
        UltraTreeNodeColumn16.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn16.LayoutInfo.PreferredCellSize = New System.Drawing.Size(88, 16)
        UltraTreeNodeColumn16.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(88, 0)
        UltraTreeNodeColumn16.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn16.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn16.Text = "Trx Qty (all traces)"
        Appearance12.TextHAlignAsString = "Right"
        UltraTreeNodeColumn17.ActiveCellAppearance = Appearance12
        UltraTreeNodeColumn17.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        Appearance13.BackColor = System.Drawing.Color.Bisque
        UltraTreeNodeColumn17.CellAppearance = Appearance13
        UltraTreeNodeColumn17.DataType = GetType(Decimal)
        UltraTreeNodeColumn17.Key = "oTraceQty"
        UltraTreeNodeColumn17.LayoutInfo.OriginX = 22
        UltraTreeNodeColumn17.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn17.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn17.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn17.Text = "Trace Qty"
        UltraTreeNodeColumn18.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn18.DataType = GetType(String)
        UltraTreeNodeColumn18.Key = "oTrx_Description"
        UltraTreeNodeColumn18.LayoutInfo.OriginX = 28
        UltraTreeNodeColumn18.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn18.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn18.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn18.Text = "Trx Desc"
        UltraTreeNodeColumn19.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn19.DataType = GetType(String)
        UltraTreeNodeColumn19.Key = "oOrderInfo"
        UltraTreeNodeColumn19.LayoutInfo.OriginX = 26
        UltraTreeNodeColumn19.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn19.LayoutInfo.PreferredCellSize = New System.Drawing.Size(103, 16)
        UltraTreeNodeColumn19.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(103, 0)
        UltraTreeNodeColumn19.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn19.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn19.Text = "Order Info"
        UltraTreeNodeColumn20.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn20.DataType = GetType(String)
        UltraTreeNodeColumn20.Key = "CUST_ORDER_ID"
        UltraTreeNodeColumn20.LayoutInfo.OriginX = 38
        UltraTreeNodeColumn20.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn20.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn20.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn20.Text = "Cust Ord"
        UltraTreeNodeColumn21.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.[Default]
        UltraTreeNodeColumn21.DataType = GetType(String)
        UltraTreeNodeColumn21.Key = "PURC_ORDER_ID"
        UltraTreeNodeColumn21.LayoutInfo.OriginX = 40
        UltraTreeNodeColumn21.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn21.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn21.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn21.Text = "Purc Ord"
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn2)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn3)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn4)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn5)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn6)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn7)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn1)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn8)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn9)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn10)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn11)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn12)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn13)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn14)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn15)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn16)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn17)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn18)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn19)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn20)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn21)
        Me.TREE_FORWARD.ColumnSettings.RootColumnSet = UltraTreeColumnSet2
        Me.TREE_FORWARD.DisplayStyle = Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle.WindowsVista
        Me.TREE_FORWARD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TREE_FORWARD.ImageList = Me.ImageList1
        Me.TREE_FORWARD.LeftImagesSize = New System.Drawing.Size(17, 17)
        Me.TREE_FORWARD.Location = New System.Drawing.Point(0, 30)
        Me.TREE_FORWARD.Name = "TREE_FORWARD"
        Me.TREE_FORWARD.NodeConnectorColor = System.Drawing.Color.DarkBlue
        Me.TREE_FORWARD.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.Solid
        Override1.EditorComponent = Me.UltraFormattedLinkLabel1
        Me.TREE_FORWARD.Override = Override1
        Me.TREE_FORWARD.SettingsKey = "xxx"
        Me.TREE_FORWARD.Size = New System.Drawing.Size(1187, 337)
        Me.TREE_FORWARD.TabIndex = 5
        Me.TREE_FORWARD.TreeType = Nothing
        Me.TREE_FORWARD.UseAppStyling = False
        Me.TREE_FORWARD.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Letter_IS.png")
        Me.ImageList1.Images.SetKeyName(1, "Letter_PO.png")
        Me.ImageList1.Images.SetKeyName(2, "Letter_R.png")
        Me.ImageList1.Images.SetKeyName(3, "Letter_SH.png")
        Me.ImageList1.Images.SetKeyName(4, "Letter_I.png")
        Me.ImageList1.Images.SetKeyName(5, "Letter_W.png")
        Me.ImageList1.Images.SetKeyName(6, "Letter_IR.png")
        Me.ImageList1.Images.SetKeyName(7, "Letter_RR.png")
        Me.ImageList1.Images.SetKeyName(8, "Still_In_Stock.gif")
        Me.ImageList1.Images.SetKeyName(9, "Stock_In.gif")
        Me.ImageList1.Images.SetKeyName(10, "Stock_Out.gif")
        Me.ImageList1.Images.SetKeyName(11, "Received_From_WO.png")
        '
        'UltraPanelDetailsBotton
        '
        Me.UltraPanelDetailsBotton.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        '
        'UltraPanelDetailsBotton.ClientArea
        '
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.TB_PART1)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.TB_TRACE)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.Label10)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.TB_QTY)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.Label9)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.TB_PART_PROD_CODE)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.Label8)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.TB_DATE)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.Label7)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.TB_TRX_DESC)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.Label6)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.TB_ECN)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.TB_WO_STATUS)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.Label4)
        Me.UltraPanelDetailsBotton.ClientArea.Controls.Add(Me.Label3)
        Me.UltraPanelDetailsBotton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanelDetailsBotton.Location = New System.Drawing.Point(0, 367)
        Me.UltraPanelDetailsBotton.Name = "UltraPanelDetailsBotton"
        Me.UltraPanelDetailsBotton.Size = New System.Drawing.Size(1187, 109)
        Me.UltraPanelDetailsBotton.TabIndex = 113
        '
        'TB_PART1
        '
        Me.TB_PART1.Location = New System.Drawing.Point(93, 8)
        Me.TB_PART1.Name = "TB_PART1"
        Me.TB_PART1.ReadOnly = True
        Me.TB_PART1.Size = New System.Drawing.Size(299, 21)
        Me.TB_PART1.TabIndex = 32
        '
        'TB_TRACE
        '
        Me.TB_TRACE.Location = New System.Drawing.Point(93, 35)
        Me.TB_TRACE.Name = "TB_TRACE"
        Me.TB_TRACE.ReadOnly = True
        Me.TB_TRACE.Size = New System.Drawing.Size(120, 21)
        Me.TB_TRACE.TabIndex = 33
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(736, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label10, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "ECN's"
        '
        'TB_QTY
        '
        Appearance46.TextHAlignAsString = "Center"
        Me.TB_QTY.Appearance = Appearance46
        Me.TB_QTY.Location = New System.Drawing.Point(489, 8)
        Me.TB_QTY.Name = "TB_QTY"
        Me.TB_QTY.ReadOnly = True
        Me.TB_QTY.Size = New System.Drawing.Size(84, 21)
        Me.TB_QTY.TabIndex = 34
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(427, 39)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label9, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label9.TabIndex = 48
        Me.Label9.Text = "Trx Desc.:"
        '
        'TB_PART_PROD_CODE
        '
        Me.TB_PART_PROD_CODE.Location = New System.Drawing.Point(93, 62)
        Me.TB_PART_PROD_CODE.Name = "TB_PART_PROD_CODE"
        Me.TB_PART_PROD_CODE.ReadOnly = True
        Me.TB_PART_PROD_CODE.Size = New System.Drawing.Size(120, 21)
        Me.TB_PART_PROD_CODE.TabIndex = 35
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(283, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label8, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "WO Status:"
        '
        'TB_DATE
        '
        Appearance47.TextHAlignAsString = "Center"
        Me.TB_DATE.Appearance = Appearance47
        Me.TB_DATE.Location = New System.Drawing.Point(636, 8)
        Me.TB_DATE.Name = "TB_DATE"
        Me.TB_DATE.ReadOnly = True
        Me.TB_DATE.Size = New System.Drawing.Size(75, 21)
        Me.TB_DATE.TabIndex = 36
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(7, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label7.TabIndex = 46
        Me.Label7.Text = "Product Code:"
        '
        'TB_TRX_DESC
        '
        Me.TB_TRX_DESC.Location = New System.Drawing.Point(489, 35)
        Me.TB_TRX_DESC.Name = "TB_TRX_DESC"
        Me.TB_TRX_DESC.ReadOnly = True
        Me.TB_TRX_DESC.Size = New System.Drawing.Size(222, 21)
        Me.TB_TRX_DESC.TabIndex = 37
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(440, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Trx Qty:"
        '
        'TB_ECN
        '
        Me.TB_ECN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_ECN.Location = New System.Drawing.Point(776, 8)
        Me.TB_ECN.Margin = New System.Windows.Forms.Padding(2)
        Me.TB_ECN.Multiline = True
        Me.TB_ECN.Name = "TB_ECN"
        Me.TB_ECN.ReadOnly = True
        Me.TB_ECN.Size = New System.Drawing.Size(398, 89)
        Me.TB_ECN.TabIndex = 38
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(580, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Trx Date:"
        '
        'TB_WO_STATUS
        '
        Appearance48.TextHAlignAsString = "Center"
        Me.TB_WO_STATUS.Appearance = Appearance48
        Me.TB_WO_STATUS.Location = New System.Drawing.Point(356, 35)
        Me.TB_WO_STATUS.Name = "TB_WO_STATUS"
        Me.TB_WO_STATUS.ReadOnly = True
        Me.TB_WO_STATUS.Size = New System.Drawing.Size(36, 21)
        Me.TB_WO_STATUS.TabIndex = 39
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(46, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 41
        Me.Label4.Text = "Trace:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(55, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Part:"
        '
        'UltraPanel3
        '
        '
        'UltraPanel3.ClientArea
        '
        Me.UltraPanel3.ClientArea.Controls.Add(Me.BtnResizeColumns)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.CHK_SHOW_COL_FORW_TREE)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.Btn_Expand_TREE)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.Btn_Collapse_TREE)
        Me.UltraPanel3.ClientArea.Controls.Add(Me.LBL_TOT_TRACES_FOUND)
        Me.UltraPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel3.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel3.Name = "UltraPanel3"
        Me.UltraPanel3.Size = New System.Drawing.Size(1187, 30)
        Me.UltraPanel3.TabIndex = 6
        '
        'BtnResizeColumns
        '
        Me.BtnResizeColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnResizeColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResizeColumns.Location = New System.Drawing.Point(1053, 6)
        Me.BtnResizeColumns.Name = "BtnResizeColumns"
        Me.BtnResizeColumns.Size = New System.Drawing.Size(75, 18)
        Me.BtnResizeColumns.TabIndex = 133
        Me.BtnResizeColumns.Text = "Reformat"
        '
        'CHK_SHOW_COL_FORW_TREE
        '
        Me.CHK_SHOW_COL_FORW_TREE.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SHOW_COL_FORW_TREE.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SHOW_COL_FORW_TREE.Checked = My.MySettings.Default.ShowForwardTreeCols
        Me.CHK_SHOW_COL_FORW_TREE.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ShowForwardTreeCols", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SHOW_COL_FORW_TREE.Location = New System.Drawing.Point(15, 5)
        Me.CHK_SHOW_COL_FORW_TREE.Name = "CHK_SHOW_COL_FORW_TREE"
        Me.CHK_SHOW_COL_FORW_TREE.Size = New System.Drawing.Size(120, 20)
        Me.CHK_SHOW_COL_FORW_TREE.TabIndex = 132
        Me.CHK_SHOW_COL_FORW_TREE.Text = "Show Columns"
        '
        'Btn_Expand_TREE
        '
        Me.Btn_Expand_TREE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Expand_TREE.Location = New System.Drawing.Point(1134, 6)
        Me.Btn_Expand_TREE.Name = "Btn_Expand_TREE"
        Me.Btn_Expand_TREE.Size = New System.Drawing.Size(18, 18)
        Me.Btn_Expand_TREE.TabIndex = 117
        Me.Btn_Expand_TREE.Text = "+"
        '
        'Btn_Collapse_TREE
        '
        Me.Btn_Collapse_TREE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Collapse_TREE.Location = New System.Drawing.Point(1158, 6)
        Me.Btn_Collapse_TREE.Name = "Btn_Collapse_TREE"
        Me.Btn_Collapse_TREE.Size = New System.Drawing.Size(18, 18)
        Me.Btn_Collapse_TREE.TabIndex = 116
        Me.Btn_Collapse_TREE.Text = "-"
        '
        'LBL_TOT_TRACES_FOUND
        '
        Me.LBL_TOT_TRACES_FOUND.AutoSize = True
        Me.LBL_TOT_TRACES_FOUND.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TOT_TRACES_FOUND.Location = New System.Drawing.Point(326, 9)
        Me.LBL_TOT_TRACES_FOUND.Name = "LBL_TOT_TRACES_FOUND"
        Me.LBL_TOT_TRACES_FOUND.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TOT_TRACES_FOUND, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_TOT_TRACES_FOUND.TabIndex = 131
        Me.LBL_TOT_TRACES_FOUND.Text = "."
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UC_BackwardTree)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1187, 476)
        '
        'UC_BackwardTree
        '
        Me.UC_BackwardTree.BackColor = System.Drawing.SystemColors.Control
        Me.UC_BackwardTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_BackwardTree.Location = New System.Drawing.Point(0, 0)
        Me.UC_BackwardTree.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.UC_BackwardTree.Name = "UC_BackwardTree"
        Me.UC_BackwardTree.Size = New System.Drawing.Size(1187, 476)
        Me.UC_BackwardTree.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.DGV_EXPORT_TREE)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPanel4)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1187, 476)
        '
        'DGV_EXPORT_TREE
        '
        UltraGridColumn47.Header.VisiblePosition = 0
        UltraGridColumn47.Hidden = True
        UltraGridColumn48.Header.VisiblePosition = 2
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.Caption = "Info"
        UltraGridColumn49.Header.VisiblePosition = 3
        UltraGridColumn49.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.TextBox
        UltraGridColumn49.Width = 355
        UltraGridColumn50.Header.Caption = "Part Id"
        UltraGridColumn50.Header.VisiblePosition = 4
        UltraGridColumn50.Width = 149
        UltraGridColumn51.Header.Caption = "Description"
        UltraGridColumn51.Header.VisiblePosition = 5
        UltraGridColumn51.Width = 216
        UltraGridColumn52.Header.Caption = "Trace"
        UltraGridColumn52.Header.VisiblePosition = 6
        UltraGridColumn52.Width = 133
        UltraGridColumn53.Header.Caption = "Trans Type"
        UltraGridColumn53.Header.VisiblePosition = 1
        Appearance49.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance49.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance50.BackColor = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(45, Byte), Integer))
        Appearance50.ForeColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(242, Byte), Integer))
        Appearance51.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(153, Byte), Integer))
        Appearance51.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance52.BackColor = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(45, Byte), Integer))
        Appearance52.ForeColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(242, Byte), Integer))
        Appearance53.BackColor = System.Drawing.Color.Orange
        Appearance53.ForeColor = System.Drawing.Color.White
        Appearance54.BackColor = System.Drawing.Color.Red
        Appearance54.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance55.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance55.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance56.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance56.ForeColor = System.Drawing.Color.Red
        UltraGridColumn53.ValueBasedAppearance = ConditionValueAppearance4
        UltraGridColumn53.Width = 119
        Appearance57.TextHAlignAsString = "Right"
        UltraGridColumn54.CellAppearance = Appearance57
        UltraGridColumn54.Format = "N2"
        UltraGridColumn54.Header.Caption = "Qty"
        UltraGridColumn54.Header.VisiblePosition = 7
        UltraGridColumn54.Width = 139
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54})
        Me.DGV_EXPORT_TREE.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.DGV_EXPORT_TREE.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_EXPORT_TREE.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_EXPORT_TREE.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_EXPORT_TREE.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_EXPORT_TREE.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_EXPORT_TREE.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_EXPORT_TREE.DisplayLayout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
        Me.DGV_EXPORT_TREE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_EXPORT_TREE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_EXPORT_TREE.Location = New System.Drawing.Point(0, 30)
        Me.DGV_EXPORT_TREE.Name = "DGV_EXPORT_TREE"
        Me.DGV_EXPORT_TREE.Size = New System.Drawing.Size(1187, 446)
        Me.DGV_EXPORT_TREE.TabIndex = 114
        '
        'UltraPanel4
        '
        '
        'UltraPanel4.ClientArea
        '
        Me.UltraPanel4.ClientArea.Controls.Add(Me.LBL_DGV_EXPORT_TREE_ROWS)
        Me.UltraPanel4.ClientArea.Controls.Add(Me.CHK_DO_NOT_INDENT_NODE_TYPE)
        Me.UltraPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel4.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel4.Name = "UltraPanel4"
        Me.UltraPanel4.Size = New System.Drawing.Size(1187, 30)
        Me.UltraPanel4.TabIndex = 115
        '
        'LBL_DGV_EXPORT_TREE_ROWS
        '
        Me.LBL_DGV_EXPORT_TREE_ROWS.AutoSize = True
        Me.LBL_DGV_EXPORT_TREE_ROWS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DGV_EXPORT_TREE_ROWS.Location = New System.Drawing.Point(15, 10)
        Me.LBL_DGV_EXPORT_TREE_ROWS.Name = "LBL_DGV_EXPORT_TREE_ROWS"
        Me.LBL_DGV_EXPORT_TREE_ROWS.Size = New System.Drawing.Size(64, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_DGV_EXPORT_TREE_ROWS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_DGV_EXPORT_TREE_ROWS.TabIndex = 1
        Me.LBL_DGV_EXPORT_TREE_ROWS.Text = "Total Rows:"
        '
        'CHK_DO_NOT_INDENT_NODE_TYPE
        '
        Me.CHK_DO_NOT_INDENT_NODE_TYPE.BackColor = System.Drawing.Color.Transparent
        Me.CHK_DO_NOT_INDENT_NODE_TYPE.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_DO_NOT_INDENT_NODE_TYPE.Checked = My.MySettings.Default.Chk_DoNotIndentTypeColumn
        Me.CHK_DO_NOT_INDENT_NODE_TYPE.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "Chk_DoNotIndentTypeColumn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_DO_NOT_INDENT_NODE_TYPE.Location = New System.Drawing.Point(424, 5)
        Me.CHK_DO_NOT_INDENT_NODE_TYPE.Name = "CHK_DO_NOT_INDENT_NODE_TYPE"
        Me.CHK_DO_NOT_INDENT_NODE_TYPE.Size = New System.Drawing.Size(191, 20)
        Me.CHK_DO_NOT_INDENT_NODE_TYPE.TabIndex = 0
        Me.CHK_DO_NOT_INDENT_NODE_TYPE.Text = "Do Not Indent Type Column"
        '
        'Btn_Build_Tree
        '
        Appearance58.Image = My.Resources.Resources.Refresh
        Appearance58.ImageHAlign = Infragistics.Win.HAlign.Left
        Me.Btn_Build_Tree.Appearance = Appearance58
        Me.Btn_Build_Tree.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_Build_Tree.Location = New System.Drawing.Point(423, 46)
        Me.Btn_Build_Tree.Name = "Btn_Build_Tree"
        Me.Btn_Build_Tree.Size = New System.Drawing.Size(80, 60)
        Me.Btn_Build_Tree.TabIndex = 0
        Me.Btn_Build_Tree.Text = "Build Tree"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(16, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Part:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(5, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Traces"
        '
        'LBL_NOW_DOING
        '
        Me.LBL_NOW_DOING.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_NOW_DOING.AutoSize = True
        Me.LBL_NOW_DOING.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NOW_DOING.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_NOW_DOING.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBL_NOW_DOING.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_NOW_DOING.Location = New System.Drawing.Point(248, 12)
        Me.LBL_NOW_DOING.Name = "LBL_NOW_DOING"
        Me.LBL_NOW_DOING.Size = New System.Drawing.Size(12, 15)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_NOW_DOING, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_NOW_DOING.TabIndex = 19
        Me.LBL_NOW_DOING.Text = "-"
        Me.LBL_NOW_DOING.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_PART
        '
        Appearance59.FontData.SizeInPoints = 10.0!
        Me.TB_PART.Appearance = Appearance59
        Me.TB_PART.Location = New System.Drawing.Point(51, 6)
        Me.TB_PART.Name = "TB_PART"
        Me.TB_PART.Size = New System.Drawing.Size(134, 24)
        Me.TB_PART.TabIndex = 20
        '
        'Btn_TreetoTable
        '
        Appearance60.Image = My.Resources.Resources.Table
        Appearance60.ImageHAlign = Infragistics.Win.HAlign.Left
        Me.Btn_TreetoTable.Appearance = Appearance60
        Me.Btn_TreetoTable.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_TreetoTable.Location = New System.Drawing.Point(810, 46)
        Me.Btn_TreetoTable.Name = "Btn_TreetoTable"
        Me.Btn_TreetoTable.Size = New System.Drawing.Size(80, 60)
        Me.Btn_TreetoTable.TabIndex = 31
        Me.Btn_TreetoTable.Text = "Tree to Table"
        '
        'TB_FIND_PART_IN_NODE
        '
        Me.TB_FIND_PART_IN_NODE.Location = New System.Drawing.Point(544, 46)
        Me.TB_FIND_PART_IN_NODE.Multiline = True
        Me.TB_FIND_PART_IN_NODE.Name = "TB_FIND_PART_IN_NODE"
        Me.TB_FIND_PART_IN_NODE.Size = New System.Drawing.Size(134, 60)
        Me.TB_FIND_PART_IN_NODE.TabIndex = 44
        '
        'Btn_Find_Text_in_Node
        '
        Appearance61.Image = My.Resources.Resources.Find
        Appearance61.ImageHAlign = Infragistics.Win.HAlign.Left
        Me.Btn_Find_Text_in_Node.Appearance = Appearance61
        Me.Btn_Find_Text_in_Node.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_Find_Text_in_Node.Location = New System.Drawing.Point(684, 46)
        Me.Btn_Find_Text_in_Node.Name = "Btn_Find_Text_in_Node"
        Me.Btn_Find_Text_in_Node.Size = New System.Drawing.Size(80, 60)
        Me.Btn_Find_Text_in_Node.TabIndex = 45
        Me.Btn_Find_Text_in_Node.Text = "Find"
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.BackColor = System.Drawing.Color.Transparent
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelTitulo.Location = New System.Drawing.Point(921, 14)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelTitulo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelTitulo.TabIndex = 111
        Me.LabelTitulo.Text = "Database:"
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label11.Location = New System.Drawing.Point(10, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label11, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label11.TabIndex = 112
        Me.Label11.Text = "Trace Tree"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(581, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label12, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label12.TabIndex = 115
        Me.Label12.Text = "Find text:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(7, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(42, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label13, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Doc Id:"
        '
        'LBL_LOT_LN
        '
        Me.LBL_LOT_LN.AutoSize = True
        Me.LBL_LOT_LN.Location = New System.Drawing.Point(12, 43)
        Me.LBL_LOT_LN.Name = "LBL_LOT_LN"
        Me.LBL_LOT_LN.Size = New System.Drawing.Size(37, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_LOT_LN, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_LOT_LN.TabIndex = 6
        Me.LBL_LOT_LN.Text = "Lot Id:"
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(1019, 10)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(150, 28)
        Me.CMBO_DATABASES.TabIndex = 110
        '
        'UltraPanel1
        '
        Me.UltraPanel1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnCreateDocPackage)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraFormattedLinkLabel1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.PANEL_BCKW_FILTERS)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.PANEL_FORW_FILTERS)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnExportExcel)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.OP_FORWARD_OR_BACKWARD)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LBL_NOW_DOING)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_Print_Tree)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label12)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label11)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LabelTitulo)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_Build_Tree)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.TB_FIND_PART_IN_NODE)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_Find_Text_in_Node)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_TreetoTable)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1189, 126)
        Me.UltraPanel1.TabIndex = 112
        '
        'BtnCreateDocPackage
        '
        Appearance62.Image = My.Resources.Resources.PDF
        Appearance62.ImageHAlign = Infragistics.Win.HAlign.Left
        Me.BtnCreateDocPackage.Appearance = Appearance62
        Me.BtnCreateDocPackage.ImageSize = New System.Drawing.Size(30, 30)
        Me.BtnCreateDocPackage.Location = New System.Drawing.Point(1072, 46)
        Me.BtnCreateDocPackage.Name = "BtnCreateDocPackage"
        Me.BtnCreateDocPackage.Size = New System.Drawing.Size(97, 60)
        Me.BtnCreateDocPackage.TabIndex = 138
        Me.BtnCreateDocPackage.Tag = ""
        Me.BtnCreateDocPackage.Text = "Document Packager"
        '
        'PANEL_BCKW_FILTERS
        '
        '
        'PANEL_BCKW_FILTERS.ClientArea
        '
        Me.PANEL_BCKW_FILTERS.ClientArea.Controls.Add(Me.LBL_LOT_LN)
        Me.PANEL_BCKW_FILTERS.ClientArea.Controls.Add(Me.TB_LOT_OR_LINE_BACKWARD_TREE)
        Me.PANEL_BCKW_FILTERS.ClientArea.Controls.Add(Me.OP_DOC_TYPE_BACKWARD_TREE)
        Me.PANEL_BCKW_FILTERS.ClientArea.Controls.Add(Me.Label13)
        Me.PANEL_BCKW_FILTERS.ClientArea.Controls.Add(Me.TB_DOC_ID_BACKWARD_TREE)
        Me.PANEL_BCKW_FILTERS.Location = New System.Drawing.Point(211, 6)
        Me.PANEL_BCKW_FILTERS.Name = "PANEL_BCKW_FILTERS"
        Me.PANEL_BCKW_FILTERS.Size = New System.Drawing.Size(282, 69)
        Me.PANEL_BCKW_FILTERS.TabIndex = 135
        '
        'TB_LOT_OR_LINE_BACKWARD_TREE
        '
        Me.TB_LOT_OR_LINE_BACKWARD_TREE.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_LOT_OR_LINE_BACKWARD_TREE.Location = New System.Drawing.Point(55, 36)
        Me.TB_LOT_OR_LINE_BACKWARD_TREE.Name = "TB_LOT_OR_LINE_BACKWARD_TREE"
        Me.TB_LOT_OR_LINE_BACKWARD_TREE.Size = New System.Drawing.Size(111, 24)
        Me.TB_LOT_OR_LINE_BACKWARD_TREE.TabIndex = 5
        Me.TB_LOT_OR_LINE_BACKWARD_TREE.Text = "%"
        '
        'OP_DOC_TYPE_BACKWARD_TREE
        '
        Me.OP_DOC_TYPE_BACKWARD_TREE.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        Me.OP_DOC_TYPE_BACKWARD_TREE.CheckedIndex = My.MySettings.Default.OP_DOC_TYPE_Value
        Me.OP_DOC_TYPE_BACKWARD_TREE.DataBindings.Add(New System.Windows.Forms.Binding("CheckedIndex", My.MySettings.Default, "OP_DOC_TYPE_Value", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.OP_DOC_TYPE_BACKWARD_TREE.ItemOrigin = New System.Drawing.Point(5, 1)
        ValueListItem3.DataValue = "CO"
        ValueListItem3.DisplayText = "CO"
        ValueListItem4.DataValue = "WO"
        ValueListItem4.DisplayText = "WO"
        Me.OP_DOC_TYPE_BACKWARD_TREE.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.OP_DOC_TYPE_BACKWARD_TREE.ItemSpacingHorizontal = 5
        Me.OP_DOC_TYPE_BACKWARD_TREE.ItemSpacingVertical = 5
        Me.OP_DOC_TYPE_BACKWARD_TREE.Location = New System.Drawing.Point(173, 6)
        Me.OP_DOC_TYPE_BACKWARD_TREE.Name = "OP_DOC_TYPE_BACKWARD_TREE"
        Me.OP_DOC_TYPE_BACKWARD_TREE.Size = New System.Drawing.Size(99, 25)
        Me.OP_DOC_TYPE_BACKWARD_TREE.TabIndex = 4
        Me.OP_DOC_TYPE_BACKWARD_TREE.Text = "WO"
        '
        'TB_DOC_ID_BACKWARD_TREE
        '
        Me.TB_DOC_ID_BACKWARD_TREE.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_DOC_ID_BACKWARD_TREE.Location = New System.Drawing.Point(55, 6)
        Me.TB_DOC_ID_BACKWARD_TREE.Name = "TB_DOC_ID_BACKWARD_TREE"
        Me.TB_DOC_ID_BACKWARD_TREE.Size = New System.Drawing.Size(111, 24)
        Me.TB_DOC_ID_BACKWARD_TREE.TabIndex = 2
        '
        'PANEL_FORW_FILTERS
        '
        '
        'PANEL_FORW_FILTERS.ClientArea
        '
        Me.PANEL_FORW_FILTERS.ClientArea.Controls.Add(Me.TB_PART)
        Me.PANEL_FORW_FILTERS.ClientArea.Controls.Add(Me.Label2)
        Me.PANEL_FORW_FILTERS.ClientArea.Controls.Add(Me.Btn_FindTraces)
        Me.PANEL_FORW_FILTERS.ClientArea.Controls.Add(Me.Label1)
        Me.PANEL_FORW_FILTERS.ClientArea.Controls.Add(Me.CMBO_TRACE)
        Me.PANEL_FORW_FILTERS.Location = New System.Drawing.Point(140, 40)
        Me.PANEL_FORW_FILTERS.Name = "PANEL_FORW_FILTERS"
        Me.PANEL_FORW_FILTERS.Size = New System.Drawing.Size(279, 78)
        Me.PANEL_FORW_FILTERS.TabIndex = 134
        '
        'Btn_FindTraces
        '
        Appearance63.Image = My.Resources.Resources.Find
        Appearance63.ImageHAlign = Infragistics.Win.HAlign.Left
        Me.Btn_FindTraces.Appearance = Appearance63
        Me.Btn_FindTraces.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_FindTraces.Location = New System.Drawing.Point(191, 6)
        Me.Btn_FindTraces.Name = "Btn_FindTraces"
        Me.Btn_FindTraces.Size = New System.Drawing.Size(80, 60)
        Me.Btn_FindTraces.TabIndex = 132
        Me.Btn_FindTraces.Text = "Find Traces"
        '
        'CMBO_TRACE
        '
        Appearance64.FontData.SizeInPoints = 10.0!
        Me.CMBO_TRACE.Appearance = Appearance64
        Me.CMBO_TRACE.Location = New System.Drawing.Point(51, 42)
        Me.CMBO_TRACE.Name = "CMBO_TRACE"
        Me.CMBO_TRACE.Size = New System.Drawing.Size(134, 24)
        Me.CMBO_TRACE.TabIndex = 114
        '
        'BtnExportExcel
        '
        Appearance65.Image = My.Resources.Resources.ExcelExport
        Appearance65.ImageHAlign = Infragistics.Win.HAlign.Left
        Me.BtnExportExcel.Appearance = Appearance65
        Me.BtnExportExcel.ImageSize = New System.Drawing.Size(30, 30)
        Me.BtnExportExcel.Location = New System.Drawing.Point(896, 46)
        Me.BtnExportExcel.Name = "BtnExportExcel"
        Me.BtnExportExcel.Size = New System.Drawing.Size(80, 60)
        Me.BtnExportExcel.TabIndex = 136
        Me.BtnExportExcel.Text = "Excel"
        '
        'OP_FORWARD_OR_BACKWARD
        '
        Me.OP_FORWARD_OR_BACKWARD.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        Me.OP_FORWARD_OR_BACKWARD.CheckedIndex = My.MySettings.Default.TraceTree_Back_or_For
        Me.OP_FORWARD_OR_BACKWARD.DataBindings.Add(New System.Windows.Forms.Binding("CheckedIndex", My.MySettings.Default, "TraceTree_Back_or_For", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.OP_FORWARD_OR_BACKWARD.ItemOrigin = New System.Drawing.Point(5, 6)
        ValueListItem5.DataValue = "F"
        ValueListItem5.DisplayText = "Forward"
        ValueListItem6.DataValue = "B"
        ValueListItem6.DisplayText = "Backward"
        Me.OP_FORWARD_OR_BACKWARD.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6})
        Me.OP_FORWARD_OR_BACKWARD.ItemSpacingHorizontal = 5
        Me.OP_FORWARD_OR_BACKWARD.ItemSpacingVertical = 10
        Me.OP_FORWARD_OR_BACKWARD.Location = New System.Drawing.Point(14, 44)
        Me.OP_FORWARD_OR_BACKWARD.Name = "OP_FORWARD_OR_BACKWARD"
        Me.OP_FORWARD_OR_BACKWARD.Size = New System.Drawing.Size(84, 62)
        Me.OP_FORWARD_OR_BACKWARD.TabIndex = 133
        Me.OP_FORWARD_OR_BACKWARD.Text = "Forward"
        '
        'Btn_Print_Tree
        '
        Appearance66.Image = My.Resources.Resources.Printer
        Appearance66.ImageHAlign = Infragistics.Win.HAlign.Left
        Me.Btn_Print_Tree.Appearance = Appearance66
        Me.Btn_Print_Tree.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_Print_Tree.Location = New System.Drawing.Point(982, 46)
        Me.Btn_Print_Tree.Name = "Btn_Print_Tree"
        Me.Btn_Print_Tree.Size = New System.Drawing.Size(80, 60)
        Me.Btn_Print_Tree.TabIndex = 129
        Me.Btn_Print_Tree.Tag = ""
        Me.Btn_Print_Tree.Text = "Print"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1189, 625)
        Me.ShapeContainer1.TabIndex = 116
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 10
        Me.LineShape1.X2 = 1175
        Me.LineShape1.Y1 = 45
        Me.LineShape1.Y2 = 45
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 126)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1189, 499)
        Me.UltraTabControl1.TabIndex = 118
        UltraTab1.Key = "Tab_ForwardTree"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Forward Tree"
        UltraTab2.Key = "Tab_BackwardTree"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        UltraTab2.Text = "Backward Tree"
        UltraTab3.Key = "Tab_ExportExcel"
        UltraTab3.TabPage = Me.UltraTabPageControl2
        UltraTab3.Text = "Tree as Table"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1187, 476)
        '
        'AUX_EXPORT_TREEBindingSource
        '
        Me.AUX_EXPORT_TREEBindingSource.DataMember = "AUX_EXPORT_TREE"
        Me.AUX_EXPORT_TREEBindingSource.DataSource = Me.DsPartTracing
        '
        'DsPartTracing
        '
        Me.DsPartTracing.DataSetName = "DsPartTracing"
        Me.DsPartTracing.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'T_PART_TRACINGBindingSource
        '
        Me.T_PART_TRACINGBindingSource.DataMember = "T_PART_TRACING"
        Me.T_PART_TRACINGBindingSource.DataSource = Me.DsPartTracing
        '
        'TRACES_FOR_PARTBindingSource
        '
        Me.TRACES_FOR_PARTBindingSource.DataMember = "TRACES_FOR_PART"
        Me.TRACES_FOR_PARTBindingSource.DataSource = Me.DsPartTracing
        '
        'T_TRACES_GENERATED_BY_WOBindingSource
        '
        Me.T_TRACES_GENERATED_BY_WOBindingSource.DataMember = "T_TRACES_GENERATED_BY_WO"
        Me.T_TRACES_GENERATED_BY_WOBindingSource.DataSource = Me.DsPartTracing
        '
        'T_PART_TRACINGTableAdapter
        '
        Me.T_PART_TRACINGTableAdapter.ClearBeforeFill = True
        '
        'T_TRACES_GENERATED_BY_WOTableAdapter
        '
        Me.T_TRACES_GENERATED_BY_WOTableAdapter.ClearBeforeFill = True
        '
        'T_ECNBindingSource
        '
        Me.T_ECNBindingSource.DataMember = "T_ECN"
        Me.T_ECNBindingSource.DataSource = Me.DsPartTracing
        '
        'T_ECNTableAdapter
        '
        Me.T_ECNTableAdapter.ClearBeforeFill = True
        '
        'TRACES_FOR_PARTTableAdapter
        '
        Me.TRACES_FOR_PARTTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.UpdateOrder = WelvoVex.DsPartTracingTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'FTraceTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1189, 625)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1072, 469)
        Me.Name = "FTraceTree"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Trace Tree"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.TREE_FORWARD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanelDetailsBotton.ClientArea.ResumeLayout(False)
        Me.UltraPanelDetailsBotton.ClientArea.PerformLayout()
        Me.UltraPanelDetailsBotton.ResumeLayout(False)
        CType(Me.TB_PART1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_TRACE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_QTY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PART_PROD_CODE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_TRX_DESC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_ECN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_WO_STATUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel3.ClientArea.ResumeLayout(False)
        Me.UltraPanel3.ClientArea.PerformLayout()
        Me.UltraPanel3.ResumeLayout(False)
        CType(Me.CHK_SHOW_COL_FORW_TREE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.DGV_EXPORT_TREE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel4.ClientArea.ResumeLayout(False)
        Me.UltraPanel4.ClientArea.PerformLayout()
        Me.UltraPanel4.ResumeLayout(False)
        CType(Me.CHK_DO_NOT_INDENT_NODE_TYPE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_FIND_PART_IN_NODE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        Me.PANEL_BCKW_FILTERS.ClientArea.ResumeLayout(False)
        Me.PANEL_BCKW_FILTERS.ClientArea.PerformLayout()
        Me.PANEL_BCKW_FILTERS.ResumeLayout(False)
        CType(Me.TB_LOT_OR_LINE_BACKWARD_TREE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OP_DOC_TYPE_BACKWARD_TREE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_DOC_ID_BACKWARD_TREE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_FORW_FILTERS.ClientArea.ResumeLayout(False)
        Me.PANEL_FORW_FILTERS.ClientArea.PerformLayout()
        Me.PANEL_FORW_FILTERS.ResumeLayout(False)
        CType(Me.CMBO_TRACE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OP_FORWARD_OR_BACKWARD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.AUX_EXPORT_TREEBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsPartTracing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T_PART_TRACINGBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TRACES_FOR_PARTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T_TRACES_GENERATED_BY_WOBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T_ECNBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
