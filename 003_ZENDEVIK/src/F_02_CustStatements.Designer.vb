Partial Class F_02_CustStatements
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("CUST_STATEMENT", -1)
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATEMENT_DATE")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_ID")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_NAME")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Currency_Symbol")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TERMS_NET_TYPE")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TERMS_DESCRIPTION")
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TERMS_NET_DAYS")
        Dim appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Balance")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance5 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance10})
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bucket_0")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_02_CustStatements))
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance7 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance30})
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bucket_1")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance9 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance32})
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bucket_2")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance10 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance34})
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bucket_3")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance11 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance36})
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bucket_4")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance12 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String)))}, New Infragistics.Win.Appearance() {Appearance38})
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastSent")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("emailAddress")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Flag")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TempEmailSentTimeStamp")
        Dim UltraGridColumnSITE_ID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RdlSubfolder")
        Dim SummarySettings3 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Balance", 8, True, "CUST_STATEMENT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim SummarySettings4 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Bucket_0", 9, True, "CUST_STATEMENT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim SummarySettings5 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Bucket_1", 10, True, "CUST_STATEMENT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim SummarySettings6 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Bucket_2", 11, True, "CUST_STATEMENT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim SummarySettings7 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Bucket_3", 12, True, "CUST_STATEMENT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim SummarySettings8 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "Bucket_4", 13, True, "CUST_STATEMENT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Export list to Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.Btn_Refresh_Document_List = New Infragistics.Win.Misc.UltraButton()
        Me.oDATE_FILTER = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.Btn_Prepare_PDF_Files = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelCurrentlyDoing = New System.Windows.Forms.Label()
        Me.LBL_TOT_ROWS_DGV = New System.Windows.Forms.Label()
        Me.TB_PDF_FOLDER_HYPERLINK = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LabelHyperlink = New System.Windows.Forms.Label()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.DGV_CUST_STATEMENT = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.CUST_STATEMENTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Ds = New ZENDEVIK.Ds()
        Me.CHKB_RESET_GRID_LAYOUT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CHK_SELECT_ALL_FILTERED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.TopPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_SITE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LabelSite = New System.Windows.Forms.Label()
        Me.ChkKeepEmailsOpenForFinalVerification2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Btn_Exp_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_Number_of_Copies = New System.Windows.Forms.Label()
        Me.TB_NUMBER_OF_COPIES = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CHK_PRINT_HARD_COPIES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Aux_for_EmailsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Aux_for_EmailsTableAdapter = New ZENDEVIK.DsTableAdapters.Aux_for_EmailsTableAdapter()
        Me.Aux_for_Emails652TableAdapter = New ZENDEVIK.DsTableAdapters.Aux_for_Emails652TableAdapter()
        CType(Me.oDATE_FILTER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_CUST_STATEMENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CUST_STATEMENTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.TopPanel.ClientArea.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkKeepEmailsOpenForFinalVerification2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Aux_for_EmailsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Refresh_Document_List
        '
        Appearance3.Image = My.Resources.Resources.Refresh
        Me.Btn_Refresh_Document_List.Appearance = Appearance3
        Me.Btn_Refresh_Document_List.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_Refresh_Document_List.Location = New System.Drawing.Point(236, 45)
        Me.Btn_Refresh_Document_List.Name = "Btn_Refresh_Document_List"
        Me.Btn_Refresh_Document_List.Size = New System.Drawing.Size(107, 44)
        Me.Btn_Refresh_Document_List.TabIndex = 0
        Me.Btn_Refresh_Document_List.Text = "Refresh"
        '
        'oDATE_FILTER
        '
        Appearance12.TextHAlignAsString = "Center"
        Me.oDATE_FILTER.Appearance = Appearance12
        Me.oDATE_FILTER.DateButtons.Add(DateButton1)
        Me.oDATE_FILTER.Location = New System.Drawing.Point(123, 45)
        Me.oDATE_FILTER.Name = "oDATE_FILTER"
        Me.oDATE_FILTER.NonAutoSizeHeight = 21
        Me.oDATE_FILTER.Size = New System.Drawing.Size(100, 21)
        Me.oDATE_FILTER.TabIndex = 5
        '
        'Btn_Prepare_PDF_Files
        '
        Me.Btn_Prepare_PDF_Files.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.Image = My.Resources.Resources.Process
        Me.Btn_Prepare_PDF_Files.Appearance = Appearance4
        Me.Btn_Prepare_PDF_Files.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Prepare_PDF_Files.Location = New System.Drawing.Point(915, 45)
        Me.Btn_Prepare_PDF_Files.Name = "Btn_Prepare_PDF_Files"
        Me.Btn_Prepare_PDF_Files.Size = New System.Drawing.Size(157, 44)
        Me.Btn_Prepare_PDF_Files.TabIndex = 10
        Me.Btn_Prepare_PDF_Files.Text = "Process Flagged Docs"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(9, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Statement as of date:"
        '
        'LabelCurrentlyDoing
        '
        Me.LabelCurrentlyDoing.AutoSize = True
        Me.LabelCurrentlyDoing.BackColor = System.Drawing.Color.Transparent
        Me.LabelCurrentlyDoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.150944!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCurrentlyDoing.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelCurrentlyDoing.Location = New System.Drawing.Point(14, 106)
        Me.LabelCurrentlyDoing.Name = "LabelCurrentlyDoing"
        Me.LabelCurrentlyDoing.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelCurrentlyDoing, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelCurrentlyDoing.TabIndex = 24
        Me.LabelCurrentlyDoing.Text = "-"
        '
        'LBL_TOT_ROWS_DGV
        '
        Me.LBL_TOT_ROWS_DGV.AutoSize = True
        Me.LBL_TOT_ROWS_DGV.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TOT_ROWS_DGV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TOT_ROWS_DGV.ForeColor = System.Drawing.Color.Navy
        Me.LBL_TOT_ROWS_DGV.Location = New System.Drawing.Point(14, 132)
        Me.LBL_TOT_ROWS_DGV.Name = "LBL_TOT_ROWS_DGV"
        Me.LBL_TOT_ROWS_DGV.Size = New System.Drawing.Size(84, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TOT_ROWS_DGV, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_TOT_ROWS_DGV.TabIndex = 25
        Me.LBL_TOT_ROWS_DGV.Text = "Number of rows:"
        '
        'TB_PDF_FOLDER_HYPERLINK
        '
        Me.TB_PDF_FOLDER_HYPERLINK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance5.FontData.UnderlineAsString = "True"
        Appearance5.ForeColor = System.Drawing.Color.Blue
        Me.TB_PDF_FOLDER_HYPERLINK.Appearance = Appearance5
        Me.TB_PDF_FOLDER_HYPERLINK.Location = New System.Drawing.Point(572, 121)
        Me.TB_PDF_FOLDER_HYPERLINK.Name = "TB_PDF_FOLDER_HYPERLINK"
        Me.TB_PDF_FOLDER_HYPERLINK.Size = New System.Drawing.Size(469, 21)
        Me.TB_PDF_FOLDER_HYPERLINK.TabIndex = 26
        '
        'LabelHyperlink
        '
        Me.LabelHyperlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHyperlink.AutoSize = True
        Me.LabelHyperlink.BackColor = System.Drawing.Color.Transparent
        Me.LabelHyperlink.ForeColor = System.Drawing.Color.Black
        Me.LabelHyperlink.Location = New System.Drawing.Point(503, 125)
        Me.LabelHyperlink.Name = "LabelHyperlink"
        Me.LabelHyperlink.Size = New System.Drawing.Size(63, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelHyperlink, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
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
        Me.ReportViewer1.Size = New System.Drawing.Size(1060, 286)
        Me.ReportViewer1.TabIndex = 29
        Me.ReportViewer1.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.FullPage
        '
        'DGV_CUST_STATEMENT
        '
        Me.DGV_CUST_STATEMENT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_CUST_STATEMENT.DataSource = Me.CUST_STATEMENTBindingSource
        Me.DGV_CUST_STATEMENT.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn50.Header.VisiblePosition = 0
        UltraGridColumn50.Hidden = True
        UltraGridColumn50.Width = 78
        UltraGridColumn51.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn51.Header.Caption = "Customer Id"
        UltraGridColumn51.Header.VisiblePosition = 1
        UltraGridColumn51.Width = 54
        UltraGridColumn52.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn52.Header.Caption = "Name"
        UltraGridColumn52.Header.VisiblePosition = 2
        UltraGridColumn52.Width = 153
        UltraGridColumn4.Header.VisiblePosition = 4
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.Width = 105
        UltraGridColumn53.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance1.TextHAlignAsString = "Center"
        UltraGridColumn53.CellAppearance = Appearance1
        UltraGridColumn53.Header.Caption = "Currency"
        UltraGridColumn53.Header.ToolTipText = "The balance owing by Customer is segregated based on the applicable invoice currency. "
        UltraGridColumn53.Header.VisiblePosition = 3
        UltraGridColumn53.Width = 54
        UltraGridColumn54.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn54.Header.Caption = "Terms Type"
        UltraGridColumn54.Header.VisiblePosition = 5
        UltraGridColumn54.Hidden = True
        UltraGridColumn54.Width = 96
        UltraGridColumn55.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn55.Header.Caption = "Terms Desc"
        UltraGridColumn55.Header.VisiblePosition = 6
        UltraGridColumn55.Hidden = True
        UltraGridColumn55.Width = 110
        UltraGridColumn77.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        appearance9.TextHAlignAsString = "Right"
        UltraGridColumn77.CellAppearance = appearance9
        UltraGridColumn77.Header.Caption = "Def Cust Terms"
        UltraGridColumn77.Header.ToolTipText = "This field displays the terms associated with the customer file (Customer Maintena" &
    "nce) and they may be different than the ones used at the document (invoice) leve" &
    "l. "
        UltraGridColumn77.Header.VisiblePosition = 7
        UltraGridColumn77.Width = 92
        UltraGridColumn56.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance7.TextHAlignAsString = "Right"
        UltraGridColumn56.CellAppearance = Appearance7
        UltraGridColumn56.Format = "C2"
        UltraGridColumn56.Header.VisiblePosition = 8
        UltraGridColumn56.MaxWidth = 120
        UltraGridColumn56.MinWidth = 60
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(239, Byte), Integer))
        Appearance10.ForeColor = System.Drawing.Color.Black
        UltraGridColumn56.ValueBasedAppearance = ConditionValueAppearance5
        UltraGridColumn56.Width = 60
        UltraGridColumn57.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance15.TextHAlignAsString = "Right"
        UltraGridColumn57.CellAppearance = Appearance15
        UltraGridColumn57.Format = "C2"
        UltraGridColumn57.Header.ToolTipText = resources.GetString("resource.ToolTipText")
        UltraGridColumn57.Header.VisiblePosition = 9
        Appearance30.BackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(239, Byte), Integer))
        Appearance30.ForeColor = System.Drawing.Color.Black
        UltraGridColumn57.ValueBasedAppearance = ConditionValueAppearance7
        UltraGridColumn57.Width = 51
        UltraGridColumn58.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance31.TextHAlignAsString = "Right"
        UltraGridColumn58.CellAppearance = Appearance31
        UltraGridColumn58.Format = "C2"
        UltraGridColumn58.Header.VisiblePosition = 10
        Appearance32.BackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(239, Byte), Integer))
        Appearance32.ForeColor = System.Drawing.Color.Black
        UltraGridColumn58.ValueBasedAppearance = ConditionValueAppearance9
        UltraGridColumn58.Width = 51
        UltraGridColumn59.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance33.TextHAlignAsString = "Right"
        UltraGridColumn59.CellAppearance = Appearance33
        UltraGridColumn59.Format = "C2"
        UltraGridColumn59.Header.VisiblePosition = 11
        Appearance34.BackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(239, Byte), Integer))
        Appearance34.ForeColor = System.Drawing.Color.Black
        UltraGridColumn59.ValueBasedAppearance = ConditionValueAppearance10
        UltraGridColumn59.Width = 51
        UltraGridColumn60.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance35.TextHAlignAsString = "Right"
        UltraGridColumn60.CellAppearance = Appearance35
        UltraGridColumn60.Format = "C2"
        UltraGridColumn60.Header.VisiblePosition = 12
        Appearance36.BackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(239, Byte), Integer))
        Appearance36.ForeColor = System.Drawing.Color.Black
        UltraGridColumn60.ValueBasedAppearance = ConditionValueAppearance11
        UltraGridColumn60.Width = 51
        UltraGridColumn61.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance37.TextHAlignAsString = "Right"
        UltraGridColumn61.CellAppearance = Appearance37
        UltraGridColumn61.Format = "C2"
        UltraGridColumn61.Header.VisiblePosition = 13
        Appearance38.BackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(239, Byte), Integer))
        Appearance38.ForeColor = System.Drawing.Color.Black
        UltraGridColumn61.ValueBasedAppearance = ConditionValueAppearance12
        UltraGridColumn61.Width = 51
        UltraGridColumn64.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn64.Header.VisiblePosition = 14
        UltraGridColumn64.Width = 77
        UltraGridColumn2.Header.Caption = "Email"
        UltraGridColumn2.Header.VisiblePosition = 15
        UltraGridColumn2.Width = 80
        UltraGridColumn3.Header.VisiblePosition = 16
        UltraGridColumn3.Width = 40
        UltraGridColumn5.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn5.Header.ToolTipText = "This is an auxiliary field that can be used to add a timestamp to record when a s" &
    "tatement was sent to a given customer. Contact TORSATRA365 for additional details."
        UltraGridColumn5.Header.VisiblePosition = 17
        UltraGridColumn5.Hidden = True
        UltraGridColumn5.Width = 145
        UltraGridColumnSITE_ID.Header.VisiblePosition = 18
        UltraGridColumnSITE_ID.Width = 78
        UltraGridColumn71.Header.VisiblePosition = 19
        UltraGridColumn71.Width = 96
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn4, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn77, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn64, UltraGridColumn2, UltraGridColumn3, UltraGridColumn5, UltraGridColumnSITE_ID, UltraGridColumn71})
        UltraGridBand3.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        UltraGridBand3.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings3, SummarySettings4, SummarySettings5, SummarySettings6, SummarySettings7, SummarySettings8})
        UltraGridBand3.SummaryFooterCaption = ""
        Me.DGV_CUST_STATEMENT.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.DGV_CUST_STATEMENT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CUST_STATEMENT.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_CUST_STATEMENT.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CUST_STATEMENT.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CUST_STATEMENT.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CUST_STATEMENT.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.DGV_CUST_STATEMENT.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_CUST_STATEMENT.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows
        Appearance2.FontData.BoldAsString = "True"
        Me.DGV_CUST_STATEMENT.DisplayLayout.Override.SummaryFooterAppearance = Appearance2
        Me.DGV_CUST_STATEMENT.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance6.TextHAlignAsString = "Right"
        Me.DGV_CUST_STATEMENT.DisplayLayout.Override.SummaryValueAppearance = Appearance6
        Me.DGV_CUST_STATEMENT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_CUST_STATEMENT.Location = New System.Drawing.Point(12, 149)
        Me.DGV_CUST_STATEMENT.Name = "DGV_CUST_STATEMENT"
        Me.DGV_CUST_STATEMENT.Size = New System.Drawing.Size(1060, 178)
        Me.DGV_CUST_STATEMENT.TabIndex = 9
        Me.DGV_CUST_STATEMENT.Text = "Customer Statements"
        Me.DGV_CUST_STATEMENT.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'CUST_STATEMENTBindingSource
        '
        Me.CUST_STATEMENTBindingSource.DataMember = "CUST_STATEMENT"
        Me.CUST_STATEMENTBindingSource.DataSource = Me.Ds
        '
        'Ds
        '
        Me.Ds.DataSetName = "Ds"
        Me.Ds.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'CHKB_RESET_GRID_LAYOUT
        '
        Me.CHKB_RESET_GRID_LAYOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.FontData.SizeInPoints = 7.0!
        Appearance8.TextHAlignAsString = "Right"
        Me.CHKB_RESET_GRID_LAYOUT.Appearance = Appearance8
        Me.CHKB_RESET_GRID_LAYOUT.BackColor = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHKB_RESET_GRID_LAYOUT.Location = New System.Drawing.Point(939, 298)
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
        Me.Label3.Location = New System.Drawing.Point(10, 304)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(388, 12)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Email addresses are populated from Email Documents where Customer Statement is ch" &
    "ecked"
        '
        'CHK_SELECT_ALL_FILTERED
        '
        Me.CHK_SELECT_ALL_FILTERED.AutoSize = True
        Me.CHK_SELECT_ALL_FILTERED.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.Location = New System.Drawing.Point(362, 95)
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
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHKB_RESET_GRID_LAYOUT)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label3)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ReportViewer1)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 339)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1084, 323)
        Me.UltraPanel1.TabIndex = 36
        '
        'TopPanel
        '
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TopPanel.Appearance = Appearance11
        '
        'TopPanel.ClientArea
        '
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_SITE)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelSite)
        Me.TopPanel.ClientArea.Controls.Add(Me.ChkKeepEmailsOpenForFinalVerification2)
        Me.TopPanel.ClientArea.Controls.Add(Me.PictureBox1)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Exp_Excel)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_Number_of_Copies)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_NUMBER_OF_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_PRINT_HARD_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label4)
        Me.TopPanel.ClientArea.Controls.Add(Me.DGV_CUST_STATEMENT)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Prepare_PDF_Files)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_TOT_ROWS_DGV)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelCurrentlyDoing)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_PDF_FOLDER_HYPERLINK)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label1)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_SELECT_ALL_FILTERED)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelHyperlink)
        Me.TopPanel.ClientArea.Controls.Add(Me.oDATE_FILTER)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Refresh_Document_List)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT)
        Me.TopPanel.ClientArea.Controls.Add(Me.ShapeContainer1)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1084, 333)
        Me.TopPanel.TabIndex = 37
        '
        'CMBO_SITE
        '
        Me.CMBO_SITE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_SITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_SITE.Location = New System.Drawing.Point(123, 73)
        Me.CMBO_SITE.Name = "CMBO_SITE"
        Me.CMBO_SITE.Size = New System.Drawing.Size(100, 21)
        Me.CMBO_SITE.TabIndex = 130
        Me.CMBO_SITE.Visible = False
        '
        'LabelSite
        '
        Me.LabelSite.AutoSize = True
        Me.LabelSite.Location = New System.Drawing.Point(75, 78)
        Me.LabelSite.Name = "LabelSite"
        Me.LabelSite.Size = New System.Drawing.Size(40, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelSite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelSite.TabIndex = 129
        Me.LabelSite.Text = "Site Id:"
        Me.LabelSite.Visible = False
        '
        'ChkKeepEmailsOpenForFinalVerification2
        '
        Me.ChkKeepEmailsOpenForFinalVerification2.AutoSize = True
        Me.ChkKeepEmailsOpenForFinalVerification2.Location = New System.Drawing.Point(586, 44)
        Me.ChkKeepEmailsOpenForFinalVerification2.Name = "ChkKeepEmailsOpenForFinalVerification2"
        Me.ChkKeepEmailsOpenForFinalVerification2.Size = New System.Drawing.Size(213, 17)
        Me.ChkKeepEmailsOpenForFinalVerification2.TabIndex = 128
        Me.ChkKeepEmailsOpenForFinalVerification2.Text = "Keep Emails Open for final verification"
        UltraToolTipInfo1.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkKeepEmailsOpenForFinalVerification2, UltraToolTipInfo1)
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.TORSATRA365_Logo_Apps
        Me.PictureBox1.Location = New System.Drawing.Point(495, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 115
        Me.PictureBox1.TabStop = False
        '
        'Btn_Exp_Excel
        '
        Me.Btn_Exp_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel.Appearance = Appearance18
        Me.Btn_Exp_Excel.Location = New System.Drawing.Point(1047, 119)
        Me.Btn_Exp_Excel.Name = "Btn_Exp_Excel"
        Me.Btn_Exp_Excel.Size = New System.Drawing.Size(25, 25)
        Me.Btn_Exp_Excel.TabIndex = 42
        UltraToolTipInfo2.ToolTipText = "Export list to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Exp_Excel, UltraToolTipInfo2)
        '
        'LBL_Number_of_Copies
        '
        Me.LBL_Number_of_Copies.AutoSize = True
        Me.LBL_Number_of_Copies.Location = New System.Drawing.Point(475, 73)
        Me.LBL_Number_of_Copies.Name = "LBL_Number_of_Copies"
        Me.LBL_Number_of_Copies.Size = New System.Drawing.Size(49, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_Number_of_Copies, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_Number_of_Copies.TabIndex = 41
        Me.LBL_Number_of_Copies.Text = "Copies#:"
        '
        'TB_NUMBER_OF_COPIES
        '
        Appearance19.TextHAlignAsString = "Center"
        Me.TB_NUMBER_OF_COPIES.Appearance = Appearance19
        Me.TB_NUMBER_OF_COPIES.AutoSize = False
        Me.TB_NUMBER_OF_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "InvoiceNumberOfCopies", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TB_NUMBER_OF_COPIES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NUMBER_OF_COPIES.Location = New System.Drawing.Point(530, 70)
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
        Me.CHK_PRINT_HARD_COPIES.Location = New System.Drawing.Point(362, 70)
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
        Me.Label4.Size = New System.Drawing.Size(207, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Customer Statements"
        '
        'CHK_GENERATE_EMAIL_WITH_ATTACHMENT
        '
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.AutoSize = True
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.BackColor = System.Drawing.Color.Transparent
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = My.MySettings.Default.GenerateEmailandAttachPDF
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "GenerateEmailandAttachPDF", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Location = New System.Drawing.Point(362, 45)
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
        Me.ShapeContainer1.Size = New System.Drawing.Size(1084, 333)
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
        Me.LineShape1.X2 = 1074
        Me.LineShape1.Y1 = 35
        Me.LineShape1.Y2 = 35
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.SystemColors.Control
        Me.UltraSplitter1.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "CUST_STMET_SPLIT_LOC", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = My.MySettings.Default.CUST_STMET_SPLIT_LOC
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 0
        Me.UltraSplitter1.Size = New System.Drawing.Size(1084, 6)
        Me.UltraSplitter1.TabIndex = 35
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 500000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Aux_for_EmailsBindingSource
        '
        Me.Aux_for_EmailsBindingSource.DataMember = "Aux_for_Emails"
        Me.Aux_for_EmailsBindingSource.DataSource = Me.Ds
        '
        'Aux_for_EmailsTableAdapter
        '
        Me.Aux_for_EmailsTableAdapter.ClearBeforeFill = True
        '
        'Aux_for_Emails652TableAdapter
        '
        Me.Aux_for_Emails652TableAdapter.ClearBeforeFill = True
        '
        'F_02_CustStatements
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1084, 662)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.TopPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1000, 500)
        Me.Name = "F_02_CustStatements"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Customer Statements"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.oDATE_FILTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_CUST_STATEMENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CUST_STATEMENTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        Me.TopPanel.ClientArea.ResumeLayout(False)
        Me.TopPanel.ClientArea.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkKeepEmailsOpenForFinalVerification2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Aux_for_EmailsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
