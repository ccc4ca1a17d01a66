<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FtransDetails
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("INVENTORY_TRANS_DETAILS", -1)
        Dim SiteId As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SiteId")
        Dim TRANSACTION_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRANSACTION_ID")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim WORKORDER_TYPE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_TYPE")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim WORKORDER_BASE_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_BASE_ID")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim WORKORDER_LOT_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_LOT_ID")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim WORKORDER_SPLIT_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_SPLIT_ID")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim WORKORDER_SUB_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_SUB_ID")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OPERATION_SEQ_NO As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OPERATION_SEQ_NO")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim REQ_PIECE_NO As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("REQ_PIECE_NO")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim CUST_ORDER_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_ID")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim CUST_ORDER_LINE_NO As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_LINE_NO")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PURC_ORDER_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PURC_ORDER_ID")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PURC_ORDER_LINE_NO As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PURC_ORDER_LINE_NO")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PART_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim QTY As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QTY")
        Dim Appearance198 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance199 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance200 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Condition70 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, CType(0, Decimal), False, GetType(Decimal)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, CType(0, Decimal), False, GetType(Decimal))}, New Infragistics.Win.Appearance() {Appearance199, Appearance200})
        Dim COSTED_QTY As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COSTED_QTY")
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TRANSACTION_DATE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRANSACTION_DATE")
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim WAREHOUSE_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WAREHOUSE_ID")
        Dim LOCATION_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LOCATION_ID")
        Dim DESCRIPTION As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim USER_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USER_ID")
        Dim ACT_MATERIAL_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACT_MATERIAL_COST")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ACT_LABOR_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACT_LABOR_COST")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ACT_BURDEN_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACT_BURDEN_COST")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ACT_SERVICE_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACT_SERVICE_COST")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim IBT_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IBT_ID")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim IBT_LINE_NO As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IBT_LINE_NO")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TOT_COST As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TOT_COST")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TRX_TYPE As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRX_TYPE")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Condition74 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Transfer", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance51})
        Dim TraceInfo As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TraceInfo")
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Condition72 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(CType(16, Infragistics.Win.ConditionOperator), Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance52})
        Dim CummQty As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CummQty")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Condition70_1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance54})
        Dim CummTotCost As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CummTotCost")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Condition3 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance7})
        Dim TotUnitTrxCost As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotUnitTrxCost")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Condition4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance4})
        Dim TotUnitTrxCostGauge As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotUnitTrxCostGauge")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Condition74_1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance5})
        Dim SummarySettings4 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "QTY", 14, True, "INVENTORY_TRANS_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings6 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "ACT_MATERIAL_COST", 21, True, "INVENTORY_TRANS_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings7 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "ACT_LABOR_COST", 22, True, "INVENTORY_TRANS_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings8 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "ACT_BURDEN_COST", 23, True, "INVENTORY_TRANS_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings9 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "ACT_SERVICE_COST", 24, True, "INVENTORY_TRANS_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings10 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "TOT_COST", 27, True, "INVENTORY_TRANS_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset Grid Layout (display default/common columns)", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance178 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FtransDetails))
        Me.DGV_TRANS_DETAILS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.INVENTORY_TRANS_DETAILSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsInventory = New Global.WelvoVex.DsInventory()
        Me.LBL_TITLE = New System.Windows.Forms.Label()
        Me.Btn_export_to_excel = New Infragistics.Win.Misc.UltraButton()
        Me.BtnQuickPrint = New Infragistics.Win.Misc.UltraButton()
        Me.BtnResetGridLayout = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.UcSyncFifo1 = New CydaLin.PresentationLayer.UcSyncFifo()
        Me.UltraProgressBarCummQty = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UltraProgressTotUnitTrxCost = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.ChkAutoSizeColRows = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnShowFifoDiagram = New Infragistics.Win.Misc.UltraButton()
        CType(Me.DGV_TRANS_DETAILS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.INVENTORY_TRANS_DETAILSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsInventory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkAutoSizeColRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV_TRANS_DETAILS
        '
        Me.DGV_TRANS_DETAILS.DataSource = Me.INVENTORY_TRANS_DETAILSBindingSource
        Me.DGV_TRANS_DETAILS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        SiteId.Header.Caption = "Site Id"
        SiteId.Header.VisiblePosition = 0
        SiteId.Width = 73
        Appearance15.TextHAlignAsString = "Right"
        TRANSACTION_ID.CellAppearance = Appearance15
        TRANSACTION_ID.Header.Caption = "Trx"
        TRANSACTION_ID.Header.VisiblePosition = 1
        TRANSACTION_ID.MinWidth = 60
        TRANSACTION_ID.Width = 68
        Appearance16.TextHAlignAsString = "Center"
        WORKORDER_TYPE.CellAppearance = Appearance16
        WORKORDER_TYPE.Header.Caption = "WO Type"
        WORKORDER_TYPE.Header.VisiblePosition = 3
        WORKORDER_TYPE.Hidden = True
        Appearance23.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance23.FontData.UnderlineAsString = "True"
        Appearance23.ForeColor = System.Drawing.Color.Blue
        Appearance23.TextHAlignAsString = "Right"
        WORKORDER_BASE_ID.CellAppearance = Appearance23
        WORKORDER_BASE_ID.Header.Caption = "WO"
        WORKORDER_BASE_ID.Header.VisiblePosition = 5
        WORKORDER_BASE_ID.Width = 93
        Appearance24.TextHAlignAsString = "Right"
        WORKORDER_LOT_ID.CellAppearance = Appearance24
        WORKORDER_LOT_ID.Header.Caption = "Lot"
        WORKORDER_LOT_ID.Header.VisiblePosition = 7
        WORKORDER_LOT_ID.Hidden = True
        WORKORDER_LOT_ID.Width = 39
        Appearance25.TextHAlignAsString = "Right"
        WORKORDER_SPLIT_ID.CellAppearance = Appearance25
        WORKORDER_SPLIT_ID.Header.Caption = "Split"
        WORKORDER_SPLIT_ID.Header.VisiblePosition = 8
        WORKORDER_SPLIT_ID.Hidden = True
        WORKORDER_SPLIT_ID.Width = 60
        Appearance26.TextHAlignAsString = "Right"
        WORKORDER_SUB_ID.CellAppearance = Appearance26
        WORKORDER_SUB_ID.Header.Caption = "Sub"
        WORKORDER_SUB_ID.Header.VisiblePosition = 9
        WORKORDER_SUB_ID.Hidden = True
        WORKORDER_SUB_ID.Width = 49
        Appearance27.TextHAlignAsString = "Right"
        OPERATION_SEQ_NO.CellAppearance = Appearance27
        OPERATION_SEQ_NO.Header.Caption = "OP"
        OPERATION_SEQ_NO.Header.VisiblePosition = 10
        OPERATION_SEQ_NO.Hidden = True
        OPERATION_SEQ_NO.Width = 69
        Appearance28.TextHAlignAsString = "Right"
        REQ_PIECE_NO.CellAppearance = Appearance28
        REQ_PIECE_NO.Header.Caption = "Req"
        REQ_PIECE_NO.Header.VisiblePosition = 11
        REQ_PIECE_NO.Hidden = True
        REQ_PIECE_NO.Width = 67
        Appearance29.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance29.FontData.UnderlineAsString = "True"
        Appearance29.ForeColor = System.Drawing.Color.Blue
        Appearance29.TextHAlignAsString = "Right"
        CUST_ORDER_ID.CellAppearance = Appearance29
        CUST_ORDER_ID.Header.Caption = "CO"
        CUST_ORDER_ID.Header.VisiblePosition = 12
        CUST_ORDER_ID.MinWidth = 60
        CUST_ORDER_ID.Width = 81
        Appearance30.TextHAlignAsString = "Right"
        CUST_ORDER_LINE_NO.CellAppearance = Appearance30
        CUST_ORDER_LINE_NO.Header.Caption = "CO Ln"
        CUST_ORDER_LINE_NO.Header.VisiblePosition = 13
        CUST_ORDER_LINE_NO.Hidden = True
        Appearance32.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance32.FontData.UnderlineAsString = "True"
        Appearance32.ForeColor = System.Drawing.Color.Blue
        Appearance32.TextHAlignAsString = "Right"
        PURC_ORDER_ID.CellAppearance = Appearance32
        PURC_ORDER_ID.Header.Caption = "PO"
        PURC_ORDER_ID.Header.VisiblePosition = 14
        PURC_ORDER_ID.MinWidth = 60
        PURC_ORDER_ID.Width = 61
        Appearance34.TextHAlignAsString = "Right"
        PURC_ORDER_LINE_NO.CellAppearance = Appearance34
        PURC_ORDER_LINE_NO.Header.Caption = "PO Ln"
        PURC_ORDER_LINE_NO.Header.VisiblePosition = 15
        PURC_ORDER_LINE_NO.Hidden = True
        PURC_ORDER_LINE_NO.Width = 54
        Appearance35.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance35.FontData.UnderlineAsString = "True"
        Appearance35.ForeColor = System.Drawing.Color.Blue
        PART_ID.CellAppearance = Appearance35
        PART_ID.Header.Caption = "Part"
        PART_ID.Header.VisiblePosition = 6
        PART_ID.Hidden = True
        Appearance198.TextHAlignAsString = "Right"
        QTY.CellAppearance = Appearance198
        QTY.Format = "N2"
        QTY.Header.Caption = "Qty"
        QTY.Header.VisiblePosition = 21
        Appearance199.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance200.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        QTY.ValueBasedAppearance = Condition70
        QTY.Width = 64
        Appearance56.TextHAlignAsString = "Right"
        COSTED_QTY.CellAppearance = Appearance56
        COSTED_QTY.Header.Caption = "Costed Qty"
        COSTED_QTY.Header.VisiblePosition = 24
        COSTED_QTY.Hidden = True
        Appearance57.TextHAlignAsString = "Right"
        TRANSACTION_DATE.CellAppearance = Appearance57
        TRANSACTION_DATE.Header.Caption = "Trx Date"
        TRANSACTION_DATE.Header.VisiblePosition = 2
        TRANSACTION_DATE.Width = 66
        WAREHOUSE_ID.Header.Caption = "Whs"
        WAREHOUSE_ID.Header.VisiblePosition = 19
        WAREHOUSE_ID.Width = 69
        LOCATION_ID.Header.Caption = "Loc"
        LOCATION_ID.Header.VisiblePosition = 20
        LOCATION_ID.Hidden = True
        LOCATION_ID.Width = 60
        DESCRIPTION.Header.Caption = "Desc"
        DESCRIPTION.Header.VisiblePosition = 23
        DESCRIPTION.Hidden = True
        USER_ID.Header.Caption = "User"
        USER_ID.Header.VisiblePosition = 25
        USER_ID.Hidden = True
        Appearance17.TextHAlignAsString = "Right"
        ACT_MATERIAL_COST.CellAppearance = Appearance17
        ACT_MATERIAL_COST.Format = "C2"
        ACT_MATERIAL_COST.Header.Caption = "Material"
        ACT_MATERIAL_COST.Header.VisiblePosition = 26
        ACT_MATERIAL_COST.Hidden = True
        ACT_MATERIAL_COST.MinWidth = 85
        ACT_MATERIAL_COST.Width = 91
        Appearance18.TextHAlignAsString = "Right"
        ACT_LABOR_COST.CellAppearance = Appearance18
        ACT_LABOR_COST.Format = "C2"
        ACT_LABOR_COST.Header.Caption = "Labor"
        ACT_LABOR_COST.Header.VisiblePosition = 27
        ACT_LABOR_COST.Hidden = True
        ACT_LABOR_COST.MinWidth = 85
        ACT_LABOR_COST.Width = 98
        Appearance19.TextHAlignAsString = "Right"
        ACT_BURDEN_COST.CellAppearance = Appearance19
        ACT_BURDEN_COST.Format = "C2"
        ACT_BURDEN_COST.Header.Caption = "Burden"
        ACT_BURDEN_COST.Header.VisiblePosition = 28
        ACT_BURDEN_COST.Hidden = True
        ACT_BURDEN_COST.MinWidth = 85
        ACT_BURDEN_COST.Width = 107
        Appearance20.TextHAlignAsString = "Right"
        ACT_SERVICE_COST.CellAppearance = Appearance20
        ACT_SERVICE_COST.Format = "C2"
        ACT_SERVICE_COST.Header.Caption = "Service"
        ACT_SERVICE_COST.Header.VisiblePosition = 29
        ACT_SERVICE_COST.Hidden = True
        ACT_SERVICE_COST.MinWidth = 85
        ACT_SERVICE_COST.Width = 117
        Appearance37.TextHAlignAsString = "Right"
        IBT_ID.CellAppearance = Appearance37
        IBT_ID.Header.Caption = "IBT"
        IBT_ID.Header.VisiblePosition = 16
        IBT_ID.Hidden = True
        IBT_ID.Width = 62
        Appearance38.TextHAlignAsString = "Right"
        IBT_LINE_NO.CellAppearance = Appearance38
        IBT_LINE_NO.Header.Caption = "IBT Ln"
        IBT_LINE_NO.Header.VisiblePosition = 17
        IBT_LINE_NO.Hidden = True
        Appearance21.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance21.TextHAlignAsString = "Right"
        TOT_COST.CellAppearance = Appearance21
        TOT_COST.Format = "C2"
        TOT_COST.Header.Caption = "Tot Cost"
        TOT_COST.Header.VisiblePosition = 30
        TOT_COST.MinWidth = 85
        TOT_COST.Width = 87
        TRX_TYPE.Header.Caption = "Type"
        TRX_TYPE.Header.VisiblePosition = 4
        Appearance51.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance51.ForeColor = System.Drawing.Color.Black
        TRX_TYPE.ValueBasedAppearance = Condition74
        TRX_TYPE.Width = 74
        TraceInfo.Header.Caption = "Trace Info"
        TraceInfo.Header.VisiblePosition = 18
        Appearance52.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance52.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        TraceInfo.ValueBasedAppearance = Condition72
        TraceInfo.Width = 64
        Appearance53.TextHAlignAsString = "Right"
        CummQty.CellAppearance = Appearance53
        CummQty.Format = "N2"
        CummQty.Header.Caption = "Acumm Qty"
        CummQty.Header.VisiblePosition = 22
        Appearance54.BackColor = System.Drawing.Color.Red
        Appearance54.ForeColor = System.Drawing.Color.White
        CummQty.ValueBasedAppearance = Condition70_1
        CummQty.Width = 90
        Appearance6.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance6.TextHAlignAsString = "Right"
        CummTotCost.CellAppearance = Appearance6
        CummTotCost.Format = "C2"
        CummTotCost.Header.Caption = "Acumm Tot Cost"
        CummTotCost.Header.VisiblePosition = 31
        Appearance7.BackColor = System.Drawing.Color.Red
        Appearance7.ForeColor = System.Drawing.Color.White
        CummTotCost.ValueBasedAppearance = Condition3
        CummTotCost.Width = 111
        Appearance3.TextHAlignAsString = "Right"
        TotUnitTrxCost.CellAppearance = Appearance3
        TotUnitTrxCost.Format = "C3"
        TotUnitTrxCost.Header.Caption = "Trx Unit Cost"
        TotUnitTrxCost.Header.VisiblePosition = 32
        Appearance4.BackColor = System.Drawing.Color.Red
        Appearance4.ForeColor = System.Drawing.Color.White
        TotUnitTrxCost.ValueBasedAppearance = Condition4
        TotUnitTrxCost.Width = 90
        TotUnitTrxCostGauge.Header.Caption = "Trx Unit Cost*"
        TotUnitTrxCostGauge.Header.VisiblePosition = 33
        Appearance5.BackColor = System.Drawing.Color.Red
        Appearance5.ForeColor = System.Drawing.Color.White
        TotUnitTrxCostGauge.ValueBasedAppearance = Condition74_1
        TotUnitTrxCostGauge.Width = 92
        UltraGridBand1.Columns.AddRange(New Object() {SiteId, TRANSACTION_ID, WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, REQ_PIECE_NO, CUST_ORDER_ID, CUST_ORDER_LINE_NO, PURC_ORDER_ID, PURC_ORDER_LINE_NO, PART_ID, QTY, COSTED_QTY, TRANSACTION_DATE, WAREHOUSE_ID, LOCATION_ID, DESCRIPTION, USER_ID, ACT_MATERIAL_COST, ACT_LABOR_COST, ACT_BURDEN_COST, ACT_SERVICE_COST, IBT_ID, IBT_LINE_NO, TOT_COST, TRX_TYPE, TraceInfo, CummQty, CummTotCost, TotUnitTrxCost, TotUnitTrxCostGauge})
        Appearance36.FontData.BoldAsString = "True"
        Appearance36.TextHAlignAsString = "Right"
        SummarySettings4.Appearance = Appearance36
        SummarySettings4.DisplayFormat = "{0:#,##0.#0}"
        SummarySettings4.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings4.SummaryDisplayArea = CType(16, Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance39.FontData.BoldAsString = "True"
        Appearance39.TextHAlignAsString = "Right"
        SummarySettings6.Appearance = Appearance39
        SummarySettings6.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings6.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings6.SummaryDisplayArea = CType(16, Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance40.FontData.BoldAsString = "True"
        Appearance40.TextHAlignAsString = "Right"
        SummarySettings7.Appearance = Appearance40
        SummarySettings7.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings7.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings7.SummaryDisplayArea = CType(16, Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance41.FontData.BoldAsString = "True"
        Appearance41.TextHAlignAsString = "Right"
        SummarySettings8.Appearance = Appearance41
        SummarySettings8.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings8.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings8.SummaryDisplayArea = CType(16, Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance42.FontData.BoldAsString = "True"
        Appearance42.TextHAlignAsString = "Right"
        SummarySettings9.Appearance = Appearance42
        SummarySettings9.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings9.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings9.SummaryDisplayArea = CType(16, Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Appearance44.FontData.BoldAsString = "True"
        Appearance44.TextHAlignAsString = "Right"
        SummarySettings10.Appearance = Appearance44
        SummarySettings10.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings10.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings10.SummaryDisplayArea = CType(16, Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        UltraGridBand1.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings4, SummarySettings6, SummarySettings7, SummarySettings8, SummarySettings9, SummarySettings10})
        Me.DGV_TRANS_DETAILS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_TRANS_DETAILS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_TRANS_DETAILS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance45.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_TRANS_DETAILS.DisplayLayout.GroupByBox.Appearance = Appearance45
        Appearance46.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_TRANS_DETAILS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance46
        Me.DGV_TRANS_DETAILS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance47.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance47.BackColor2 = System.Drawing.SystemColors.Control
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance47.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_TRANS_DETAILS.DisplayLayout.GroupByBox.PromptAppearance = Appearance47
        Me.DGV_TRANS_DETAILS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_TRANS_DETAILS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.AllowMultiCellOperations = CType(2147483646, Infragistics.Win.UltraWinGrid.AllowMultiCellOperation)
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.CellAppearance = Appearance48
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.CellPadding = 0
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.GroupByRowAppearance = Appearance49
        Appearance50.TextHAlignAsString = "Center"
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.HeaderAppearance = Appearance50
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_TRANS_DETAILS.DisplayLayout.Override.SummaryDisplayArea = CType(16, Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Me.DGV_TRANS_DETAILS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_TRANS_DETAILS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_TRANS_DETAILS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_TRANS_DETAILS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_TRANS_DETAILS.Location = New System.Drawing.Point(0, 40)
        Me.DGV_TRANS_DETAILS.Name = "DGV_TRANS_DETAILS"
        Me.DGV_TRANS_DETAILS.Size = New System.Drawing.Size(1204, 522)
        Me.DGV_TRANS_DETAILS.TabIndex = 0
        Me.DGV_TRANS_DETAILS.Text = "Transactions Details"
        '
        'INVENTORY_TRANS_DETAILSBindingSource
        '
        Me.INVENTORY_TRANS_DETAILSBindingSource.DataMember = "INVENTORY_TRANS_DETAILS"
        Me.INVENTORY_TRANS_DETAILSBindingSource.DataSource = Me.DsInventory
        '
        'DsInventory
        '
        Me.DsInventory.DataSetName = "DsInventory"
        Me.DsInventory.EnforceConstraints = False
        Me.DsInventory.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'LBL_TITLE
        '
        Me.LBL_TITLE.AutoSize = True
        Me.LBL_TITLE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TITLE.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBL_TITLE.Location = New System.Drawing.Point(12, 15)
        Me.LBL_TITLE.Name = "LBL_TITLE"
        Me.LBL_TITLE.Size = New System.Drawing.Size(170, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TITLE, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_TITLE.TabIndex = 1
        Me.LBL_TITLE.Text = "Transactions details for part:"
        '
        'Btn_export_to_excel
        '
        Me.Btn_export_to_excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance55.Image = My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel.Appearance = Appearance55
        Me.Btn_export_to_excel.Location = New System.Drawing.Point(1078, 9)
        Me.Btn_export_to_excel.Name = "Btn_export_to_excel"
        Me.Btn_export_to_excel.Size = New System.Drawing.Size(111, 24)
        Me.Btn_export_to_excel.TabIndex = 80
        Me.Btn_export_to_excel.Text = "Export to Excel"
        '
        'BtnQuickPrint
        '
        Me.BtnQuickPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance58.Image = My.Resources.Resources.Printer
        Me.BtnQuickPrint.Appearance = Appearance58
        Me.BtnQuickPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrint.Location = New System.Drawing.Point(982, 9)
        Me.BtnQuickPrint.Name = "BtnQuickPrint"
        Me.BtnQuickPrint.Size = New System.Drawing.Size(90, 24)
        Me.BtnQuickPrint.TabIndex = 82
        Me.BtnQuickPrint.Text = "Quick Print"
        '
        'BtnResetGridLayout
        '
        Me.BtnResetGridLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance179.Image = My.Resources.Resources.Layouts
        Me.BtnResetGridLayout.Appearance = Appearance179
        Me.BtnResetGridLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResetGridLayout.Location = New System.Drawing.Point(952, 9)
        Me.BtnResetGridLayout.Name = "BtnResetGridLayout"
        Me.BtnResetGridLayout.Size = New System.Drawing.Size(24, 24)
        Me.BtnResetGridLayout.TabIndex = 131
        UltraToolTipInfo13.ToolTipText = "Reset Grid Layout (display default/common columns)"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResetGridLayout, UltraToolTipInfo13)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ElementHost1.Location = New System.Drawing.Point(0, 333)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(1204, 229)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHost1.TabIndex = 140
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.UcSyncFifo1
        '
        'UltraProgressBarCummQty
        '
        Me.UltraProgressBarCummQty.Location = New System.Drawing.Point(404, 11)
        Me.UltraProgressBarCummQty.Name = "UltraProgressBarCummQty"
        Me.UltraProgressBarCummQty.PercentFormat = "N2"
        Me.UltraProgressBarCummQty.Size = New System.Drawing.Size(75, 23)
        Me.UltraProgressBarCummQty.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Continuous
        Me.UltraProgressBarCummQty.TabIndex = 134
        Me.UltraProgressBarCummQty.Text = "[Value]"
        Me.UltraProgressBarCummQty.Visible = False
        '
        'UltraProgressTotUnitTrxCost
        '
        Appearance178.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UltraProgressTotUnitTrxCost.FillAppearance = Appearance178
        Me.UltraProgressTotUnitTrxCost.Location = New System.Drawing.Point(314, 10)
        Me.UltraProgressTotUnitTrxCost.Name = "UltraProgressTotUnitTrxCost"
        Me.UltraProgressTotUnitTrxCost.PercentFormat = "N2"
        Me.UltraProgressTotUnitTrxCost.Size = New System.Drawing.Size(75, 23)
        Me.UltraProgressTotUnitTrxCost.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Continuous
        Me.UltraProgressTotUnitTrxCost.TabIndex = 135
        Me.UltraProgressTotUnitTrxCost.Text = "[Value]"
        Me.UltraProgressTotUnitTrxCost.TextVisible = False
        Me.UltraProgressTotUnitTrxCost.Visible = False
        '
        'ChkAutoSizeColRows
        '
        Me.ChkAutoSizeColRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkAutoSizeColRows.Checked = My.MySettings.Default.InvTransDetailsAutoSizeColRows
        Me.ChkAutoSizeColRows.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAutoSizeColRows.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "InvTransDetailsAutoSizeColRows", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ChkAutoSizeColRows.Location = New System.Drawing.Point(675, 11)
        Me.ChkAutoSizeColRows.Name = "ChkAutoSizeColRows"
        Me.ChkAutoSizeColRows.Size = New System.Drawing.Size(109, 20)
        Me.ChkAutoSizeColRows.TabIndex = 136
        Me.ChkAutoSizeColRows.Text = "Auto-size rows"
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraSplitter1.Location = New System.Drawing.Point(0, 323)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 0
        Me.UltraSplitter1.Size = New System.Drawing.Size(1204, 10)
        Me.UltraSplitter1.TabIndex = 138
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnShowFifoDiagram)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LBL_TITLE)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraProgressTotUnitTrxCost)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraProgressBarCummQty)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnResetGridLayout)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ChkAutoSizeColRows)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnQuickPrint)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_export_to_excel)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1204, 40)
        Me.UltraPanel1.TabIndex = 139
        '
        'BtnShowFifoDiagram
        '
        Me.BtnShowFifoDiagram.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance43.Image = My.Resources.Resources.BOM
        Me.BtnShowFifoDiagram.Appearance = Appearance43
        Me.BtnShowFifoDiagram.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnShowFifoDiagram.Location = New System.Drawing.Point(840, 10)
        Me.BtnShowFifoDiagram.Name = "BtnShowFifoDiagram"
        Me.BtnShowFifoDiagram.Size = New System.Drawing.Size(106, 24)
        Me.BtnShowFifoDiagram.TabIndex = 137
        Me.BtnShowFifoDiagram.Text = "Fifo Diagram"
        '
        'FtransDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = My.MySettings.Default.InvTransDetailsWindowSize
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.DGV_TRANS_DETAILS)
        Me.Controls.Add(Me.UltraPanel1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("ClientSize", My.MySettings.Default, "InvTransDetailsWindowSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FtransDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Transactions details"
        CType(Me.DGV_TRANS_DETAILS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.INVENTORY_TRANS_DETAILSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsInventory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkAutoSizeColRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DGV_TRANS_DETAILS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DsInventory As Global.WelvoVex.DsInventory
    Friend WithEvents INVENTORY_TRANS_DETAILSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LBL_TITLE As System.Windows.Forms.Label
    Friend WithEvents Btn_export_to_excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnQuickPrint As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnResetGridLayout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraProgressBarCummQty As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents UltraProgressTotUnitTrxCost As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents ChkAutoSizeColRows As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents BtnShowFifoDiagram As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend UcSyncFifo1 As CydaLin.PresentationLayer.UcSyncFifo
End Class
