<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FWIP_Details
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand10 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TRX_DETAILS", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_TYPE")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_BASE_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_LOT_ID")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_SPLIT_ID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_SUB_ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OPERATION_SEQ_NO")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RESOURCE_ID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SERVICE_ID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACT_MATERIAL_COST")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACT_LABOR_COST")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACT_BURDEN_COST")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACT_SERVICE_COST")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TOT_COST")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SERVICE_PART_ID")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("REFERENCE")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QTY")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRANSACTION_DATE")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRANSACTION_ID")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Trx_type")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Voucher")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVOICE_ID")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VENDOR_ID")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VENDOR_NAME")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_TYPE")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_DESC")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_EMPLOYEE_ID")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_EMPL_NAME")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_DEPARTMENT_ID")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_HOURS_WORKED")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_GOOD_QTY")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_BAD_QTY")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LT_EARNING_CODE_ID")
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "TOT_COST", 12, True, "TRX_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings2 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "ACT_MATERIAL_COST", 8, True, "TRX_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings3 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "ACT_LABOR_COST", 9, True, "TRX_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings4 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "ACT_BURDEN_COST", 10, True, "TRX_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings5 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "ACT_SERVICE_COST", 11, True, "TRX_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings6 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "LT_HOURS_WORKED", 29, True, "TRX_DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset Grid Layout (display default/common columns)", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FWIP_Details))
        Me.DsWIP = New WelvoVex.DsWIP()
        Me.TRX_DETAILSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DGV_WIP_TRX_DETAILS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.LBL_ROWS = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Btn_export_to_excel = New Infragistics.Win.Misc.UltraButton()
        Me.BtnQuickPrint = New Infragistics.Win.Misc.UltraButton()
        Me.BtnResetGridLayout = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        CType(Me.DsWIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TRX_DETAILSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_WIP_TRX_DETAILS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DsWIP
        '
        Me.DsWIP.DataSetName = "DsWIP"
        Me.DsWIP.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'TRX_DETAILSBindingSource
        '
        Me.TRX_DETAILSBindingSource.DataMember = "TRX_DETAILS"
        Me.TRX_DETAILSBindingSource.DataSource = Me.DsWIP
        '
        'DGV_WIP_TRX_DETAILS
        '
        Me.DGV_WIP_TRX_DETAILS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV_WIP_TRX_DETAILS.DataSource = Me.TRX_DETAILSBindingSource
        Appearance1.BorderColor = System.Drawing.Color.DarkBlue
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.Appearance = Appearance1
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.Caption = "WO Type"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "WO"
        UltraGridColumn2.Header.VisiblePosition = 5
        UltraGridColumn2.Width = 16
        UltraGridColumn3.Header.Caption = "Lot"
        UltraGridColumn3.Header.VisiblePosition = 6
        UltraGridColumn3.Width = 31
        UltraGridColumn4.Header.Caption = "Split"
        UltraGridColumn4.Header.VisiblePosition = 7
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.Width = 29
        UltraGridColumn5.Header.Caption = "Sub Id"
        UltraGridColumn5.Header.VisiblePosition = 9
        UltraGridColumn5.Hidden = True
        UltraGridColumn5.Width = 56
        UltraGridColumn6.Header.Caption = "OP Seq#"
        UltraGridColumn6.Header.VisiblePosition = 10
        UltraGridColumn6.Width = 37
        UltraGridColumn7.Header.Caption = "Resource Id"
        UltraGridColumn7.Header.VisiblePosition = 17
        UltraGridColumn7.Width = 27
        UltraGridColumn8.Header.VisiblePosition = 8
        UltraGridColumn8.Width = 69
        UltraGridColumn9.Header.VisiblePosition = 11
        UltraGridColumn9.Width = 39
        UltraGridColumn10.Header.VisiblePosition = 12
        UltraGridColumn10.Width = 34
        UltraGridColumn11.Header.VisiblePosition = 13
        UltraGridColumn11.Width = 36
        UltraGridColumn12.Header.VisiblePosition = 14
        UltraGridColumn12.Width = 37
        Appearance2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance2.TextHAlignAsString = "Right"
        UltraGridColumn13.CellAppearance = Appearance2
        UltraGridColumn13.Format = "C2"
        UltraGridColumn13.Header.Caption = "Total Amnt"
        UltraGridColumn13.Header.VisiblePosition = 15
        UltraGridColumn13.Width = 26
        UltraGridColumn16.Header.Caption = "Part"
        UltraGridColumn16.Header.VisiblePosition = 19
        UltraGridColumn16.Width = 18
        UltraGridColumn17.Header.VisiblePosition = 16
        UltraGridColumn17.Width = 93
        UltraGridColumn18.Header.VisiblePosition = 18
        UltraGridColumn18.Width = 71
        Appearance4.TextHAlignAsString = "Right"
        UltraGridColumn14.CellAppearance = Appearance4
        UltraGridColumn14.Header.Caption = "Qty"
        UltraGridColumn14.Header.VisiblePosition = 20
        UltraGridColumn14.Width = 16
        Appearance5.TextHAlignAsString = "Right"
        UltraGridColumn19.CellAppearance = Appearance5
        UltraGridColumn19.Format = "d"
        UltraGridColumn19.Header.Caption = "Date"
        UltraGridColumn19.Header.VisiblePosition = 2
        UltraGridColumn19.Width = 17
        UltraGridColumn20.Header.Caption = "Trx"
        UltraGridColumn20.Header.VisiblePosition = 3
        UltraGridColumn20.Width = 8
        UltraGridColumn22.Header.Caption = "Trx Type"
        UltraGridColumn22.Header.VisiblePosition = 1
        UltraGridColumn22.Width = 8
        UltraGridColumn21.Header.VisiblePosition = 4
        UltraGridColumn21.Width = 22
        UltraGridColumn15.Header.VisiblePosition = 24
        UltraGridColumn15.Width = 67
        UltraGridColumn23.Header.VisiblePosition = 26
        UltraGridColumn23.Width = 68
        UltraGridColumn24.Header.VisiblePosition = 28
        UltraGridColumn24.Width = 82
        UltraGridColumn25.Header.VisiblePosition = 22
        UltraGridColumn25.Width = 22
        UltraGridColumn26.Header.VisiblePosition = 21
        UltraGridColumn26.Width = 22
        UltraGridColumn27.Header.VisiblePosition = 23
        UltraGridColumn27.Width = 31
        UltraGridColumn28.Header.VisiblePosition = 25
        UltraGridColumn28.Width = 28
        UltraGridColumn29.Header.VisiblePosition = 27
        UltraGridColumn29.Width = 33
        UltraGridColumn30.Header.VisiblePosition = 29
        UltraGridColumn30.Width = 37
        UltraGridColumn31.Header.VisiblePosition = 30
        UltraGridColumn31.Width = 30
        UltraGridColumn32.Header.VisiblePosition = 31
        UltraGridColumn32.Width = 28
        UltraGridColumn33.Header.VisiblePosition = 32
        UltraGridColumn33.Width = 36
        UltraGridBand10.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn14, UltraGridColumn19, UltraGridColumn20, UltraGridColumn22, UltraGridColumn21, UltraGridColumn15, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33})
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.TextHAlignAsString = "Right"
        SummarySettings1.Appearance = Appearance3
        SummarySettings1.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings1.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings1.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Appearance6.FontData.BoldAsString = "True"
        Appearance6.TextHAlignAsString = "Right"
        SummarySettings2.Appearance = Appearance6
        SummarySettings2.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings2.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings2.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Appearance7.FontData.BoldAsString = "True"
        Appearance7.TextHAlignAsString = "Right"
        SummarySettings3.Appearance = Appearance7
        SummarySettings3.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings3.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings3.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Appearance8.FontData.BoldAsString = "True"
        Appearance8.TextHAlignAsString = "Right"
        SummarySettings4.Appearance = Appearance8
        SummarySettings4.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings4.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings4.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Appearance9.FontData.BoldAsString = "True"
        Appearance9.TextHAlignAsString = "Right"
        SummarySettings5.Appearance = Appearance9
        SummarySettings5.DisplayFormat = "${0:#,##0.#0}"
        SummarySettings5.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings5.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Appearance10.FontData.BoldAsString = "True"
        Appearance10.TextHAlignAsString = "Right"
        SummarySettings6.Appearance = Appearance10
        SummarySettings6.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings6.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        UltraGridBand10.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1, SummarySettings2, SummarySettings3, SummarySettings4, SummarySettings5, SummarySettings6})
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.BandsSerializer.Add(UltraGridBand10)
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_WIP_TRX_DETAILS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIP_TRX_DETAILS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_WIP_TRX_DETAILS.Location = New System.Drawing.Point(12, 69)
        Me.DGV_WIP_TRX_DETAILS.Name = "DGV_WIP_TRX_DETAILS"
        Me.DGV_WIP_TRX_DETAILS.Size = New System.Drawing.Size(1110, 481)
        Me.DGV_WIP_TRX_DETAILS.TabIndex = 2
        '
        'LBL_ROWS
        '
        Me.LBL_ROWS.AutoSize = True
        Me.LBL_ROWS.Location = New System.Drawing.Point(13, 48)
        Me.LBL_ROWS.Name = "LBL_ROWS"
        Me.LBL_ROWS.Size = New System.Drawing.Size(34, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_ROWS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_ROWS.TabIndex = 102
        Me.LBL_ROWS.Text = "Rows"
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(12, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(181, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 103
        Me.Label5.Text = "Work in Process Details"
        '
        'Btn_export_to_excel
        '
        Me.Btn_export_to_excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.Image = My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel.Appearance = Appearance11
        Me.Btn_export_to_excel.Location = New System.Drawing.Point(1011, 36)
        Me.Btn_export_to_excel.Name = "Btn_export_to_excel"
        Me.Btn_export_to_excel.Size = New System.Drawing.Size(111, 24)
        Me.Btn_export_to_excel.TabIndex = 104
        Me.Btn_export_to_excel.Text = "Export to Excel"
        '
        'BtnQuickPrint
        '
        Me.BtnQuickPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.Image = My.Resources.Resources.Printer
        Me.BtnQuickPrint.Appearance = Appearance12
        Me.BtnQuickPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrint.Location = New System.Drawing.Point(915, 36)
        Me.BtnQuickPrint.Name = "BtnQuickPrint"
        Me.BtnQuickPrint.Size = New System.Drawing.Size(90, 24)
        Me.BtnQuickPrint.TabIndex = 105
        Me.BtnQuickPrint.Text = "Quick Print"
        '
        'BtnResetGridLayout
        '
        Me.BtnResetGridLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.Image = My.Resources.Resources.Layouts
        Me.BtnResetGridLayout.Appearance = Appearance13
        Me.BtnResetGridLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResetGridLayout.Location = New System.Drawing.Point(885, 36)
        Me.BtnResetGridLayout.Name = "BtnResetGridLayout"
        Me.BtnResetGridLayout.Size = New System.Drawing.Size(24, 24)
        Me.BtnResetGridLayout.TabIndex = 133
        UltraToolTipInfo3.ToolTipText = "Reset Grid Layout (display default/common columns)"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResetGridLayout, UltraToolTipInfo3)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'FWIP_Details
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1134, 562)
        Me.Controls.Add(Me.BtnResetGridLayout)
        Me.Controls.Add(Me.BtnQuickPrint)
        Me.Controls.Add(Me.Btn_export_to_excel)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LBL_ROWS)
        Me.Controls.Add(Me.DGV_WIP_TRX_DETAILS)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FWIP_Details"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "WIP Details"
        CType(Me.DsWIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TRX_DETAILSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_WIP_TRX_DETAILS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DsWIP As WelvoVex.DsWIP
    Friend WithEvents TRX_DETAILSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DGV_WIP_TRX_DETAILS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents LBL_ROWS As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Btn_export_to_excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnQuickPrint As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnResetGridLayout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
End Class
