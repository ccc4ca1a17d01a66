<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_09_Travellers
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("WORK_ORDER", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TYPE")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BASE_ID")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LOT_ID")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SPLIT_ID")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SUB_ID")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "1", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "2", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "3", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "4", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance1, Appearance2, Appearance3, Appearance4})
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESIRED_QTY")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RECEIVED_QTY")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESIRED_RLS_DATE")
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance10 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance5})
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESIRED_WANT_DATE")
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance11})
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRINTED_DATE")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATUS")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance3 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "C", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "R", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "F", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "U", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance15, Appearance16, Appearance17, Appearance18})
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COMMODITY_CODE")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WAREHOUSE_ID")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRODUCT_CODE")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Flag")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton5 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_09_Travellers))
        Me.Btn_Refresh_Document_List = New Infragistics.Win.Misc.UltraButton()
        Me.DGV_WO = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.WORK_ORDERBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsMfg = New ZENDEVIK.DsMfg()
        Me.LabelCurrentlyDoing = New System.Windows.Forms.Label()
        Me.LBL_TOT_ROWS_DGV = New System.Windows.Forms.Label()
        Me.TB_PDF_FOLDER_HYPERLINK = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LabelHyperlink = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GB_STATUS = New Infragistics.Win.Misc.UltraGroupBox()
        Me.CHK_UNRELEASED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_CLOSED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_FIRMED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_RELEASED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.OP_MASTER_WO = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.TB_BASE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_LOT = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_SPLIT = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_PART = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LBL_Number_of_Copies = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LabelSite = New System.Windows.Forms.Label()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.Btn_Prepare_PDF_Files = New Infragistics.Win.Misc.UltraButton()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.TopPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_SITE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.BtnCreateAndCopyPDF = New Infragistics.Win.Misc.UltraButton()
        Me.oDATE_FILTER_END = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.oDATE_FILTER_START = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.CHK_ENABLE_DATE_RANGE = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Btn_Exp_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.TB_SUB = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_NUMBER_OF_COPIES = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CHK_PRINT_HARD_COPIES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_SELECT_ALL_FILTERED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.CHKB_RESET_GRID_LAYOUT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.DGV_WO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WORK_ORDERBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsMfg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_STATUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_STATUS.SuspendLayout()
        CType(Me.CHK_UNRELEASED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CLOSED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FIRMED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_RELEASED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OP_MASTER_WO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_BASE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_LOT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_SPLIT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.ClientArea.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDATE_FILTER_END, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDATE_FILTER_START, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ENABLE_DATE_RANGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_SUB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Refresh_Document_List
        '
        Me.Btn_Refresh_Document_List.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Refresh_Document_List.Location = New System.Drawing.Point(589, 45)
        Me.Btn_Refresh_Document_List.Name = "Btn_Refresh_Document_List"
        Me.Btn_Refresh_Document_List.Size = New System.Drawing.Size(126, 44)
        Me.Btn_Refresh_Document_List.TabIndex = 0
        Me.Btn_Refresh_Document_List.Text = "Refresh"
        '
        'DGV_WO
        '
        Me.DGV_WO.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_WO.DataSource = Me.WORK_ORDERBindingSource
        Me.DGV_WO.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 84
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance6.TextHAlignAsString = "Center"
        UltraGridColumn2.CellAppearance = Appearance6
        UltraGridColumn2.Header.Caption = "Type"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 41
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn3.Header.Caption = "Base Id"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 64
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance7.TextHAlignAsString = "Center"
        UltraGridColumn4.CellAppearance = Appearance7
        UltraGridColumn4.Header.Caption = "Lot Id"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 37
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance8.TextHAlignAsString = "Center"
        UltraGridColumn5.CellAppearance = Appearance8
        UltraGridColumn5.Header.Caption = "Split Id"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 39
        UltraGridColumn6.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance9.TextHAlignAsString = "Center"
        UltraGridColumn6.CellAppearance = Appearance9
        UltraGridColumn6.Header.Caption = "Sub Id"
        UltraGridColumn6.Header.VisiblePosition = 5
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(54, Byte), Integer))
        Appearance3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn6.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn6.Width = 58
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn7.Header.Caption = "Part Id"
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Width = 110
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance10.TextHAlignAsString = "Right"
        UltraGridColumn8.CellAppearance = Appearance10
        UltraGridColumn8.Format = "N2"
        UltraGridColumn8.Header.Caption = "Desired Qty"
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Width = 65
        UltraGridColumn9.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance12.TextHAlignAsString = "Right"
        UltraGridColumn9.CellAppearance = Appearance12
        UltraGridColumn9.Format = "N2"
        UltraGridColumn9.Header.Caption = "Received Qty"
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn9.Width = 61
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance68.TextHAlignAsString = "Right"
        UltraGridColumn10.CellAppearance = Appearance68
        UltraGridColumn10.Header.Caption = "Released Date"
        UltraGridColumn10.Header.VisiblePosition = 9
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(245, Byte), Integer))
        Appearance5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(172, Byte), Integer))
        UltraGridColumn10.ValueBasedAppearance = ConditionValueAppearance10
        UltraGridColumn10.Width = 78
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance47.TextHAlignAsString = "Right"
        UltraGridColumn11.CellAppearance = Appearance47
        UltraGridColumn11.Header.Caption = "Want Date"
        UltraGridColumn11.Header.VisiblePosition = 10
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(245, Byte), Integer))
        Appearance11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(172, Byte), Integer))
        UltraGridColumn11.ValueBasedAppearance = ConditionValueAppearance2
        UltraGridColumn11.Width = 89
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn12.Header.VisiblePosition = 11
        UltraGridColumn12.Width = 87
        UltraGridColumn13.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance14.TextHAlignAsString = "Center"
        UltraGridColumn13.CellAppearance = Appearance14
        UltraGridColumn13.Header.Caption = "Status"
        UltraGridColumn13.Header.VisiblePosition = 12
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(54, Byte), Integer))
        Appearance15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(41, Byte), Integer))
        Appearance16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(238, Byte), Integer))
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn13.ValueBasedAppearance = ConditionValueAppearance3
        UltraGridColumn13.Width = 32
        UltraGridColumn14.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn14.Header.Caption = "Commodity"
        UltraGridColumn14.Header.VisiblePosition = 13
        UltraGridColumn14.Width = 80
        UltraGridColumn15.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn15.Header.Caption = "Whs"
        UltraGridColumn15.Header.VisiblePosition = 15
        UltraGridColumn15.Width = 67
        UltraGridColumn16.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn16.Header.Caption = "Prod Code"
        UltraGridColumn16.Header.VisiblePosition = 14
        UltraGridColumn16.Width = 70
        UltraGridColumn17.Header.VisiblePosition = 16
        UltraGridColumn17.Width = 45
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17})
        Me.DGV_WO.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_WO.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_WO.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WO.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WO.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WO.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_WO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_WO.Location = New System.Drawing.Point(3, 179)
        Me.DGV_WO.Name = "DGV_WO"
        Me.DGV_WO.Size = New System.Drawing.Size(1128, 159)
        Me.DGV_WO.TabIndex = 9
        Me.DGV_WO.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'WORK_ORDERBindingSource
        '
        Me.WORK_ORDERBindingSource.DataMember = "WORK_ORDER"
        Me.WORK_ORDERBindingSource.DataSource = Me.DsMfg
        '
        'DsMfg
        '
        Me.DsMfg.DataSetName = "DsMfg"
        Me.DsMfg.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'LabelCurrentlyDoing
        '
        Me.LabelCurrentlyDoing.AutoSize = True
        Me.LabelCurrentlyDoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.150944!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCurrentlyDoing.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelCurrentlyDoing.Location = New System.Drawing.Point(599, 123)
        Me.LabelCurrentlyDoing.Name = "LabelCurrentlyDoing"
        Me.LabelCurrentlyDoing.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelCurrentlyDoing, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelCurrentlyDoing.TabIndex = 24
        Me.LabelCurrentlyDoing.Text = "-"
        '
        'LBL_TOT_ROWS_DGV
        '
        Me.LBL_TOT_ROWS_DGV.AutoSize = True
        Me.LBL_TOT_ROWS_DGV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TOT_ROWS_DGV.ForeColor = System.Drawing.Color.Navy
        Me.LBL_TOT_ROWS_DGV.Location = New System.Drawing.Point(11, 157)
        Me.LBL_TOT_ROWS_DGV.Name = "LBL_TOT_ROWS_DGV"
        Me.LBL_TOT_ROWS_DGV.Size = New System.Drawing.Size(84, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TOT_ROWS_DGV, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_TOT_ROWS_DGV.TabIndex = 25
        Me.LBL_TOT_ROWS_DGV.Text = "Number of rows:"
        '
        'TB_PDF_FOLDER_HYPERLINK
        '
        Me.TB_PDF_FOLDER_HYPERLINK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance21.FontData.UnderlineAsString = "True"
        Appearance21.ForeColor = System.Drawing.Color.Blue
        Me.TB_PDF_FOLDER_HYPERLINK.Appearance = Appearance21
        Me.TB_PDF_FOLDER_HYPERLINK.Location = New System.Drawing.Point(602, 151)
        Me.TB_PDF_FOLDER_HYPERLINK.Name = "TB_PDF_FOLDER_HYPERLINK"
        Me.TB_PDF_FOLDER_HYPERLINK.Size = New System.Drawing.Size(492, 21)
        Me.TB_PDF_FOLDER_HYPERLINK.TabIndex = 26
        '
        'LabelHyperlink
        '
        Me.LabelHyperlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHyperlink.AutoSize = True
        Me.LabelHyperlink.Location = New System.Drawing.Point(533, 155)
        Me.LabelHyperlink.Name = "LabelHyperlink"
        Me.LabelHyperlink.Size = New System.Drawing.Size(63, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelHyperlink, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelHyperlink.TabIndex = 27
        Me.LabelHyperlink.Text = "PDF Folder:"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ReportDataSource1.Name = "DataSet1"
        ReportDataSource1.Value = Nothing
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.Location = New System.Drawing.Point(3, 6)
        Me.ReportViewer1.Margin = New System.Windows.Forms.Padding(6)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Remote
        Me.ReportViewer1.ServerReport.BearerToken = Nothing
        Me.ReportViewer1.ServerReport.ReportServerUrl = New System.Uri("", System.UriKind.Relative)
        Me.ReportViewer1.Size = New System.Drawing.Size(1128, 292)
        Me.ReportViewer1.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(90, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "WO/Master:"
        '
        'GB_STATUS
        '
        Appearance51.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GB_STATUS.Appearance = Appearance51
        Me.GB_STATUS.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2003Ribbon
        Me.GB_STATUS.Controls.Add(Me.CHK_UNRELEASED)
        Me.GB_STATUS.Controls.Add(Me.CHK_CLOSED)
        Me.GB_STATUS.Controls.Add(Me.CHK_FIRMED)
        Me.GB_STATUS.Controls.Add(Me.CHK_RELEASED)
        Me.GB_STATUS.Location = New System.Drawing.Point(380, 37)
        Me.GB_STATUS.Name = "GB_STATUS"
        Me.GB_STATUS.Size = New System.Drawing.Size(98, 103)
        Me.GB_STATUS.TabIndex = 31
        Me.GB_STATUS.Text = "Status"
        '
        'CHK_UNRELEASED
        '
        Me.CHK_UNRELEASED.Location = New System.Drawing.Point(10, 79)
        Me.CHK_UNRELEASED.Name = "CHK_UNRELEASED"
        Me.CHK_UNRELEASED.Size = New System.Drawing.Size(84, 20)
        Me.CHK_UNRELEASED.TabIndex = 3
        Me.CHK_UNRELEASED.Text = "Unreleased"
        '
        'CHK_CLOSED
        '
        Me.CHK_CLOSED.Location = New System.Drawing.Point(10, 59)
        Me.CHK_CLOSED.Name = "CHK_CLOSED"
        Me.CHK_CLOSED.Size = New System.Drawing.Size(84, 20)
        Me.CHK_CLOSED.TabIndex = 2
        Me.CHK_CLOSED.Text = "Closed"
        '
        'CHK_FIRMED
        '
        Me.CHK_FIRMED.Location = New System.Drawing.Point(10, 39)
        Me.CHK_FIRMED.Name = "CHK_FIRMED"
        Me.CHK_FIRMED.Size = New System.Drawing.Size(84, 20)
        Me.CHK_FIRMED.TabIndex = 1
        Me.CHK_FIRMED.Text = "Firmed"
        '
        'CHK_RELEASED
        '
        Me.CHK_RELEASED.Location = New System.Drawing.Point(10, 19)
        Me.CHK_RELEASED.Name = "CHK_RELEASED"
        Me.CHK_RELEASED.Size = New System.Drawing.Size(84, 20)
        Me.CHK_RELEASED.TabIndex = 0
        Me.CHK_RELEASED.Text = "Released"
        '
        'OP_MASTER_WO
        '
        Me.OP_MASTER_WO.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
        Me.OP_MASTER_WO.CheckedIndex = 0
        Me.OP_MASTER_WO.ItemOrigin = New System.Drawing.Point(5, 5)
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = "W"
        ValueListItem1.DisplayText = "Work Orders"
        ValueListItem2.DataValue = "M"
        ValueListItem2.DisplayText = "Masters"
        Me.OP_MASTER_WO.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.OP_MASTER_WO.ItemSpacingHorizontal = 3
        Me.OP_MASTER_WO.ItemSpacingVertical = 10
        Me.OP_MASTER_WO.Location = New System.Drawing.Point(484, 45)
        Me.OP_MASTER_WO.Name = "OP_MASTER_WO"
        Me.OP_MASTER_WO.Size = New System.Drawing.Size(99, 60)
        Me.OP_MASTER_WO.TabIndex = 4
        Me.OP_MASTER_WO.Text = "Work Orders"
        '
        'TB_BASE
        '
        Me.TB_BASE.Location = New System.Drawing.Point(162, 72)
        Me.TB_BASE.Name = "TB_BASE"
        Me.TB_BASE.Size = New System.Drawing.Size(207, 21)
        Me.TB_BASE.TabIndex = 32
        '
        'TB_LOT
        '
        Me.TB_LOT.Location = New System.Drawing.Point(162, 99)
        Me.TB_LOT.Name = "TB_LOT"
        Me.TB_LOT.Size = New System.Drawing.Size(40, 21)
        Me.TB_LOT.TabIndex = 33
        '
        'TB_SPLIT
        '
        Me.TB_SPLIT.Location = New System.Drawing.Point(244, 99)
        Me.TB_SPLIT.Name = "TB_SPLIT"
        Me.TB_SPLIT.Size = New System.Drawing.Size(40, 21)
        Me.TB_SPLIT.TabIndex = 34
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(131, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Lot:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(210, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Split:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(115, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Part Id:"
        '
        'TB_PART
        '
        Me.TB_PART.Location = New System.Drawing.Point(162, 45)
        Me.TB_PART.Name = "TB_PART"
        Me.TB_PART.Size = New System.Drawing.Size(207, 21)
        Me.TB_PART.TabIndex = 38
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(9, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 115
        Me.Label1.Text = "Travellers"
        '
        'LBL_Number_of_Copies
        '
        Me.LBL_Number_of_Copies.AutoSize = True
        Me.LBL_Number_of_Copies.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Number_of_Copies.Location = New System.Drawing.Point(842, 55)
        Me.LBL_Number_of_Copies.Name = "LBL_Number_of_Copies"
        Me.LBL_Number_of_Copies.Size = New System.Drawing.Size(49, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_Number_of_Copies, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_Number_of_Copies.TabIndex = 121
        Me.LBL_Number_of_Copies.Text = "Copies#:"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.TORSATRA365_Logo_Apps
        Me.PictureBox1.Location = New System.Drawing.Point(495, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 118
        Me.PictureBox1.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(296, 103)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label7.TabIndex = 123
        Me.Label7.Text = "Sub:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(254, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(23, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label8, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label8.TabIndex = 135
        Me.Label8.Text = "To:"
        '
        'LabelSite
        '
        Me.LabelSite.AutoSize = True
        Me.LabelSite.Location = New System.Drawing.Point(114, 157)
        Me.LabelSite.Name = "LabelSite"
        Me.LabelSite.Size = New System.Drawing.Size(40, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelSite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelSite.TabIndex = 137
        Me.LabelSite.Text = "Site Id:"
        Me.LabelSite.Visible = False
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "TRAVELLER_SPLITTER_LOC", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = My.MySettings.Default.TRAVELLER_SPLITTER_LOC
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 363
        Me.UltraSplitter1.Size = New System.Drawing.Size(1134, 10)
        Me.UltraSplitter1.TabIndex = 113
        '
        'Btn_Prepare_PDF_Files
        '
        Me.Btn_Prepare_PDF_Files.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance38.Image = My.Resources.Resources.Process
        Me.Btn_Prepare_PDF_Files.Appearance = Appearance38
        Me.Btn_Prepare_PDF_Files.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Prepare_PDF_Files.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Prepare_PDF_Files.Location = New System.Drawing.Point(965, 42)
        Me.Btn_Prepare_PDF_Files.Name = "Btn_Prepare_PDF_Files"
        Me.Btn_Prepare_PDF_Files.Size = New System.Drawing.Size(157, 44)
        Me.Btn_Prepare_PDF_Files.TabIndex = 114
        Me.Btn_Prepare_PDF_Files.Text = "Process Flagged Docs"
        '
        'LineShape1
        '
        Me.LineShape1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 6
        Me.LineShape1.X2 = 1124
        Me.LineShape1.Y1 = 35
        Me.LineShape1.Y2 = 35
        '
        'TopPanel
        '
        '
        'TopPanel.ClientArea
        '
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_SITE)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelSite)
        Me.TopPanel.ClientArea.Controls.Add(Me.BtnCreateAndCopyPDF)
        Me.TopPanel.ClientArea.Controls.Add(Me.oDATE_FILTER_END)
        Me.TopPanel.ClientArea.Controls.Add(Me.oDATE_FILTER_START)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label8)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_ENABLE_DATE_RANGE)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Exp_Excel)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label7)
        Me.TopPanel.ClientArea.Controls.Add(Me.DGV_WO)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_SUB)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_Number_of_Copies)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_NUMBER_OF_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_PRINT_HARD_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_SELECT_ALL_FILTERED)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_PDF_FOLDER_HYPERLINK)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelHyperlink)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_TOT_ROWS_DGV)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label1)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Refresh_Document_List)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Prepare_PDF_Files)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelCurrentlyDoing)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label3)
        Me.TopPanel.ClientArea.Controls.Add(Me.GB_STATUS)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_PART)
        Me.TopPanel.ClientArea.Controls.Add(Me.OP_MASTER_WO)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label6)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_BASE)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label5)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_LOT)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label4)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_SPLIT)
        Me.TopPanel.ClientArea.Controls.Add(Me.ShapeContainer1)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1134, 341)
        Me.TopPanel.TabIndex = 117
        '
        'CMBO_SITE
        '
        Me.CMBO_SITE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_SITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_SITE.Location = New System.Drawing.Point(162, 153)
        Me.CMBO_SITE.Name = "CMBO_SITE"
        Me.CMBO_SITE.Size = New System.Drawing.Size(207, 21)
        Me.CMBO_SITE.TabIndex = 138
        Me.CMBO_SITE.Visible = False
        '
        'BtnCreateAndCopyPDF
        '
        Me.BtnCreateAndCopyPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance19.Image = My.Resources.Resources.Pdf2
        Me.BtnCreateAndCopyPDF.Appearance = Appearance19
        Me.BtnCreateAndCopyPDF.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCreateAndCopyPDF.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnCreateAndCopyPDF.Location = New System.Drawing.Point(965, 92)
        Me.BtnCreateAndCopyPDF.Name = "BtnCreateAndCopyPDF"
        Me.BtnCreateAndCopyPDF.Size = New System.Drawing.Size(157, 44)
        Me.BtnCreateAndCopyPDF.TabIndex = 136
        Me.BtnCreateAndCopyPDF.Text = "Create && Copy PDF"
        '
        'oDATE_FILTER_END
        '
        Appearance22.TextHAlignAsString = "Center"
        Me.oDATE_FILTER_END.Appearance = Appearance22
        Me.oDATE_FILTER_END.DateButtons.Add(DateButton5)
        Me.oDATE_FILTER_END.Location = New System.Drawing.Point(281, 126)
        Me.oDATE_FILTER_END.Name = "oDATE_FILTER_END"
        Me.oDATE_FILTER_END.NonAutoSizeHeight = 21
        Me.oDATE_FILTER_END.Size = New System.Drawing.Size(88, 21)
        Me.oDATE_FILTER_END.TabIndex = 133
        '
        'oDATE_FILTER_START
        '
        Appearance44.TextHAlignAsString = "Center"
        Me.oDATE_FILTER_START.Appearance = Appearance44
        Me.oDATE_FILTER_START.DateButtons.Add(DateButton1)
        Me.oDATE_FILTER_START.Location = New System.Drawing.Point(162, 126)
        Me.oDATE_FILTER_START.Name = "oDATE_FILTER_START"
        Me.oDATE_FILTER_START.NonAutoSizeHeight = 21
        Me.oDATE_FILTER_START.Size = New System.Drawing.Size(88, 21)
        Me.oDATE_FILTER_START.TabIndex = 132
        '
        'CHK_ENABLE_DATE_RANGE
        '
        Appearance58.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance58.FontData.UnderlineAsString = "True"
        Appearance58.ForeColor = System.Drawing.Color.Blue
        Appearance58.TextHAlignAsString = "Right"
        Me.CHK_ENABLE_DATE_RANGE.Appearance = Appearance58
        Me.CHK_ENABLE_DATE_RANGE.Checked = My.MySettings.Default.TraverlerEnableDateRange
        Appearance45.BorderColor = System.Drawing.Color.Transparent
        Me.CHK_ENABLE_DATE_RANGE.CheckedAppearance = Appearance45
        Me.CHK_ENABLE_DATE_RANGE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CHK_ENABLE_DATE_RANGE.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "TraverlerEnableDateRange", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Appearance46.BorderColor = System.Drawing.Color.Transparent
        Me.CHK_ENABLE_DATE_RANGE.IndeterminateAppearance = Appearance46
        Me.CHK_ENABLE_DATE_RANGE.Location = New System.Drawing.Point(10, 126)
        Me.CHK_ENABLE_DATE_RANGE.Name = "CHK_ENABLE_DATE_RANGE"
        Me.CHK_ENABLE_DATE_RANGE.Size = New System.Drawing.Size(142, 20)
        Me.CHK_ENABLE_DATE_RANGE.Style = Infragistics.Win.EditCheckStyle.CheckBox
        Me.CHK_ENABLE_DATE_RANGE.TabIndex = 134
        Me.CHK_ENABLE_DATE_RANGE.Text = "Rls Date From:"
        Me.CHK_ENABLE_DATE_RANGE.ThreeState = True
        '
        'Btn_Exp_Excel
        '
        Me.Btn_Exp_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance40.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel.Appearance = Appearance40
        Me.Btn_Exp_Excel.Location = New System.Drawing.Point(1100, 148)
        Me.Btn_Exp_Excel.Name = "Btn_Exp_Excel"
        Me.Btn_Exp_Excel.Size = New System.Drawing.Size(25, 25)
        Me.Btn_Exp_Excel.TabIndex = 124
        '
        'TB_SUB
        '
        Me.TB_SUB.Location = New System.Drawing.Point(329, 99)
        Me.TB_SUB.Name = "TB_SUB"
        Me.TB_SUB.Size = New System.Drawing.Size(40, 21)
        Me.TB_SUB.TabIndex = 122
        '
        'TB_NUMBER_OF_COPIES
        '
        Appearance39.TextHAlignAsString = "Center"
        Me.TB_NUMBER_OF_COPIES.Appearance = Appearance39
        Me.TB_NUMBER_OF_COPIES.AutoSize = False
        Me.TB_NUMBER_OF_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "InvoiceNumberOfCopies", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TB_NUMBER_OF_COPIES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NUMBER_OF_COPIES.Location = New System.Drawing.Point(897, 54)
        Me.TB_NUMBER_OF_COPIES.Name = "TB_NUMBER_OF_COPIES"
        Me.TB_NUMBER_OF_COPIES.Size = New System.Drawing.Size(25, 17)
        Me.TB_NUMBER_OF_COPIES.TabIndex = 120
        Me.TB_NUMBER_OF_COPIES.Text = My.MySettings.Default.InvoiceNumberOfCopies
        '
        'CHK_PRINT_HARD_COPIES
        '
        Me.CHK_PRINT_HARD_COPIES.AutoSize = True
        Me.CHK_PRINT_HARD_COPIES.BackColor = System.Drawing.Color.Transparent
        Me.CHK_PRINT_HARD_COPIES.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_PRINT_HARD_COPIES.Checked = My.MySettings.Default.PrintHardCopiesCO
        Me.CHK_PRINT_HARD_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "PrintHardCopiesCO", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_PRINT_HARD_COPIES.Location = New System.Drawing.Point(725, 52)
        Me.CHK_PRINT_HARD_COPIES.Name = "CHK_PRINT_HARD_COPIES"
        Me.CHK_PRINT_HARD_COPIES.Size = New System.Drawing.Size(106, 17)
        Me.CHK_PRINT_HARD_COPIES.TabIndex = 119
        Me.CHK_PRINT_HARD_COPIES.Text = "Print hard copies"
        '
        'CHK_SELECT_ALL_FILTERED
        '
        Me.CHK_SELECT_ALL_FILTERED.AutoSize = True
        Me.CHK_SELECT_ALL_FILTERED.Location = New System.Drawing.Point(725, 72)
        Me.CHK_SELECT_ALL_FILTERED.Name = "CHK_SELECT_ALL_FILTERED"
        Me.CHK_SELECT_ALL_FILTERED.Size = New System.Drawing.Size(131, 17)
        Me.CHK_SELECT_ALL_FILTERED.TabIndex = 118
        Me.CHK_SELECT_ALL_FILTERED.Text = "Select all filtered rows"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1134, 341)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'UltraPanel2
        '
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CHKB_RESET_GRID_LAYOUT)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.ReportViewer1)
        Me.UltraPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel2.Location = New System.Drawing.Point(0, 351)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(1134, 325)
        Me.UltraPanel2.TabIndex = 119
        '
        'CHKB_RESET_GRID_LAYOUT
        '
        Me.CHKB_RESET_GRID_LAYOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance29.FontData.SizeInPoints = 7.0!
        Appearance29.TextHAlignAsString = "Right"
        Me.CHKB_RESET_GRID_LAYOUT.Appearance = Appearance29
        Me.CHKB_RESET_GRID_LAYOUT.BackColor = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHKB_RESET_GRID_LAYOUT.Location = New System.Drawing.Point(992, 303)
        Me.CHKB_RESET_GRID_LAYOUT.Name = "CHKB_RESET_GRID_LAYOUT"
        Me.CHKB_RESET_GRID_LAYOUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKB_RESET_GRID_LAYOUT.Size = New System.Drawing.Size(133, 18)
        Me.CHKB_RESET_GRID_LAYOUT.TabIndex = 34
        Me.CHKB_RESET_GRID_LAYOUT.Text = "Reset columns \ position"
        '
        'F_09_Travellers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1134, 676)
        Me.Controls.Add(Me.UltraPanel2)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TopPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1150, 500)
        Me.Name = "F_09_Travellers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Travellers"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DGV_WO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WORK_ORDERBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsMfg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_STATUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_STATUS.ResumeLayout(False)
        CType(Me.CHK_UNRELEASED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CLOSED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FIRMED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_RELEASED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OP_MASTER_WO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_BASE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_LOT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_SPLIT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ClientArea.ResumeLayout(False)
        Me.TopPanel.ClientArea.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDATE_FILTER_END, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDATE_FILTER_START, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ENABLE_DATE_RANGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_SUB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ResumeLayout(False)
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Btn_Refresh_Document_List As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DGV_WO As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents LabelCurrentlyDoing As System.Windows.Forms.Label
    Friend WithEvents LBL_TOT_ROWS_DGV As System.Windows.Forms.Label
    Friend WithEvents TB_PDF_FOLDER_HYPERLINK As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelHyperlink As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GB_STATUS As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CHK_UNRELEASED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_CLOSED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_FIRMED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_RELEASED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents DsMfg As ZENDEVIK.DsMfg
    Friend WithEvents WORK_ORDERBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents OP_MASTER_WO As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents TB_BASE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_LOT As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_SPLIT As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_PART As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents Btn_Prepare_PDF_Files As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TopPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_Number_of_Copies As System.Windows.Forms.Label
    Friend WithEvents TB_NUMBER_OF_COPIES As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CHK_PRINT_HARD_COPIES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_SELECT_ALL_FILTERED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TB_SUB As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents CHKB_RESET_GRID_LAYOUT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Btn_Exp_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents oDATE_FILTER_START As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CHK_ENABLE_DATE_RANGE As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents oDATE_FILTER_END As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents BtnCreateAndCopyPDF As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelSite As System.Windows.Forms.Label
End Class
