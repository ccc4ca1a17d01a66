<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_BackwardTree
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeColumnSet1 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn1 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn2 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn3 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn4 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn5 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn6 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn7 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn8 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn9 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn10 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn11 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn12 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn13 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn14 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn15 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn16 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn17 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn18 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn19 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn20 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn21 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn22 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn23 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn24 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn25 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn26 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Expand Nodes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Collapse nodes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraFormattedLinkLabel1 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TREE = New ClsMyTree()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExpandNode = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollapseNode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandAllNodesBelow = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollapseAllNodesBelow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_DONOT_SHOW_PART_INFO = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnResizeColumns = New Infragistics.Win.Misc.UltraButton()
        Me.BtnAddFormatting = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OP_FORMATTING = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.BtnFocusLastNode = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_LoadTree = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_SaveTree = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_Now_Doing = New System.Windows.Forms.Label()
        Me.CHK_SHOW_COLUMNS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Btn_showSourceTrx = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Expand_TREE = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Collapse_TREE = New Infragistics.Win.Misc.UltraButton()
        Me.BGW_BACKWARD_TREE = New System.ComponentModel.BackgroundWorker()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DsTree = New WelvoVex.DsTree()
        Me.CUST_ORDER_INFOTableAdapter = New WelvoVex.DsTreeTableAdapters.CUST_ORDER_INFOTableAdapter()
        Me.DEST_TRANSTableAdapter = New WelvoVex.DsTreeTableAdapters.DEST_TRANSTableAdapter()
        Me.REQUIREMENTTableAdapter = New WelvoVex.DsTreeTableAdapters.REQUIREMENTTableAdapter()
        Me.SOUR_TRANSTableAdapter = New WelvoVex.DsTreeTableAdapters.SOUR_TRANSTableAdapter()
        Me.WORK_ORDER_INFOTableAdapter = New WelvoVex.DsTreeTableAdapters.WORK_ORDER_INFOTableAdapter()
        Me.SOUR_FOR_PART_AND_TRACETableAdapter = New WelvoVex.DsTreeTableAdapters.SOUR_FOR_PART_AND_TRACETableAdapter()
        Me.TableAdapterManager = New WelvoVex.DsTreeTableAdapters.TableAdapterManager()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.BGW_LOGIC_EXTENDER = New System.ComponentModel.BackgroundWorker()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.TREE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_DONOT_SHOW_PART_INFO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.OP_FORMATTING, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SHOW_COLUMNS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.DsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraFormattedLinkLabel1
        '
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraFormattedLinkLabel1.Appearance = Appearance1
        Me.UltraFormattedLinkLabel1.Location = New System.Drawing.Point(330, 6)
        Me.UltraFormattedLinkLabel1.Name = "UltraFormattedLinkLabel1"
        Me.UltraFormattedLinkLabel1.Size = New System.Drawing.Size(130, 23)
        Me.UltraFormattedLinkLabel1.TabIndex = 131
        Me.UltraFormattedLinkLabel1.TabStop = True
        Me.UltraFormattedLinkLabel1.Value = "<span style=""font-weight:bold;"">Trace:</span>"
        Me.UltraFormattedLinkLabel1.Visible = False
        Me.UltraFormattedLinkLabel1.WrapText = False
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.TREE)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1186, 218)
        '
        'TREE
        '
        Me.TREE.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        UltraTreeColumnSet1.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance2.BorderColor = System.Drawing.Color.Silver
        UltraTreeColumnSet1.CellAppearance = Appearance2
        UltraTreeNodeColumn1.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn1.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn1.DataType = GetType(String)
        UltraTreeNodeColumn1.Key = "NodeTypeStr"
        UltraTreeNodeColumn1.LayoutInfo.OriginX = 0
        UltraTreeNodeColumn1.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn1.LayoutInfo.PreferredCellSize = New System.Drawing.Size(202, 22)
        UltraTreeNodeColumn1.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(202, 0)
        UltraTreeNodeColumn1.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn1.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn1.Text = "Type"
        UltraTreeNodeColumn2.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn2.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn2.DataType = GetType(String)
        UltraTreeNodeColumn2.EditorComponent = Me.UltraFormattedLinkLabel1
        UltraTreeNodeColumn2.Key = "VisibleText"
        UltraTreeNodeColumn2.LayoutInfo.OriginX = 2
        UltraTreeNodeColumn2.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn2.LayoutInfo.PreferredCellSize = New System.Drawing.Size(256, 22)
        UltraTreeNodeColumn2.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(256, 0)
        UltraTreeNodeColumn2.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn2.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn2.Text = "Text"
        UltraTreeNodeColumn3.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn3.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn3.DataType = GetType(String)
        UltraTreeNodeColumn3.Key = "WORKORDER_BASE_ID"
        UltraTreeNodeColumn3.LayoutInfo.OriginX = 4
        UltraTreeNodeColumn3.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn3.LayoutInfo.PreferredCellSize = New System.Drawing.Size(89, 22)
        UltraTreeNodeColumn3.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(89, 0)
        UltraTreeNodeColumn3.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn3.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn3.Text = "WO Base "
        UltraTreeNodeColumn4.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn4.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn4.DataType = GetType(String)
        UltraTreeNodeColumn4.Key = "WORKORDER_LOT_ID"
        UltraTreeNodeColumn4.LayoutInfo.OriginX = 6
        UltraTreeNodeColumn4.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn4.LayoutInfo.PreferredCellSize = New System.Drawing.Size(49, 22)
        UltraTreeNodeColumn4.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(49, 0)
        UltraTreeNodeColumn4.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn4.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn4.Text = "Lot"
        UltraTreeNodeColumn5.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn5.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance3.TextHAlignAsString = "Right"
        UltraTreeNodeColumn5.CellAppearance = Appearance3
        UltraTreeNodeColumn5.DataType = GetType(String)
        UltraTreeNodeColumn5.Key = "WORKORDER_SPLIT_ID"
        UltraTreeNodeColumn5.LayoutInfo.OriginX = 8
        UltraTreeNodeColumn5.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn5.LayoutInfo.PreferredCellSize = New System.Drawing.Size(61, 22)
        UltraTreeNodeColumn5.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(61, 0)
        UltraTreeNodeColumn5.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn5.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn5.Text = "Split"
        UltraTreeNodeColumn6.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn6.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance4.TextHAlignAsString = "Right"
        UltraTreeNodeColumn6.CellAppearance = Appearance4
        UltraTreeNodeColumn6.DataType = GetType(String)
        UltraTreeNodeColumn6.Key = "WORKORDER_SUB_ID"
        UltraTreeNodeColumn6.LayoutInfo.OriginX = 10
        UltraTreeNodeColumn6.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn6.LayoutInfo.PreferredCellSize = New System.Drawing.Size(58, 22)
        UltraTreeNodeColumn6.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(58, 0)
        UltraTreeNodeColumn6.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn6.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn6.Text = "Sub"
        UltraTreeNodeColumn7.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn7.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance5.TextHAlignAsString = "Right"
        UltraTreeNodeColumn7.CellAppearance = Appearance5
        UltraTreeNodeColumn7.DataType = GetType(Short)
        UltraTreeNodeColumn7.Key = "OPERATION_SEQ_NO"
        UltraTreeNodeColumn7.LayoutInfo.OriginX = 12
        UltraTreeNodeColumn7.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn7.LayoutInfo.PreferredCellSize = New System.Drawing.Size(60, 22)
        UltraTreeNodeColumn7.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(60, 0)
        UltraTreeNodeColumn7.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn7.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn7.Text = "Op #"
        UltraTreeNodeColumn8.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn8.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance6.TextHAlignAsString = "Right"
        UltraTreeNodeColumn8.CellAppearance = Appearance6
        UltraTreeNodeColumn8.DataType = GetType(Short)
        UltraTreeNodeColumn8.Key = "PIECE_NO"
        UltraTreeNodeColumn8.LayoutInfo.OriginX = 14
        UltraTreeNodeColumn8.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn8.LayoutInfo.PreferredCellSize = New System.Drawing.Size(65, 22)
        UltraTreeNodeColumn8.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(65, 0)
        UltraTreeNodeColumn8.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn8.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn8.Text = "Pc #"
        UltraTreeNodeColumn9.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn9.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn9.DataType = GetType(String)
        UltraTreeNodeColumn9.Key = "PART_ID"
        UltraTreeNodeColumn9.LayoutInfo.OriginX = 16
        UltraTreeNodeColumn9.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn9.LayoutInfo.PreferredCellSize = New System.Drawing.Size(83, 22)
        UltraTreeNodeColumn9.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(83, 0)
        UltraTreeNodeColumn9.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn9.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn9.Text = "Part"
        UltraTreeNodeColumn10.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn10.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn10.DataType = GetType(String)
        UltraTreeNodeColumn10.Key = "PART_DESCRIPTION"
        UltraTreeNodeColumn10.LayoutInfo.OriginX = 18
        UltraTreeNodeColumn10.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn10.LayoutInfo.PreferredCellSize = New System.Drawing.Size(191, 22)
        UltraTreeNodeColumn10.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(191, 0)
        UltraTreeNodeColumn10.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn10.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn10.Text = "Part Desc"
        UltraTreeNodeColumn11.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn11.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance7.TextHAlignAsString = "Center"
        UltraTreeNodeColumn11.CellAppearance = Appearance7
        UltraTreeNodeColumn11.DataType = GetType(String)
        UltraTreeNodeColumn11.Key = "IsTraceablePart"
        UltraTreeNodeColumn11.LayoutInfo.OriginX = 20
        UltraTreeNodeColumn11.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn11.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn11.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn11.Text = "Is Traceable"
        UltraTreeNodeColumn12.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn12.AutoSizeMode = Infragistics.Win.UltraWinTree.ColumnAutoSizeMode.AllNodes
        UltraTreeNodeColumn12.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn12.DataType = GetType(String)
        UltraTreeNodeColumn12.Key = "TRACE_ID"
        UltraTreeNodeColumn12.LayoutInfo.OriginX = 22
        UltraTreeNodeColumn12.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn12.LayoutInfo.PreferredCellSize = New System.Drawing.Size(92, 22)
        UltraTreeNodeColumn12.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(92, 0)
        UltraTreeNodeColumn12.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn12.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn12.Text = "Trace"
        UltraTreeNodeColumn13.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn13.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance8.TextHAlignAsString = "Right"
        UltraTreeNodeColumn13.CellAppearance = Appearance8
        UltraTreeNodeColumn13.DataType = GetType(Decimal)
        UltraTreeNodeColumn13.Key = "REQ_CALC_QTY"
        UltraTreeNodeColumn13.LayoutInfo.OriginX = 24
        UltraTreeNodeColumn13.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn13.LayoutInfo.PreferredCellSize = New System.Drawing.Size(85, 22)
        UltraTreeNodeColumn13.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(85, 0)
        UltraTreeNodeColumn13.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn13.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn13.Nullable = Infragistics.Win.UltraWinTree.Nullable.EmptyString
        UltraTreeNodeColumn13.Text = "Req Qty"
        UltraTreeNodeColumn14.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn14.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance9.TextHAlignAsString = "Right"
        UltraTreeNodeColumn14.CellAppearance = Appearance9
        UltraTreeNodeColumn14.DataType = GetType(Decimal)
        UltraTreeNodeColumn14.Key = "REQ_ISSUED_QTY"
        UltraTreeNodeColumn14.LayoutInfo.OriginX = 26
        UltraTreeNodeColumn14.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn14.LayoutInfo.PreferredCellSize = New System.Drawing.Size(87, 22)
        UltraTreeNodeColumn14.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(87, 0)
        UltraTreeNodeColumn14.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn14.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn14.Text = "Issued Qty"
        UltraTreeNodeColumn15.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn15.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance10.TextHAlignAsString = "Right"
        UltraTreeNodeColumn15.CellAppearance = Appearance10
        UltraTreeNodeColumn15.DataType = GetType(Decimal)
        UltraTreeNodeColumn15.Key = "TRX_QTY"
        UltraTreeNodeColumn15.LayoutInfo.OriginX = 28
        UltraTreeNodeColumn15.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn15.LayoutInfo.PreferredCellSize = New System.Drawing.Size(96, 22)
        UltraTreeNodeColumn15.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(96, 0)
        UltraTreeNodeColumn15.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn15.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn15.Nullable = Infragistics.Win.UltraWinTree.Nullable.[Nothing]
        UltraTreeNodeColumn15.Text = "Trx Qty"
        UltraTreeNodeColumn16.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn16.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn16.DataType = GetType(String)
        UltraTreeNodeColumn16.Key = "PURC_ORDER_ID"
        UltraTreeNodeColumn16.LayoutInfo.OriginX = 30
        UltraTreeNodeColumn16.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn16.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn16.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn16.Text = "PO"
        UltraTreeNodeColumn17.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn17.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance11.TextHAlignAsString = "Right"
        UltraTreeNodeColumn17.CellAppearance = Appearance11
        UltraTreeNodeColumn17.DataType = GetType(Short)
        UltraTreeNodeColumn17.Key = "PURC_ORDER_LINE_NO"
        UltraTreeNodeColumn17.LayoutInfo.OriginX = 32
        UltraTreeNodeColumn17.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn17.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn17.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn17.Text = "PO Ln#"
        UltraTreeNodeColumn18.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn18.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn18.DataType = GetType(String)
        UltraTreeNodeColumn18.Key = "CUST_ORDER_ID"
        UltraTreeNodeColumn18.LayoutInfo.OriginX = 34
        UltraTreeNodeColumn18.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn18.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn18.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn18.Text = "Cust Ord"
        UltraTreeNodeColumn19.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn19.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance12.TextHAlignAsString = "Right"
        UltraTreeNodeColumn19.CellAppearance = Appearance12
        UltraTreeNodeColumn19.DataType = GetType(String)
        UltraTreeNodeColumn19.Key = "CO_LINE_NO_STG"
        UltraTreeNodeColumn19.LayoutInfo.OriginX = 36
        UltraTreeNodeColumn19.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn19.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn19.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn19.Text = "CO Ln#"
        UltraTreeNodeColumn20.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn20.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance13.TextHAlignAsString = "Right"
        UltraTreeNodeColumn20.CellAppearance = Appearance13
        UltraTreeNodeColumn20.DataType = GetType(Long)
        UltraTreeNodeColumn20.Key = "TRANSACTION_ID"
        UltraTreeNodeColumn20.LayoutInfo.OriginX = 38
        UltraTreeNodeColumn20.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn20.LayoutInfo.PreferredCellSize = New System.Drawing.Size(78, 22)
        UltraTreeNodeColumn20.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(78, 0)
        UltraTreeNodeColumn20.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn20.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn20.Text = "Trx"
        Appearance14.TextHAlignAsString = "Right"
        UltraTreeNodeColumn21.ActiveCellAppearance = Appearance14
        UltraTreeNodeColumn21.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn21.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance15.TextHAlignAsString = "Right"
        UltraTreeNodeColumn21.CellAppearance = Appearance15
        UltraTreeNodeColumn21.DataType = GetType(Date)
        UltraTreeNodeColumn21.Format = "d"
        UltraTreeNodeColumn21.Key = "TRANSACTION_DATE"
        UltraTreeNodeColumn21.LayoutInfo.OriginX = 40
        UltraTreeNodeColumn21.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn21.LayoutInfo.PreferredCellSize = New System.Drawing.Size(109, 22)
        UltraTreeNodeColumn21.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(109, 0)
        UltraTreeNodeColumn21.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn21.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn21.Text = "Trx Date"
        UltraTreeNodeColumn22.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeNodeColumn22.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance16.ImageHAlign = Infragistics.Win.HAlign.Center
        UltraTreeNodeColumn22.CellAppearance = Appearance16
        UltraTreeNodeColumn22.DataType = GetType(String)
        UltraTreeNodeColumn22.Key = "IsCoProduct"
        UltraTreeNodeColumn22.LayoutInfo.OriginX = 42
        UltraTreeNodeColumn22.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn22.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn22.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn22.Text = "Co-Product"
        UltraTreeNodeColumn23.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance17.TextHAlignAsString = "Right"
        UltraTreeNodeColumn23.CellAppearance = Appearance17
        UltraTreeNodeColumn23.DataType = GetType(Integer)
        UltraTreeNodeColumn23.Key = "Id"
        UltraTreeNodeColumn23.LayoutInfo.OriginX = 44
        UltraTreeNodeColumn23.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn23.LayoutInfo.PreferredCellSize = New System.Drawing.Size(72, 22)
        UltraTreeNodeColumn23.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(72, 0)
        UltraTreeNodeColumn23.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn23.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn23.Text = "Row Id"
        UltraTreeNodeColumn24.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn24.DataType = GetType(UInteger)
        UltraTreeNodeColumn24.Key = "ParentId"
        UltraTreeNodeColumn24.LayoutInfo.OriginX = 46
        UltraTreeNodeColumn24.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn24.LayoutInfo.PreferredCellSize = New System.Drawing.Size(77, 22)
        UltraTreeNodeColumn24.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(77, 0)
        UltraTreeNodeColumn24.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn24.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn24.Text = "Parent"
        UltraTreeNodeColumn25.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn25.Key = "NodeType"
        UltraTreeNodeColumn25.LayoutInfo.OriginX = 48
        UltraTreeNodeColumn25.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn25.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn25.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn25.Visible = False
        UltraTreeNodeColumn26.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn26.DataType = GetType(UShort)
        UltraTreeNodeColumn26.Key = "oLevel"
        UltraTreeNodeColumn26.LayoutInfo.OriginX = 50
        UltraTreeNodeColumn26.LayoutInfo.OriginY = 0
        UltraTreeNodeColumn26.LayoutInfo.PreferredCellSize = New System.Drawing.Size(59, 22)
        UltraTreeNodeColumn26.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(59, 0)
        UltraTreeNodeColumn26.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn26.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn26.Text = "Level"
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn1)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn2)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn3)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn4)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn5)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn6)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn7)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn8)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn9)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn10)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn11)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn12)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn13)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn14)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn15)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn16)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn17)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn18)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn19)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn20)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn21)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn22)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn23)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn24)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn25)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn26)
        Me.TREE.ColumnSettings.RootColumnSet = UltraTreeColumnSet1
        Me.TREE.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TREE.DisplayStyle = Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle.WindowsVista
        Me.TREE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TREE.ImageList = Me.ImageList1
        Me.TREE.LeftImagesSize = New System.Drawing.Size(17, 17)
        Me.TREE.Location = New System.Drawing.Point(0, 0)
        Me.TREE.Name = "TREE"
        Me.TREE.NodeConnectorColor = System.Drawing.Color.DarkBlue
        Me.TREE.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.Solid
        Override1.AllowCopy = Infragistics.Win.DefaultableBoolean.[True]
        Override1.AllowCut = Infragistics.Win.DefaultableBoolean.[False]
        Override1.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Override1.AllowPaste = Infragistics.Win.DefaultableBoolean.[False]
        Override1.BorderStyleNode = Infragistics.Win.UIElementBorderStyle.None
        Override1.CellClickAction = Infragistics.Win.UltraWinTree.CellClickAction.ActivateCell
        Override1.EditorComponent = Me.UltraFormattedLinkLabel1
        Override1.ShowColumns = Infragistics.Win.DefaultableBoolean.[True]
        Me.TREE.Override = Override1
        Me.TREE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TREE.SettingsKey = "yyy"
        Me.TREE.Size = New System.Drawing.Size(1186, 218)
        Me.TREE.TabIndex = 1
        Me.TREE.TreeType = Nothing
        Me.TREE.UseAppStyling = False
        Me.TREE.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpandNode, Me.CollapseNode, Me.ExpandAllNodesBelow, Me.CollapseAllNodesBelow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(205, 92)
        '
        'ExpandNode
        '
        Me.ExpandNode.Name = "ExpandNode"
        Me.ExpandNode.Size = New System.Drawing.Size(204, 22)
        Me.ExpandNode.Text = "Expand Node"
        '
        'CollapseNode
        '
        Me.CollapseNode.Name = "CollapseNode"
        Me.CollapseNode.Size = New System.Drawing.Size(204, 22)
        Me.CollapseNode.Text = "Collapse Node"
        '
        'ExpandAllNodesBelow
        '
        Me.ExpandAllNodesBelow.Name = "ExpandAllNodesBelow"
        Me.ExpandAllNodesBelow.Size = New System.Drawing.Size(204, 22)
        Me.ExpandAllNodesBelow.Text = "Expand all nodes below"
        '
        'CollapseAllNodesBelow
        '
        Me.CollapseAllNodesBelow.Name = "CollapseAllNodesBelow"
        Me.CollapseAllNodesBelow.Size = New System.Drawing.Size(204, 22)
        Me.CollapseAllNodesBelow.Text = "Collapse all nodes below"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS)
        Me.UltraTabPageControl3.Controls.Add(Me.CHK_DONOT_SHOW_PART_INFO)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1186, 218)
        '
        'CHK_DONT_LOOK_TRX_REQ_NO_ISS
        '
        Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS.BackColor = System.Drawing.Color.Transparent
        Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS.Checked = My.MySettings.Default.BackWTreeNoLookTrxReqNoIss
        Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "BackWTreeNoLookTrxReqNoIss", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS.Location = New System.Drawing.Point(24, 15)
        Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS.Name = "CHK_DONT_LOOK_TRX_REQ_NO_ISS"
        Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS.Size = New System.Drawing.Size(305, 20)
        Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS.TabIndex = 130
        Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS.Text = "Don't look for transactions for Req with Issued Qty = 0"
        '
        'CHK_DONOT_SHOW_PART_INFO
        '
        Me.CHK_DONOT_SHOW_PART_INFO.BackColor = System.Drawing.Color.Transparent
        Me.CHK_DONOT_SHOW_PART_INFO.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_DONOT_SHOW_PART_INFO.Checked = My.MySettings.Default.BackWTreeDontBrindPartInfo
        Me.CHK_DONOT_SHOW_PART_INFO.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "BackWTreeDontBrindPartInfo", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_DONOT_SHOW_PART_INFO.Location = New System.Drawing.Point(24, 41)
        Me.CHK_DONOT_SHOW_PART_INFO.Name = "CHK_DONOT_SHOW_PART_INFO"
        Me.CHK_DONOT_SHOW_PART_INFO.Size = New System.Drawing.Size(224, 20)
        Me.CHK_DONOT_SHOW_PART_INFO.TabIndex = 129
        Me.CHK_DONOT_SHOW_PART_INFO.Text = "Don't show Part Info"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnResizeColumns)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraFormattedLinkLabel1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnAddFormatting)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.OP_FORMATTING)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnFocusLastNode)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_LoadTree)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_SaveTree)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LBL_Now_Doing)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_SHOW_COLUMNS)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_showSourceTrx)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_Expand_TREE)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_Collapse_TREE)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1190, 33)
        Me.UltraPanel1.TabIndex = 0
        '
        'BtnResizeColumns
        '
        Me.BtnResizeColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnResizeColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResizeColumns.Location = New System.Drawing.Point(1059, 8)
        Me.BtnResizeColumns.Name = "BtnResizeColumns"
        Me.BtnResizeColumns.Size = New System.Drawing.Size(71, 18)
        Me.BtnResizeColumns.TabIndex = 132
        Me.BtnResizeColumns.Text = "Reformat"
        UltraToolTipInfo1.ToolTipTextFormatted = "Resize Tree Columns"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResizeColumns, UltraToolTipInfo1)
        '
        'BtnAddFormatting
        '
        Me.BtnAddFormatting.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAddFormatting.Location = New System.Drawing.Point(961, 6)
        Me.BtnAddFormatting.Name = "BtnAddFormatting"
        Me.BtnAddFormatting.Size = New System.Drawing.Size(92, 20)
        Me.BtnAddFormatting.TabIndex = 129
        Me.BtnAddFormatting.Text = "Add Formatting"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(755, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 128
        Me.Label1.Text = "Formatting"
        '
        'OP_FORMATTING
        '
        Me.OP_FORMATTING.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.BackColor = System.Drawing.Color.Transparent
        Appearance18.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance18.BorderColor = System.Drawing.Color.Transparent
        Me.OP_FORMATTING.Appearance = Appearance18
        Me.OP_FORMATTING.BackColor = System.Drawing.Color.Transparent
        Me.OP_FORMATTING.BackColorInternal = System.Drawing.Color.Transparent
        Me.OP_FORMATTING.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.OP_FORMATTING.CheckedIndex = My.MySettings.Default.BackwardTreeFormatting
        Me.OP_FORMATTING.DataBindings.Add(New System.Windows.Forms.Binding("CheckedIndex", My.MySettings.Default, "BackwardTreeFormatting", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.OP_FORMATTING.ItemOrigin = New System.Drawing.Point(3, 2)
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = "Automatic"
        ValueListItem1.DisplayText = "Automatic"
        ValueListItem2.DataValue = "Manual"
        ValueListItem2.DisplayText = "Manual"
        Me.OP_FORMATTING.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.OP_FORMATTING.Location = New System.Drawing.Point(817, 7)
        Me.OP_FORMATTING.Name = "OP_FORMATTING"
        Me.OP_FORMATTING.Size = New System.Drawing.Size(140, 19)
        Me.OP_FORMATTING.TabIndex = 127
        Me.OP_FORMATTING.Text = "Automatic"
        '
        'BtnFocusLastNode
        '
        Me.BtnFocusLastNode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFocusLastNode.Location = New System.Drawing.Point(577, 8)
        Me.BtnFocusLastNode.Name = "BtnFocusLastNode"
        Me.BtnFocusLastNode.Size = New System.Drawing.Size(72, 20)
        Me.BtnFocusLastNode.TabIndex = 126
        Me.BtnFocusLastNode.Text = "Last Node"
        Me.BtnFocusLastNode.Visible = False
        '
        'Btn_LoadTree
        '
        Me.Btn_LoadTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_LoadTree.Location = New System.Drawing.Point(682, 6)
        Me.Btn_LoadTree.Name = "Btn_LoadTree"
        Me.Btn_LoadTree.Size = New System.Drawing.Size(67, 20)
        Me.Btn_LoadTree.TabIndex = 125
        Me.Btn_LoadTree.Text = "Load Tree"
        Me.Btn_LoadTree.Visible = False
        '
        'Btn_SaveTree
        '
        Me.Btn_SaveTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_SaveTree.Location = New System.Drawing.Point(598, 7)
        Me.Btn_SaveTree.Name = "Btn_SaveTree"
        Me.Btn_SaveTree.Size = New System.Drawing.Size(72, 20)
        Me.Btn_SaveTree.TabIndex = 124
        Me.Btn_SaveTree.Text = "Save Tree"
        Me.Btn_SaveTree.Visible = False
        '
        'LBL_Now_Doing
        '
        Me.LBL_Now_Doing.AutoSize = True
        Me.LBL_Now_Doing.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Now_Doing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Now_Doing.ForeColor = System.Drawing.Color.Maroon
        Me.LBL_Now_Doing.Location = New System.Drawing.Point(118, 10)
        Me.LBL_Now_Doing.Name = "LBL_Now_Doing"
        Me.LBL_Now_Doing.Size = New System.Drawing.Size(16, 13)
        Me.LBL_Now_Doing.TabIndex = 123
        Me.LBL_Now_Doing.Text = "..."
        '
        'CHK_SHOW_COLUMNS
        '
        Me.CHK_SHOW_COLUMNS.AutoSize = True
        Me.CHK_SHOW_COLUMNS.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SHOW_COLUMNS.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SHOW_COLUMNS.Checked = My.MySettings.Default.ShowBackwardTreeColumns
        Me.CHK_SHOW_COLUMNS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ShowBackwardTreeColumns", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SHOW_COLUMNS.Location = New System.Drawing.Point(9, 8)
        Me.CHK_SHOW_COLUMNS.Name = "CHK_SHOW_COLUMNS"
        Me.CHK_SHOW_COLUMNS.Size = New System.Drawing.Size(97, 17)
        Me.CHK_SHOW_COLUMNS.TabIndex = 121
        Me.CHK_SHOW_COLUMNS.Text = "Show Columns"
        '
        'Btn_showSourceTrx
        '
        Me.Btn_showSourceTrx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_showSourceTrx.Location = New System.Drawing.Point(462, 9)
        Me.Btn_showSourceTrx.Name = "Btn_showSourceTrx"
        Me.Btn_showSourceTrx.Size = New System.Drawing.Size(109, 20)
        Me.Btn_showSourceTrx.TabIndex = 120
        Me.Btn_showSourceTrx.Text = "Show Source Trx"
        Me.Btn_showSourceTrx.Visible = False
        '
        'Btn_Expand_TREE
        '
        Me.Btn_Expand_TREE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Expand_TREE.Location = New System.Drawing.Point(1136, 8)
        Me.Btn_Expand_TREE.Name = "Btn_Expand_TREE"
        Me.Btn_Expand_TREE.Size = New System.Drawing.Size(18, 18)
        Me.Btn_Expand_TREE.TabIndex = 119
        Me.Btn_Expand_TREE.Text = "+"
        UltraToolTipInfo2.ToolTipText = "Expand Nodes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Expand_TREE, UltraToolTipInfo2)
        '
        'Btn_Collapse_TREE
        '
        Me.Btn_Collapse_TREE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Collapse_TREE.Location = New System.Drawing.Point(1160, 8)
        Me.Btn_Collapse_TREE.Name = "Btn_Collapse_TREE"
        Me.Btn_Collapse_TREE.Size = New System.Drawing.Size(18, 18)
        Me.Btn_Collapse_TREE.TabIndex = 118
        Me.Btn_Collapse_TREE.Text = "-"
        UltraToolTipInfo3.ToolTipText = "Collapse nodes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Collapse_TREE, UltraToolTipInfo3)
        '
        'BGW_BACKWARD_TREE
        '
        Me.BGW_BACKWARD_TREE.WorkerReportsProgress = True
        Me.BGW_BACKWARD_TREE.WorkerSupportsCancellation = True
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 33)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1190, 244)
        Me.UltraTabControl1.TabIndex = 2
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Tree"
        UltraTab2.TabPage = Me.UltraTabPageControl3
        UltraTab2.Text = "Advanced Mode"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1186, 218)
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'DsTree
        '
        Me.DsTree.DataSetName = "DsTree"
        Me.DsTree.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'CUST_ORDER_INFOTableAdapter
        '
        Me.CUST_ORDER_INFOTableAdapter.ClearBeforeFill = True
        '
        'DEST_TRANSTableAdapter
        '
        Me.DEST_TRANSTableAdapter.ClearBeforeFill = True
        '
        'REQUIREMENTTableAdapter
        '
        Me.REQUIREMENTTableAdapter.ClearBeforeFill = True
        '
        'SOUR_TRANSTableAdapter
        '
        Me.SOUR_TRANSTableAdapter.ClearBeforeFill = True
        '
        'WORK_ORDER_INFOTableAdapter
        '
        Me.WORK_ORDER_INFOTableAdapter.ClearBeforeFill = True
        '
        'SOUR_FOR_PART_AND_TRACETableAdapter
        '
        Me.SOUR_FOR_PART_AND_TRACETableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.UpdateOrder = WelvoVex.DsTreeTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'BGW_LOGIC_EXTENDER
        '
        Me.BGW_LOGIC_EXTENDER.WorkerReportsProgress = True
        Me.BGW_LOGIC_EXTENDER.WorkerSupportsCancellation = True
        '
        'UC_BackwardTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "UC_BackwardTree"
        Me.Size = New System.Drawing.Size(1190, 277)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.TREE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.CHK_DONT_LOOK_TRX_REQ_NO_ISS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_DONOT_SHOW_PART_INFO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.OP_FORMATTING, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SHOW_COLUMNS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.DsTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents DsTree As WelvoVex.DsTree
    Friend WithEvents CUST_ORDER_INFOTableAdapter As WelvoVex.DsTreeTableAdapters.CUST_ORDER_INFOTableAdapter
    Friend WithEvents DEST_TRANSTableAdapter As WelvoVex.DsTreeTableAdapters.DEST_TRANSTableAdapter
    Friend WithEvents REQUIREMENTTableAdapter As WelvoVex.DsTreeTableAdapters.REQUIREMENTTableAdapter
    Friend WithEvents SOUR_TRANSTableAdapter As WelvoVex.DsTreeTableAdapters.SOUR_TRANSTableAdapter
    Friend WithEvents WORK_ORDER_INFOTableAdapter As WelvoVex.DsTreeTableAdapters.WORK_ORDER_INFOTableAdapter
    Friend WithEvents Btn_Expand_TREE As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Collapse_TREE As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_showSourceTrx As Infragistics.Win.Misc.UltraButton
    Friend WithEvents SOUR_FOR_PART_AND_TRACETableAdapter As WelvoVex.DsTreeTableAdapters.SOUR_FOR_PART_AND_TRACETableAdapter
    Friend WithEvents TableAdapterManager As WelvoVex.DsTreeTableAdapters.TableAdapterManager
    Friend WithEvents CHK_SHOW_COLUMNS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LBL_Now_Doing As System.Windows.Forms.Label
    Friend WithEvents Btn_LoadTree As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_SaveTree As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BGW_BACKWARD_TREE As System.ComponentModel.BackgroundWorker
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents CHK_DONOT_SHOW_PART_INFO As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_DONT_LOOK_TRX_REQ_NO_ISS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnFocusLastNode As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExpandNode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollapseNode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandAllNodesBelow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollapseAllNodesBelow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OP_FORMATTING As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents BtnAddFormatting As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraFormattedLinkLabel1 As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel
    Friend WithEvents BtnResizeColumns As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents BGW_LOGIC_EXTENDER As System.ComponentModel.BackgroundWorker
    Public WithEvents TREE As ClsMyTree
End Class
