<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UC_PartLoc
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TRACE_INV_TRX", -1)
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRACE_ID")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Is2, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance14})
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRANSACTION_ID")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WAREHOUSE_ID")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LOCATION_ID")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WO")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TYPE")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CLASS")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRANSACTION_DATE")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CummQty")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TrxType")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("XferTrxId")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TrxQty")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TraceQty")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRACE_INV_ROWID")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "TraceQty", 15, True, "TRACE_INV_TRX", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.Right, Nothing, -1, False)
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("PART_LOC_QTY", -1)
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WAREHOUSE_ID")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LOCATION_ID")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LOC_QTY")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TOT_TRACE_LOC_QTY")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Difference")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Is2, Nothing, True, GetType(Object)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance10, Appearance11})
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.Btn_All_Trace_Inv_Trx = New Infragistics.Win.Misc.UltraButton()
        Me.UltraProgressBarCummQty = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.Btn_All_Inv_Trx = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnRefresh = New Infragistics.Win.Misc.UltraButton()
        Me.TB_PART_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.DGV_TRACE_TRX = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TRACE_INV_TRXBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsTraceFix = New WelvoVex.DsTraceFix()
        Me.PanelFixTrace = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnCreateNewTraceInvTrx = New Infragistics.Win.Misc.UltraButton()
        Me.BtnUpdateTraceInvQty = New Infragistics.Win.Misc.UltraButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_NEW_TRACE_INV_QTY = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_TRACE_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.DGV_PART_LOC_QTY = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PART_LOC_QTYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.TRACE_INV_TRXTableAdapter = New WelvoVex.DsTraceFixTableAdapters.TRACE_INV_TRXTableAdapter()
        Me.TableAdapterManager = New WelvoVex.DsTraceFixTableAdapters.TableAdapterManager()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.TB_PART_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        CType(Me.DGV_TRACE_TRX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TRACE_INV_TRXBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsTraceFix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFixTrace.ClientArea.SuspendLayout()
        Me.PanelFixTrace.SuspendLayout()
        CType(Me.TB_NEW_TRACE_INV_QTY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_TRACE_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_PART_LOC_QTY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PART_LOC_QTYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_All_Trace_Inv_Trx)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraProgressBarCummQty)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_All_Inv_Trx)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnRefresh)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.TB_PART_ID)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1190, 36)
        Me.UltraPanel1.TabIndex = 0
        '
        'Btn_All_Trace_Inv_Trx
        '
        Me.Btn_All_Trace_Inv_Trx.Location = New System.Drawing.Point(559, 7)
        Me.Btn_All_Trace_Inv_Trx.Name = "Btn_All_Trace_Inv_Trx"
        Me.Btn_All_Trace_Inv_Trx.Size = New System.Drawing.Size(165, 23)
        Me.Btn_All_Trace_Inv_Trx.TabIndex = 136
        Me.Btn_All_Trace_Inv_Trx.Text = "Show Trace Transactions"
        '
        'UltraProgressBarCummQty
        '
        Me.UltraProgressBarCummQty.Location = New System.Drawing.Point(993, 7)
        Me.UltraProgressBarCummQty.Name = "UltraProgressBarCummQty"
        Me.UltraProgressBarCummQty.PercentFormat = "N2"
        Me.UltraProgressBarCummQty.Size = New System.Drawing.Size(75, 23)
        Me.UltraProgressBarCummQty.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Continuous
        Me.UltraProgressBarCummQty.TabIndex = 135
        Me.UltraProgressBarCummQty.Text = "[Value]"
        Me.UltraProgressBarCummQty.Visible = False
        '
        'Btn_All_Inv_Trx
        '
        Me.Btn_All_Inv_Trx.Location = New System.Drawing.Point(387, 7)
        Me.Btn_All_Inv_Trx.Name = "Btn_All_Inv_Trx"
        Me.Btn_All_Inv_Trx.Size = New System.Drawing.Size(165, 23)
        Me.Btn_All_Inv_Trx.TabIndex = 3
        Me.Btn_All_Inv_Trx.Text = "Show Inventory Transactions"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(11, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Part Id"
        '
        'BtnRefresh
        '
        Me.BtnRefresh.Location = New System.Drawing.Point(306, 7)
        Me.BtnRefresh.Name = "BtnRefresh"
        Me.BtnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.BtnRefresh.TabIndex = 1
        Me.BtnRefresh.Text = "Refresh"
        '
        'TB_PART_ID
        '
        Me.TB_PART_ID.Location = New System.Drawing.Point(55, 8)
        Me.TB_PART_ID.Name = "TB_PART_ID"
        Me.TB_PART_ID.Size = New System.Drawing.Size(245, 21)
        Me.TB_PART_ID.TabIndex = 0
        Me.TB_PART_ID.Text = "2314M13-3"
        '
        'UltraPanel2
        '
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.DGV_TRACE_TRX)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.PanelFixTrace)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.UltraSplitter1)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.DGV_PART_LOC_QTY)
        Me.UltraPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel2.Location = New System.Drawing.Point(0, 36)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(1190, 420)
        Me.UltraPanel2.TabIndex = 1
        '
        'DGV_TRACE_TRX
        '
        Me.DGV_TRACE_TRX.DataSource = Me.TRACE_INV_TRXBindingSource
        Appearance12.Cursor = System.Windows.Forms.Cursors.Hand
        UltraGridColumn11.CellAppearance = Appearance12
        UltraGridColumn11.Header.Caption = "Trace Id"
        UltraGridColumn11.Header.Editor = Nothing
        UltraGridColumn11.Header.VisiblePosition = 0
        Appearance13.BackColor = System.Drawing.SystemColors.ActiveCaption
        UltraGridColumn11.MergedCellAppearance = Appearance13
        UltraGridColumn11.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Never
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn11.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn11.Width = 76
        UltraGridColumn12.Header.Caption = "Trx Id"
        UltraGridColumn12.Header.Editor = Nothing
        UltraGridColumn12.Header.VisiblePosition = 1
        Appearance15.BackColor = System.Drawing.Color.Gainsboro
        UltraGridColumn12.MergedCellAppearance = Appearance15
        UltraGridColumn12.MergedCellContentArea = Infragistics.Win.UltraWinGrid.MergedCellContentArea.VisibleRect
        UltraGridColumn12.MergedCellStyle = Infragistics.Win.UltraWinGrid.MergedCellStyle.Never
        UltraGridColumn12.Width = 90
        UltraGridColumn13.Header.Caption = "Whse"
        UltraGridColumn13.Header.Editor = Nothing
        UltraGridColumn13.Header.VisiblePosition = 3
        UltraGridColumn13.Width = 44
        UltraGridColumn14.Header.Caption = "Loc"
        UltraGridColumn14.Header.Editor = Nothing
        UltraGridColumn14.Header.VisiblePosition = 2
        UltraGridColumn14.Width = 46
        UltraGridColumn15.Header.Editor = Nothing
        UltraGridColumn15.Header.VisiblePosition = 14
        UltraGridColumn15.Width = 72
        UltraGridColumn6.Header.Editor = Nothing
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Hidden = True
        UltraGridColumn6.Width = 38
        UltraGridColumn7.Header.Editor = Nothing
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Hidden = True
        UltraGridColumn7.Width = 38
        UltraGridColumn16.Header.Caption = "Trx Date"
        UltraGridColumn16.Header.Editor = Nothing
        UltraGridColumn16.Header.VisiblePosition = 8
        UltraGridColumn16.Hidden = True
        UltraGridColumn16.Width = 88
        UltraGridColumn1.Header.Caption = "Desc"
        UltraGridColumn1.Header.Editor = Nothing
        UltraGridColumn1.Header.VisiblePosition = 4
        UltraGridColumn1.Width = 210
        UltraGridColumn17.Header.Editor = Nothing
        UltraGridColumn17.Header.VisiblePosition = 13
        UltraGridColumn17.Width = 67
        UltraGridColumn18.Header.Editor = Nothing
        UltraGridColumn18.Header.VisiblePosition = 15
        UltraGridColumn18.Width = 47
        Appearance16.TextHAlignAsString = "Right"
        UltraGridColumn19.CellAppearance = Appearance16
        UltraGridColumn19.Format = "N2"
        UltraGridColumn19.Header.Caption = "Cumm Trx Qty"
        UltraGridColumn19.Header.Editor = Nothing
        UltraGridColumn19.Header.VisiblePosition = 11
        UltraGridColumn20.Header.Editor = Nothing
        UltraGridColumn20.Header.VisiblePosition = 7
        UltraGridColumn21.Header.Editor = Nothing
        UltraGridColumn21.Header.VisiblePosition = 12
        Appearance17.TextHAlignAsString = "Right"
        UltraGridColumn22.CellAppearance = Appearance17
        UltraGridColumn22.Format = "N2"
        UltraGridColumn22.Header.Caption = "Trx Qty"
        UltraGridColumn22.Header.Editor = Nothing
        UltraGridColumn22.Header.VisiblePosition = 9
        Appearance18.TextHAlignAsString = "Right"
        UltraGridColumn23.CellAppearance = Appearance18
        UltraGridColumn23.Format = "N2"
        UltraGridColumn23.Header.Caption = "Trace Qty"
        UltraGridColumn23.Header.Editor = Nothing
        UltraGridColumn23.Header.VisiblePosition = 10
        UltraGridColumn24.Header.Caption = "Trace Inv RowId"
        UltraGridColumn24.Header.Editor = Nothing
        UltraGridColumn24.Header.VisiblePosition = 16
        UltraGridColumn24.Hidden = True
        UltraGridColumn25.Header.Caption = "Part Id"
        UltraGridColumn25.Header.Editor = Nothing
        UltraGridColumn25.Header.VisiblePosition = 17
        UltraGridColumn25.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn6, UltraGridColumn7, UltraGridColumn16, UltraGridColumn1, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25})
        UltraGridBand1.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows
        Appearance19.TextHAlignAsString = "Right"
        SummarySettings1.Appearance = Appearance19
        UltraGridBand1.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1})
        Me.DGV_TRACE_TRX.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_TRACE_TRX.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_TRACE_TRX.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TRACE_TRX.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_TRACE_TRX.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TRACE_TRX.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.DGV_TRACE_TRX.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_TRACE_TRX.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_TRACE_TRX.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows
        Me.DGV_TRACE_TRX.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TRACE_TRX.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_TRACE_TRX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_TRACE_TRX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_TRACE_TRX.Location = New System.Drawing.Point(558, 0)
        Me.DGV_TRACE_TRX.Name = "DGV_TRACE_TRX"
        Me.DGV_TRACE_TRX.Size = New System.Drawing.Size(632, 353)
        Me.DGV_TRACE_TRX.TabIndex = 2
        '
        'TRACE_INV_TRXBindingSource
        '
        Me.TRACE_INV_TRXBindingSource.DataMember = "TRACE_INV_TRX"
        Me.TRACE_INV_TRXBindingSource.DataSource = Me.DsTraceFix
        '
        'DsTraceFix
        '
        Me.DsTraceFix.DataSetName = "DsTraceFix"
        Me.DsTraceFix.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'PanelFixTrace
        '
        Me.PanelFixTrace.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'PanelFixTrace.ClientArea
        '
        Me.PanelFixTrace.ClientArea.Controls.Add(Me.BtnCreateNewTraceInvTrx)
        Me.PanelFixTrace.ClientArea.Controls.Add(Me.BtnUpdateTraceInvQty)
        Me.PanelFixTrace.ClientArea.Controls.Add(Me.Label4)
        Me.PanelFixTrace.ClientArea.Controls.Add(Me.Label2)
        Me.PanelFixTrace.ClientArea.Controls.Add(Me.TB_NEW_TRACE_INV_QTY)
        Me.PanelFixTrace.ClientArea.Controls.Add(Me.TB_TRACE_ID)
        Me.PanelFixTrace.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelFixTrace.Location = New System.Drawing.Point(558, 353)
        Me.PanelFixTrace.Name = "PanelFixTrace"
        Me.PanelFixTrace.Size = New System.Drawing.Size(632, 67)
        Me.PanelFixTrace.TabIndex = 3
        '
        'BtnCreateNewTraceInvTrx
        '
        Me.BtnCreateNewTraceInvTrx.Location = New System.Drawing.Point(239, 8)
        Me.BtnCreateNewTraceInvTrx.Name = "BtnCreateNewTraceInvTrx"
        Me.BtnCreateNewTraceInvTrx.Size = New System.Drawing.Size(290, 23)
        Me.BtnCreateNewTraceInvTrx.TabIndex = 14
        Me.BtnCreateNewTraceInvTrx.Text = "Create New Trace Inventory Trx for selected trx"
        '
        'BtnUpdateTraceInvQty
        '
        Me.BtnUpdateTraceInvQty.Location = New System.Drawing.Point(239, 34)
        Me.BtnUpdateTraceInvQty.Name = "BtnUpdateTraceInvQty"
        Me.BtnUpdateTraceInvQty.Size = New System.Drawing.Size(290, 23)
        Me.BtnUpdateTraceInvQty.TabIndex = 13
        Me.BtnUpdateTraceInvQty.Text = "Update Trace Inventory Trx Qty"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(9, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "New Trace Inv Trx Qty:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(79, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Trace Id"
        '
        'TB_NEW_TRACE_INV_QTY
        '
        Me.TB_NEW_TRACE_INV_QTY.Location = New System.Drawing.Point(133, 36)
        Me.TB_NEW_TRACE_INV_QTY.Name = "TB_NEW_TRACE_INV_QTY"
        Me.TB_NEW_TRACE_INV_QTY.Size = New System.Drawing.Size(100, 21)
        Me.TB_NEW_TRACE_INV_QTY.TabIndex = 2
        '
        'TB_TRACE_ID
        '
        Me.TB_TRACE_ID.Location = New System.Drawing.Point(133, 9)
        Me.TB_TRACE_ID.Name = "TB_TRACE_ID"
        Me.TB_TRACE_ID.Size = New System.Drawing.Size(100, 21)
        Me.TB_TRACE_ID.TabIndex = 0
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.Location = New System.Drawing.Point(552, 0)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 0
        Me.UltraSplitter1.Size = New System.Drawing.Size(6, 420)
        Me.UltraSplitter1.TabIndex = 1
        '
        'DGV_PART_LOC_QTY
        '
        Me.DGV_PART_LOC_QTY.DataSource = Me.PART_LOC_QTYBindingSource
        Me.DGV_PART_LOC_QTY.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn26.Header.Caption = "Whse"
        UltraGridColumn26.Header.Editor = Nothing
        UltraGridColumn26.Header.VisiblePosition = 0
        UltraGridColumn26.Width = 102
        UltraGridColumn27.Header.Caption = "Location"
        UltraGridColumn27.Header.Editor = Nothing
        UltraGridColumn27.Header.VisiblePosition = 1
        UltraGridColumn27.Width = 117
        UltraGridColumn28.Header.Caption = "Part Id"
        UltraGridColumn28.Header.Editor = Nothing
        UltraGridColumn28.Header.VisiblePosition = 2
        UltraGridColumn28.Hidden = True
        UltraGridColumn28.Width = 91
        Appearance6.TextHAlignAsString = "Right"
        UltraGridColumn29.CellAppearance = Appearance6
        UltraGridColumn29.Format = "N2"
        UltraGridColumn29.Header.Caption = "Location OH Qty"
        UltraGridColumn29.Header.Editor = Nothing
        UltraGridColumn29.Header.VisiblePosition = 3
        UltraGridColumn29.Width = 91
        Appearance9.TextHAlignAsString = "Right"
        UltraGridColumn30.CellAppearance = Appearance9
        UltraGridColumn30.Format = "N2"
        UltraGridColumn30.Header.Caption = "Location Total Trace Qty"
        UltraGridColumn30.Header.Editor = Nothing
        UltraGridColumn30.Header.VisiblePosition = 4
        UltraGridColumn30.Width = 124
        Appearance7.TextHAlignAsString = "Right"
        UltraGridColumn31.CellAppearance = Appearance7
        UltraGridColumn31.Format = "N2"
        UltraGridColumn31.Header.Editor = Nothing
        UltraGridColumn31.Header.VisiblePosition = 5
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(172, Byte), Integer))
        Appearance10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance11.ForeColor = System.Drawing.Color.Black
        UltraGridColumn31.ValueBasedAppearance = ConditionValueAppearance2
        UltraGridColumn31.Width = 97
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31})
        Me.DGV_PART_LOC_QTY.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_PART_LOC_QTY.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_PART_LOC_QTY.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_PART_LOC_QTY.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_PART_LOC_QTY.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_PART_LOC_QTY.Dock = System.Windows.Forms.DockStyle.Left
        Me.DGV_PART_LOC_QTY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_PART_LOC_QTY.Location = New System.Drawing.Point(0, 0)
        Me.DGV_PART_LOC_QTY.Name = "DGV_PART_LOC_QTY"
        Me.DGV_PART_LOC_QTY.Size = New System.Drawing.Size(552, 420)
        Me.DGV_PART_LOC_QTY.TabIndex = 0
        '
        'PART_LOC_QTYBindingSource
        '
        Me.PART_LOC_QTYBindingSource.DataMember = "PART_LOC_QTY"
        Me.PART_LOC_QTYBindingSource.DataSource = Me.DsTraceFix
        '
        'TRACE_INV_TRXTableAdapter
        '
        Me.TRACE_INV_TRXTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.TRACE_INV_TRANS_FOR_UPDATETableAdapter = Nothing
        Me.TableAdapterManager.UpdateOrder = WelvoVex.DsTraceFixTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'UC_PartLoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.UltraPanel2)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "UC_PartLoc"
        Me.Size = New System.Drawing.Size(1190, 456)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.TB_PART_ID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ResumeLayout(False)
        CType(Me.DGV_TRACE_TRX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TRACE_INV_TRXBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsTraceFix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFixTrace.ClientArea.ResumeLayout(False)
        Me.PanelFixTrace.ClientArea.PerformLayout()
        Me.PanelFixTrace.ResumeLayout(False)
        CType(Me.TB_NEW_TRACE_INV_QTY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_TRACE_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_PART_LOC_QTY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PART_LOC_QTYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnRefresh As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TB_PART_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents DGV_PART_LOC_QTY As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents PART_LOC_QTYBindingSource As BindingSource
    Friend WithEvents DsTraceFix As DsTraceFix
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents DGV_TRACE_TRX As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TRACE_INV_TRXBindingSource As BindingSource
    Friend WithEvents TRACE_INV_TRXTableAdapter As DsTraceFixTableAdapters.TRACE_INV_TRXTableAdapter
    Friend WithEvents TableAdapterManager As DsTraceFixTableAdapters.TableAdapterManager
    Friend WithEvents Btn_All_Inv_Trx As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents UltraProgressBarCummQty As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents PanelFixTrace As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TB_NEW_TRACE_INV_QTY As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_TRACE_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BtnUpdateTraceInvQty As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnCreateNewTraceInvTrx As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_All_Trace_Inv_Trx As Infragistics.Win.Misc.UltraButton
End Class
