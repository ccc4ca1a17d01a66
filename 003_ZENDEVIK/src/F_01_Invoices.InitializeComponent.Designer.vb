Partial Class F_01_Invoices
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand27 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("RECEIVABLE", -1)
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVOICE_ID")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_ID")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TYPE")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "M", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance49})
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVOICE_DATE")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TOTAL_AMOUNT")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CREATE_DATE")
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USER_ID")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRINTED_DATE")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("emailAddress")
        Dim UltraGridColumn83 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InvalidEmail")
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, True, False, GetType(Boolean))}, New Infragistics.Win.Appearance() {Appearance56})
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_NAME")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Flag")
        Dim UltraGridColumn93 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Printed_by_QUASATOR")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_01_Invoices))
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Y", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "R", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance47, Appearance48})
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustOrders")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PackLists")
        Dim UltraGridColumn90 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ENTITY_ID")
        Dim UltraGridColumn91 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn101 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Currency_Symbol")
        Dim UltraGridColumn103 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RdlSubfolder")
        Dim UltraGridColumn105 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RdlFileCompletePath")
        Dim SummarySettings13 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("SUMMARY_TOTAL_AMOUNT", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "TOTAL_AMOUNT", 4, True, "RECEIVABLE", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, "TOTAL_AMOUNT", 4, True)
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Export list to Excel", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.Btn_Refresh_Document_List = New Infragistics.Win.Misc.UltraButton()
        Me.oDATE_FILTER = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.Btn_Prepare_PDF_Files = New Infragistics.Win.Misc.UltraButton()
        Me.LabelCurrentlyDoing = New System.Windows.Forms.Label()
        Me.LBL_TOT_ROWS_DGV = New System.Windows.Forms.Label()
        Me.TB_PDF_FOLDER_HYPERLINK = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LabelHyperlink = New System.Windows.Forms.Label()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.DGV_RECEIVABLE = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.RECEIVABLEBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Ds = New ZENDEVIK.Ds()
        Me.CHKB_RESET_GRID_LAYOUT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CHK_SELECT_ALL_FILTERED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.LblSortedBy = New System.Windows.Forms.Label()
        Me.LBL_appStylistRuntime = New System.Windows.Forms.Label()
        Me.TopPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnCreateAndCopyPDF = New Infragistics.Win.Misc.UltraButton()
        Me.ChkDateRangeInv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ChkKeepEmailsOpenForFinalVerification = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CMBO_SITE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LabelSite = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CHK_MERGE_PDF_FILES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TB_INVOICE_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Btn_Exp_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_Number_of_Copies = New System.Windows.Forms.Label()
        Me.TB_NUMBER_OF_COPIES = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CHK_PRINT_HARD_COPIES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CHK_HIDE_CREDIT_MEMOS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.Aux_for_EmailsTableAdapter = New ZENDEVIK.DsTableAdapters.Aux_for_EmailsTableAdapter()
        Me.Aux_for_Emails652TableAdapter = New ZENDEVIK.DsTableAdapters.Aux_for_Emails652TableAdapter()
        Me.TableAdapterManager = New ZENDEVIK.DsTableAdapters.TableAdapterManager()
        Me.Aux_for_EmailsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PACKLISTS_FOR_REFERTableAdapter = New ZENDEVIK.DsTableAdapters.PACKLISTS_FOR_REFERTableAdapter()
        Me.CUST_ORDER_FOR_REFERTableAdapter = New ZENDEVIK.DsTableAdapters.CUST_ORDER_FOR_REFERTableAdapter()
        CType(Me.oDATE_FILTER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_RECEIVABLE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RECEIVABLEBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.TopPanel.ClientArea.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.ChkDateRangeInv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkKeepEmailsOpenForFinalVerification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MERGE_PDF_FILES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_INVOICE_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_HIDE_CREDIT_MEMOS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Aux_for_EmailsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Refresh_Document_List
        '
        Appearance9.Image = My.Resources.Resources.Refresh
        Me.Btn_Refresh_Document_List.Appearance = Appearance9
        Me.Btn_Refresh_Document_List.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_Refresh_Document_List.Location = New System.Drawing.Point(284, 46)
        Me.Btn_Refresh_Document_List.Name = "Btn_Refresh_Document_List"
        Me.Btn_Refresh_Document_List.Size = New System.Drawing.Size(107, 49)
        Me.Btn_Refresh_Document_List.TabIndex = 0
        Me.Btn_Refresh_Document_List.Text = "Refresh"
        '
        'oDATE_FILTER
        '
        Appearance11.TextHAlignAsString = "Center"
        Me.oDATE_FILTER.Appearance = Appearance11
        Me.oDATE_FILTER.DateButtons.Add(DateButton1)
        Me.oDATE_FILTER.Location = New System.Drawing.Point(175, 46)
        Me.oDATE_FILTER.Name = "oDATE_FILTER"
        Me.oDATE_FILTER.NonAutoSizeHeight = 21
        Me.oDATE_FILTER.Size = New System.Drawing.Size(100, 21)
        Me.oDATE_FILTER.TabIndex = 5
        Me.oDATE_FILTER.Value = New Date(2013, 3, 8, 0, 0, 0, 0)
        '
        'Btn_Prepare_PDF_Files
        '
        Me.Btn_Prepare_PDF_Files.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.Image = My.Resources.Resources.Process
        Me.Btn_Prepare_PDF_Files.Appearance = Appearance10
        Me.Btn_Prepare_PDF_Files.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Prepare_PDF_Files.Location = New System.Drawing.Point(1015, 48)
        Me.Btn_Prepare_PDF_Files.Name = "Btn_Prepare_PDF_Files"
        Me.Btn_Prepare_PDF_Files.Size = New System.Drawing.Size(157, 49)
        Me.Btn_Prepare_PDF_Files.TabIndex = 10
        Me.Btn_Prepare_PDF_Files.Text = "Process Flagged Docs"
        '
        'LabelCurrentlyDoing
        '
        Me.LabelCurrentlyDoing.AutoSize = True
        Me.LabelCurrentlyDoing.BackColor = System.Drawing.Color.Transparent
        Me.LabelCurrentlyDoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.150944!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCurrentlyDoing.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelCurrentlyDoing.Location = New System.Drawing.Point(157, 15)
        Me.LabelCurrentlyDoing.Name = "LabelCurrentlyDoing"
        Me.LabelCurrentlyDoing.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelCurrentlyDoing, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.LabelCurrentlyDoing.TabIndex = 24
        Me.LabelCurrentlyDoing.Text = "-"
        '
        'LBL_TOT_ROWS_DGV
        '
        Me.LBL_TOT_ROWS_DGV.AutoSize = True
        Me.LBL_TOT_ROWS_DGV.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TOT_ROWS_DGV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TOT_ROWS_DGV.ForeColor = System.Drawing.Color.Navy
        Me.LBL_TOT_ROWS_DGV.Location = New System.Drawing.Point(12, 127)
        Me.LBL_TOT_ROWS_DGV.Name = "LBL_TOT_ROWS_DGV"
        Me.LBL_TOT_ROWS_DGV.Size = New System.Drawing.Size(84, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TOT_ROWS_DGV, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.LBL_TOT_ROWS_DGV.TabIndex = 25
        Me.LBL_TOT_ROWS_DGV.Text = "Number of rows:"
        '
        'TB_PDF_FOLDER_HYPERLINK
        '
        Me.TB_PDF_FOLDER_HYPERLINK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance95.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance95.FontData.UnderlineAsString = "True"
        Appearance95.ForeColor = System.Drawing.Color.Blue
        Me.TB_PDF_FOLDER_HYPERLINK.Appearance = Appearance95
        Me.TB_PDF_FOLDER_HYPERLINK.Location = New System.Drawing.Point(731, 119)
        Me.TB_PDF_FOLDER_HYPERLINK.Name = "TB_PDF_FOLDER_HYPERLINK"
        Me.TB_PDF_FOLDER_HYPERLINK.Size = New System.Drawing.Size(410, 21)
        Me.TB_PDF_FOLDER_HYPERLINK.TabIndex = 26
        '
        'LabelHyperlink
        '
        Me.LabelHyperlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHyperlink.AutoSize = True
        Me.LabelHyperlink.BackColor = System.Drawing.Color.Transparent
        Me.LabelHyperlink.Location = New System.Drawing.Point(662, 123)
        Me.LabelHyperlink.Name = "LabelHyperlink"
        Me.LabelHyperlink.Size = New System.Drawing.Size(63, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelHyperlink, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.LabelHyperlink.TabIndex = 27
        Me.LabelHyperlink.Text = "PDF Folder:"
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportViewer1.Location = New System.Drawing.Point(12, 6)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ServerReport.BearerToken = Nothing
        Me.ReportViewer1.Size = New System.Drawing.Size(1160, 281)
        Me.ReportViewer1.TabIndex = 29
        '
        'DGV_RECEIVABLE
        '
        Me.DGV_RECEIVABLE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_RECEIVABLE.DataSource = Me.RECEIVABLEBindingSource
        Me.DGV_RECEIVABLE.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn35.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn35.Header.Caption = "Invoice"
        UltraGridColumn35.Header.ToolTipText = "Click on the title for sorting ascending or descending."
        UltraGridColumn35.Header.VisiblePosition = 4
        UltraGridColumn35.Width = 82
        UltraGridColumn36.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn36.Header.Caption = "Customer Id"
        UltraGridColumn36.Header.ToolTipText = "Click on the title for sorting ascending or descending."
        UltraGridColumn36.Header.VisiblePosition = 2
        UltraGridColumn36.Width = 102
        UltraGridColumn37.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance51.TextHAlignAsString = "Center"
        UltraGridColumn37.CellAppearance = Appearance51
        UltraGridColumn37.Header.Caption = "Type"
        UltraGridColumn37.Header.VisiblePosition = 5
        Appearance49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        UltraGridColumn37.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn37.Width = 69
        UltraGridColumn57.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance28.TextHAlignAsString = "Right"
        UltraGridColumn57.CellAppearance = Appearance28
        UltraGridColumn57.Format = "d"
        UltraGridColumn57.Header.Caption = "Invoice Date"
        UltraGridColumn57.Header.ToolTipText = "Click on the title for sorting ascending or descending."
        UltraGridColumn57.Header.VisiblePosition = 9
        UltraGridColumn57.Width = 90
        UltraGridColumn38.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
        UltraGridColumn38.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance20.TextHAlignAsString = "Right"
        UltraGridColumn38.CellAppearance = Appearance20
        UltraGridColumn38.Format = "C2"
        UltraGridColumn38.Header.Caption = "Tot Amount"
        UltraGridColumn38.Header.VisiblePosition = 11
        UltraGridColumn38.Width = 103
        UltraGridColumn39.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance67.TextHAlignAsString = "Right"
        UltraGridColumn39.CellAppearance = Appearance67
        UltraGridColumn39.Format = "d"
        UltraGridColumn39.Header.Caption = "Create Date"
        UltraGridColumn39.Header.VisiblePosition = 8
        UltraGridColumn39.Hidden = True
        UltraGridColumn39.Width = 51
        UltraGridColumn58.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn58.Header.Caption = "User "
        UltraGridColumn58.Header.VisiblePosition = 12
        UltraGridColumn58.Hidden = True
        UltraGridColumn58.Width = 63
        UltraGridColumn59.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance50.TextHAlignAsString = "Right"
        UltraGridColumn59.CellAppearance = Appearance50
        UltraGridColumn59.Format = "d"
        UltraGridColumn59.Header.Caption = "Printed Date"
        UltraGridColumn59.Header.VisiblePosition = 13
        UltraGridColumn59.Hidden = True
        UltraGridColumn59.Width = 79
        UltraGridColumn40.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn40.Header.Caption = "Email Address"
        UltraGridColumn40.Header.ToolTipText = "Email addresses are populated Exclusively from Email Documents (flagged as Y in C" &
    "ustomer Invoice). The Email Documents section is located in Visual under Custome" &
    "r Maintenance\Maintain"
        UltraGridColumn40.Header.VisiblePosition = 14
        UltraGridColumn40.Width = 138
        UltraGridColumn83.Header.VisiblePosition = 15
        Appearance56.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(69, Byte), Integer))
        Appearance56.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn83.ValueBasedAppearance = ConditionValueAppearance2
        UltraGridColumn83.Width = 102
        UltraGridColumn41.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn41.Header.Caption = "Name"
        UltraGridColumn41.Header.VisiblePosition = 3
        UltraGridColumn41.Width = 128
        UltraGridColumn42.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance62.TextHAlignAsString = "Center"
        UltraGridColumn42.CellAppearance = Appearance62
        UltraGridColumn42.Header.Caption = "Currency"
        UltraGridColumn42.Header.VisiblePosition = 10
        UltraGridColumn42.Width = 74
        UltraGridColumn43.Header.VisiblePosition = 17
        UltraGridColumn43.Width = 48
        UltraGridColumn93.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance53.TextHAlignAsString = "Center"
        UltraGridColumn93.CellAppearance = Appearance53
        Appearance46.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        Appearance46.ImageHAlign = Infragistics.Win.HAlign.Left
        UltraGridColumn93.Header.Appearance = Appearance46
        UltraGridColumn93.Header.Caption = "Printed by QUASATOR"
        UltraGridColumn93.Header.ToolTipText = "Double-click on the desired invoice already printed to allow reprinting."
        UltraGridColumn93.Header.VisiblePosition = 16
        Appearance47.BackColor = System.Drawing.Color.Orange
        Appearance47.ForeColor = System.Drawing.Color.Black
        Appearance48.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(172, Byte), Integer))
        Appearance48.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        UltraGridColumn93.ValueBasedAppearance = ConditionValueAppearance4
        UltraGridColumn93.Width = 102
        UltraGridColumn44.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance33.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        Appearance33.ImageHAlign = Infragistics.Win.HAlign.Left
        UltraGridColumn44.Header.Appearance = Appearance33
        UltraGridColumn44.Header.Caption = "Cust Order(s)"
        UltraGridColumn44.Header.ToolTipText = "Click on the title for sorting ascending or descending."
        UltraGridColumn44.Header.VisiblePosition = 6
        UltraGridColumn44.Hidden = True
        UltraGridColumn44.Width = 92
        UltraGridColumn45.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn45.Header.Caption = "Pack-List(s)"
        UltraGridColumn45.Header.VisiblePosition = 7
        UltraGridColumn45.Width = 101
        UltraGridColumn90.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn90.Header.Caption = "Entity Id"
        UltraGridColumn90.Header.VisiblePosition = 0
        UltraGridColumn90.Hidden = True
        UltraGridColumn90.Width = 84
        UltraGridColumn91.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn91.Header.VisiblePosition = 1
        UltraGridColumn91.Hidden = True
        UltraGridColumn91.Width = 98
        UltraGridColumn101.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn101.Header.VisiblePosition = 18
        UltraGridColumn101.Hidden = True
        UltraGridColumn101.Width = 105
        UltraGridColumn103.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn103.Header.VisiblePosition = 19
        UltraGridColumn103.Hidden = True
        UltraGridColumn103.Width = 94
        UltraGridColumn105.Header.Caption = "Rdl File Complete Path"
        UltraGridColumn105.Header.VisiblePosition = 20
        UltraGridColumn105.Hidden = True
        UltraGridColumn105.Width = 130
        UltraGridBand27.Columns.AddRange(New Object() {UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn57, UltraGridColumn38, UltraGridColumn39, UltraGridColumn58, UltraGridColumn59, UltraGridColumn40, UltraGridColumn83, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn93, UltraGridColumn44, UltraGridColumn45, UltraGridColumn90, UltraGridColumn91, UltraGridColumn101, UltraGridColumn103, UltraGridColumn105})
        UltraGridBand27.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance73.FontData.BoldAsString = "True"
        Appearance73.TextHAlignAsString = "Right"
        SummarySettings13.Appearance = Appearance73
        SummarySettings13.DisplayFormat = "${0:###,###,###.00}"
        SummarySettings13.ToolTipText = "Warning: Records participating in this summary should have the same currency."
        UltraGridBand27.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings13})
        UltraGridBand27.SummaryFooterCaption = ""
        Me.DGV_RECEIVABLE.DisplayLayout.BandsSerializer.Add(UltraGridBand27)
        Me.DGV_RECEIVABLE.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RECEIVABLE.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_RECEIVABLE.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RECEIVABLE.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RECEIVABLE.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RECEIVABLE.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.DGV_RECEIVABLE.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_RECEIVABLE.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter
        Me.DGV_RECEIVABLE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_RECEIVABLE.Location = New System.Drawing.Point(12, 149)
        Me.DGV_RECEIVABLE.Name = "DGV_RECEIVABLE"
        Me.DGV_RECEIVABLE.Size = New System.Drawing.Size(1160, 178)
        Me.DGV_RECEIVABLE.TabIndex = 9
        Me.DGV_RECEIVABLE.Text = "Invoices"
        Me.DGV_RECEIVABLE.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'RECEIVABLEBindingSource
        '
        Me.RECEIVABLEBindingSource.DataMember = "RECEIVABLE"
        Me.RECEIVABLEBindingSource.DataSource = Me.Ds
        '
        'Ds
        '
        Me.Ds.DataSetName = "Ds"
        Me.Ds.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'CHKB_RESET_GRID_LAYOUT
        '
        Me.CHKB_RESET_GRID_LAYOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance87.FontData.SizeInPoints = 7.0!
        Appearance87.TextHAlignAsString = "Right"
        Me.CHKB_RESET_GRID_LAYOUT.Appearance = Appearance87
        Me.CHKB_RESET_GRID_LAYOUT.BackColor = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHKB_RESET_GRID_LAYOUT.Location = New System.Drawing.Point(1039, 293)
        Me.CHKB_RESET_GRID_LAYOUT.Name = "CHKB_RESET_GRID_LAYOUT"
        Me.CHKB_RESET_GRID_LAYOUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKB_RESET_GRID_LAYOUT.Size = New System.Drawing.Size(133, 18)
        Me.CHKB_RESET_GRID_LAYOUT.TabIndex = 30
        Me.CHKB_RESET_GRID_LAYOUT.Text = "Reset columns \ position"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label3.Location = New System.Drawing.Point(10, 299)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(352, 12)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Email addresses are populated from Email Documents (Customer Invoice checked).  "
        '
        'CHK_SELECT_ALL_FILTERED
        '
        Me.CHK_SELECT_ALL_FILTERED.AutoSize = True
        Me.CHK_SELECT_ALL_FILTERED.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.Location = New System.Drawing.Point(409, 117)
        Me.CHK_SELECT_ALL_FILTERED.Name = "CHK_SELECT_ALL_FILTERED"
        Me.CHK_SELECT_ALL_FILTERED.Size = New System.Drawing.Size(131, 17)
        Me.CHK_SELECT_ALL_FILTERED.TabIndex = 33
        Me.CHK_SELECT_ALL_FILTERED.Text = "Select all filtered rows"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LblSortedBy)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHKB_RESET_GRID_LAYOUT)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label3)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ReportViewer1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LBL_appStylistRuntime)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 343)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1184, 318)
        Me.UltraPanel1.TabIndex = 36
        '
        'LblSortedBy
        '
        Me.LblSortedBy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblSortedBy.AutoSize = True
        Me.LblSortedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSortedBy.Location = New System.Drawing.Point(432, 298)
        Me.LblSortedBy.Name = "LblSortedBy"
        Me.LblSortedBy.Size = New System.Drawing.Size(376, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblSortedBy, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.LblSortedBy.TabIndex = 33
        Me.LblSortedBy.Text = "Click on column's title for sorting (the column will be highlighted)."
        '
        'LBL_appStylistRuntime
        '
        Me.LBL_appStylistRuntime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_appStylistRuntime.AutoSize = True
        Me.LBL_appStylistRuntime.Location = New System.Drawing.Point(3, 286)
        Me.LBL_appStylistRuntime.Name = "LBL_appStylistRuntime"
        Me.LBL_appStylistRuntime.Size = New System.Drawing.Size(13, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_appStylistRuntime, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.LBL_appStylistRuntime.TabIndex = 32
        Me.LBL_appStylistRuntime.Text = ".."
        '
        'TopPanel
        '
        Appearance77.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TopPanel.Appearance = Appearance77
        '
        'TopPanel.ClientArea
        '
        Me.TopPanel.ClientArea.Controls.Add(Me.BtnCreateAndCopyPDF)
        Me.TopPanel.ClientArea.Controls.Add(Me.ChkDateRangeInv)
        Me.TopPanel.ClientArea.Controls.Add(Me.ChkKeepEmailsOpenForFinalVerification)
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_SITE)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelSite)
        Me.TopPanel.ClientArea.Controls.Add(Me.PictureBox1)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_MERGE_PDF_FILES)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label5)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_INVOICE_ID)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Exp_Excel)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_Number_of_Copies)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_NUMBER_OF_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_PRINT_HARD_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label4)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_HIDE_CREDIT_MEMOS)
        Me.TopPanel.ClientArea.Controls.Add(Me.DGV_RECEIVABLE)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Prepare_PDF_Files)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_TOT_ROWS_DGV)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelCurrentlyDoing)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_PDF_FOLDER_HYPERLINK)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_SELECT_ALL_FILTERED)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelHyperlink)
        Me.TopPanel.ClientArea.Controls.Add(Me.oDATE_FILTER)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Refresh_Document_List)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT)
        Me.TopPanel.ClientArea.Controls.Add(Me.ShapeContainer1)
        Me.InboxControlStyler1.SetStyleSettings(Me.TopPanel.ClientArea, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1184, 333)
        Me.TopPanel.TabIndex = 37
        '
        'BtnCreateAndCopyPDF
        '
        Me.BtnCreateAndCopyPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance63.Image = My.Resources.Resources.Pdf2
        Me.BtnCreateAndCopyPDF.Appearance = Appearance63
        Me.BtnCreateAndCopyPDF.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCreateAndCopyPDF.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnCreateAndCopyPDF.Location = New System.Drawing.Point(852, 48)
        Me.BtnCreateAndCopyPDF.Name = "BtnCreateAndCopyPDF"
        Me.BtnCreateAndCopyPDF.Size = New System.Drawing.Size(157, 49)
        Me.BtnCreateAndCopyPDF.TabIndex = 141
        Me.BtnCreateAndCopyPDF.Text = "Create && Copy PDF"
        '
        'ChkDateRangeInv
        '
        Appearance82.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance82.FontData.BoldAsString = "True"
        Appearance82.FontData.UnderlineAsString = "True"
        Appearance82.ForeColor = System.Drawing.Color.DarkOrchid
        Appearance82.TextHAlignAsString = "Right"
        Me.ChkDateRangeInv.Appearance = Appearance82
        Me.ChkDateRangeInv.BackColor = System.Drawing.Color.Transparent
        Me.ChkDateRangeInv.BackColorInternal = System.Drawing.Color.Transparent
        Appearance84.BorderColor = System.Drawing.Color.Transparent
        Me.ChkDateRangeInv.CheckedAppearance = Appearance84
        Me.ChkDateRangeInv.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance85.BorderColor = System.Drawing.Color.Transparent
        Me.ChkDateRangeInv.IndeterminateAppearance = Appearance85
        Me.ChkDateRangeInv.Location = New System.Drawing.Point(8, 48)
        Me.ChkDateRangeInv.Name = "ChkDateRangeInv"
        Me.ChkDateRangeInv.Size = New System.Drawing.Size(161, 20)
        Me.ChkDateRangeInv.Style = Infragistics.Win.EditCheckStyle.Button
        Me.ChkDateRangeInv.TabIndex = 140
        Me.ChkDateRangeInv.Text = "Invoice Date (= or later than):"
        Me.ChkDateRangeInv.UseAppStyling = False
        '
        'ChkKeepEmailsOpenForFinalVerification
        '
        Me.ChkKeepEmailsOpenForFinalVerification.AutoSize = True
        Me.ChkKeepEmailsOpenForFinalVerification.Location = New System.Drawing.Point(600, 43)
        Me.ChkKeepEmailsOpenForFinalVerification.Name = "ChkKeepEmailsOpenForFinalVerification"
        Me.ChkKeepEmailsOpenForFinalVerification.Size = New System.Drawing.Size(213, 17)
        Me.ChkKeepEmailsOpenForFinalVerification.TabIndex = 127
        Me.ChkKeepEmailsOpenForFinalVerification.Text = "Keep Emails Open for final verification"
        UltraToolTipInfo1.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkKeepEmailsOpenForFinalVerification, UltraToolTipInfo1)
        '
        'CMBO_SITE
        '
        Me.CMBO_SITE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_SITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_SITE.Location = New System.Drawing.Point(175, 100)
        Me.CMBO_SITE.Name = "CMBO_SITE"
        Me.CMBO_SITE.Size = New System.Drawing.Size(100, 21)
        Me.CMBO_SITE.TabIndex = 126
        Me.CMBO_SITE.Visible = False
        '
        'LabelSite
        '
        Me.LabelSite.AutoSize = True
        Me.LabelSite.Location = New System.Drawing.Point(127, 105)
        Me.LabelSite.Name = "LabelSite"
        Me.LabelSite.Size = New System.Drawing.Size(40, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelSite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.LabelSite.TabIndex = 125
        Me.LabelSite.Text = "Site Id:"
        Me.LabelSite.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.TORSATRA365_Logo_Apps
        Me.PictureBox1.Location = New System.Drawing.Point(495, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.PictureBox1.TabIndex = 114
        Me.PictureBox1.TabStop = False
        '
        'CHK_MERGE_PDF_FILES
        '
        Me.CHK_MERGE_PDF_FILES.AutoSize = True
        Me.CHK_MERGE_PDF_FILES.BackColor = System.Drawing.Color.Transparent
        Me.CHK_MERGE_PDF_FILES.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_MERGE_PDF_FILES.Checked = My.MySettings.Default.MergeInvoicePDF
        Me.CHK_MERGE_PDF_FILES.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "MergeInvoicePDF", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_MERGE_PDF_FILES.Location = New System.Drawing.Point(600, 81)
        Me.CHK_MERGE_PDF_FILES.Name = "CHK_MERGE_PDF_FILES"
        Me.CHK_MERGE_PDF_FILES.Size = New System.Drawing.Size(87, 17)
        Me.CHK_MERGE_PDF_FILES.TabIndex = 113
        Me.CHK_MERGE_PDF_FILES.Text = "Merge PDF's"
        UltraToolTipInfo3.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo2.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_MERGE_PDF_FILES, UltraToolTipInfo3)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(112, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Invoice Id:"
        '
        'TB_INVOICE_ID
        '
        Me.TB_INVOICE_ID.Location = New System.Drawing.Point(175, 73)
        Me.TB_INVOICE_ID.Name = "TB_INVOICE_ID"
        Me.TB_INVOICE_ID.Size = New System.Drawing.Size(100, 21)
        Me.TB_INVOICE_ID.TabIndex = 44
        UltraToolTipInfo4.ToolTipTextFormatted = "There is an implicit ‘%’ before and after the text entered here. Invoice date is n" &
    "ot relevant when searching by Invoice Id."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_INVOICE_ID, UltraToolTipInfo4)
        '
        'Btn_Exp_Excel
        '
        Me.Btn_Exp_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance86.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel.Appearance = Appearance86
        Me.Btn_Exp_Excel.Location = New System.Drawing.Point(1147, 117)
        Me.Btn_Exp_Excel.Name = "Btn_Exp_Excel"
        Me.Btn_Exp_Excel.Size = New System.Drawing.Size(25, 25)
        Me.Btn_Exp_Excel.TabIndex = 42
        UltraToolTipInfo5.ToolTipText = "Export list to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Exp_Excel, UltraToolTipInfo5)
        '
        'LBL_Number_of_Copies
        '
        Me.LBL_Number_of_Copies.AutoSize = True
        Me.LBL_Number_of_Copies.Location = New System.Drawing.Point(549, 66)
        Me.LBL_Number_of_Copies.Name = "LBL_Number_of_Copies"
        Me.LBL_Number_of_Copies.Size = New System.Drawing.Size(49, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_Number_of_Copies, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.LBL_Number_of_Copies.TabIndex = 41
        Me.LBL_Number_of_Copies.Text = "Copies#:"
        '
        'TB_NUMBER_OF_COPIES
        '
        Appearance83.TextHAlignAsString = "Center"
        Me.TB_NUMBER_OF_COPIES.Appearance = Appearance83
        Me.TB_NUMBER_OF_COPIES.AutoSize = False
        Me.TB_NUMBER_OF_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "InvoiceNumberOfCopies", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TB_NUMBER_OF_COPIES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NUMBER_OF_COPIES.Location = New System.Drawing.Point(600, 64)
        Me.TB_NUMBER_OF_COPIES.Name = "TB_NUMBER_OF_COPIES"
        Me.TB_NUMBER_OF_COPIES.Size = New System.Drawing.Size(25, 17)
        Me.TB_NUMBER_OF_COPIES.TabIndex = 40
        Me.TB_NUMBER_OF_COPIES.Text = My.MySettings.Default.InvoiceNumberOfCopies
        '
        'CHK_PRINT_HARD_COPIES
        '
        Me.CHK_PRINT_HARD_COPIES.AutoSize = True
        Me.CHK_PRINT_HARD_COPIES.BackColor = System.Drawing.Color.Transparent
        Me.CHK_PRINT_HARD_COPIES.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_PRINT_HARD_COPIES.Checked = My.MySettings.Default.PrintHardCopies
        Me.CHK_PRINT_HARD_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "PrintHardCopies", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_PRINT_HARD_COPIES.Location = New System.Drawing.Point(409, 63)
        Me.CHK_PRINT_HARD_COPIES.Name = "CHK_PRINT_HARD_COPIES"
        Me.CHK_PRINT_HARD_COPIES.Size = New System.Drawing.Size(106, 17)
        Me.CHK_PRINT_HARD_COPIES.TabIndex = 39
        Me.CHK_PRINT_HARD_COPIES.Text = "Print hard copies"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(11, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Invoices"
        '
        'CHK_HIDE_CREDIT_MEMOS
        '
        Me.CHK_HIDE_CREDIT_MEMOS.AutoSize = True
        Me.CHK_HIDE_CREDIT_MEMOS.BackColor = System.Drawing.Color.Transparent
        Me.CHK_HIDE_CREDIT_MEMOS.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_HIDE_CREDIT_MEMOS.Checked = My.MySettings.Default.HideCreditMemo
        Me.CHK_HIDE_CREDIT_MEMOS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "HideCreditMemo", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_HIDE_CREDIT_MEMOS.Location = New System.Drawing.Point(409, 99)
        Me.CHK_HIDE_CREDIT_MEMOS.Name = "CHK_HIDE_CREDIT_MEMOS"
        Me.CHK_HIDE_CREDIT_MEMOS.Size = New System.Drawing.Size(118, 17)
        Me.CHK_HIDE_CREDIT_MEMOS.TabIndex = 35
        Me.CHK_HIDE_CREDIT_MEMOS.Text = "Hide Credit Memos"
        '
        'CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER
        '
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.AutoSize = True
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.BackColor = System.Drawing.Color.Transparent
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked = My.MySettings.Default.ConsolidateEmailsByCustomer
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ConsolidateEmailsByCustomer", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Location = New System.Drawing.Point(409, 81)
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Name = "CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER"
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Size = New System.Drawing.Size(185, 17)
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.TabIndex = 34
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Text = "Consolidate Emails by Customer"
        '
        'CHK_GENERATE_EMAIL_WITH_ATTACHMENT
        '
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.AutoSize = True
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.BackColor = System.Drawing.Color.Transparent
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = My.MySettings.Default.GenerateEmailandAttachPDF
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "GenerateEmailandAttachPDF", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Location = New System.Drawing.Point(409, 45)
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Name = "CHK_GENERATE_EMAIL_WITH_ATTACHMENT"
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Size = New System.Drawing.Size(181, 17)
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.TabIndex = 28
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Text = "Generate Email and attach PDF"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1184, 333)
        Me.ShapeContainer1.TabIndex = 43
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 10
        Me.LineShape1.X2 = 1174
        Me.LineShape1.Y1 = 35
        Me.LineShape1.Y2 = 35
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 500000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.UltraToolTipManager1.InitialDelay = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.SystemColors.Control
        Me.UltraSplitter1.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "INV_SPLITTER_LOC", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = My.MySettings.Default.INV_SPLITTER_LOC
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 0
        Me.UltraSplitter1.Size = New System.Drawing.Size(1184, 10)
        Me.UltraSplitter1.TabIndex = 35
        '
        'Aux_for_EmailsTableAdapter
        '
        Me.Aux_for_EmailsTableAdapter.ClearBeforeFill = True
        '
        'Aux_for_Emails652TableAdapter
        '
        Me.Aux_for_Emails652TableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.RECEIVABLE_aux_update_printedTableAdapter = Nothing
        Me.TableAdapterManager.RECEIVABLE_auxTableAdapter = Nothing
        Me.TableAdapterManager.UpdateOrder = ZENDEVIK.DsTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'Aux_for_EmailsBindingSource
        '
        Me.Aux_for_EmailsBindingSource.DataMember = "Aux_for_Emails"
        Me.Aux_for_EmailsBindingSource.DataSource = Me.Ds
        '
        'PACKLISTS_FOR_REFERTableAdapter
        '
        Me.PACKLISTS_FOR_REFERTableAdapter.ClearBeforeFill = True
        '
        'CUST_ORDER_FOR_REFERTableAdapter
        '
        Me.CUST_ORDER_FOR_REFERTableAdapter.ClearBeforeFill = True
        '
        'F_01_Invoices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1184, 661)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.TopPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1200, 500)
        Me.Name = "F_01_Invoices"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.Text = "Invoices"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.oDATE_FILTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_RECEIVABLE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RECEIVABLEBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        Me.TopPanel.ClientArea.ResumeLayout(False)
        Me.TopPanel.ClientArea.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        CType(Me.ChkDateRangeInv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkKeepEmailsOpenForFinalVerification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MERGE_PDF_FILES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_INVOICE_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_HIDE_CREDIT_MEMOS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Aux_for_EmailsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
