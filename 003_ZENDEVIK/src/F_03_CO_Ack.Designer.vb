Partial Class F_03_CO_Ack
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("CUSTOMER_ORDERS", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_NAME")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_ID")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_PO_REF")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SHIP_VIA")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TERRITORY")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SALESREP_ID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ORDER_DATE")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESIRED_SHIP_DATE")
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BACK_ORDER")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATUS")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TOTAL_AMT_ORDERED")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TOTAL_AMT_SHIPPED")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LAST_SHIPPED_DATE")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Currency_Symbol")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRINTED_DATE")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object)))}, New Infragistics.Win.Appearance() {Appearance20})
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WAREHOUSE_ID")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CARRIER_ID")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DAYS_EARLY")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CREATE_DATE")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Flag")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("emailAddress")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_03_CO_Ack))
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustUser1")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustUser2")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustUser3")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustUser4")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustUser5")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustUser6")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustUser7")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustUser8")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustUser9")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustUser10")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoUser1")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoUser2")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoUser3")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoUser4")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoUser5")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoUser6")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoUser7")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoUser8")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoUser9")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoUser10")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_Email")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RdlSubfolder")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Printer")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object)))}, New Infragistics.Win.Appearance() {Appearance6})
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "TOTAL_AMT_SHIPPED", 12, True, "CUSTOMER_ORDERS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, "TOTAL_AMT_SHIPPED", 12, True)
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("CUSTOMER", -1)
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerName")
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Export list to Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.Btn_Refresh_Document_List = New Infragistics.Win.Misc.UltraButton()
        Me.oDATE_FILTER = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.DGV_CUSTOMER_ORDERS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.CUSTOMER_ORDERSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Ds = New ZENDEVIK.Ds()
        Me.Btn_Prepare_PDF_Files = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelCurrentlyDoing = New System.Windows.Forms.Label()
        Me.LBL_TOT_ROWS_DGV = New System.Windows.Forms.Label()
        Me.TB_PDF_FOLDER_HYPERLINK = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LabelHyperlink = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.CHK_CLOSED_CANCELLED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_ON_HOLD = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_FIRMED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_RELEASED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CMBO_CUSTOMER = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.CUSTOMERBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CHKB_RESET_GRID_LAYOUT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CHK_ALL_CUSTOMERS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Btn_Exp_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.CHK_SELECT_ALL_FILTERED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.LBL_Number_of_Copies = New System.Windows.Forms.Label()
        Me.TB_NUMBER_OF_COPIES = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CHK_PRINT_HARD_COPIES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TopPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_DOC_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.BtnCreateAndCopyPDF = New Infragistics.Win.Misc.UltraButton()
        Me.CMBO_SITE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LabelSite = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CHK_MERGE_PDF_FILES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.LblSortedBy = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TableAdapterManager = New ZENDEVIK.DsTableAdapters.TableAdapterManager()
        Me.Aux_for_EmailsTableAdapter = New ZENDEVIK.DsTableAdapters.Aux_for_EmailsTableAdapter()
        Me.Aux_for_Emails652TableAdapter = New ZENDEVIK.DsTableAdapters.Aux_for_Emails652TableAdapter()
        CType(Me.oDATE_FILTER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_CUSTOMER_ORDERS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CUSTOMER_ORDERSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.CHK_CLOSED_CANCELLED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ON_HOLD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FIRMED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_RELEASED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_CUSTOMER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CUSTOMERBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ALL_CUSTOMERS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.ClientArea.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.TB_DOC_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MERGE_PDF_FILES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Refresh_Document_List
        '
        Appearance23.Image = My.Resources.Resources.Refresh
        Me.Btn_Refresh_Document_List.Appearance = Appearance23
        Me.Btn_Refresh_Document_List.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Refresh_Document_List.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Refresh_Document_List.Location = New System.Drawing.Point(479, 45)
        Me.Btn_Refresh_Document_List.Name = "Btn_Refresh_Document_List"
        Me.Btn_Refresh_Document_List.Size = New System.Drawing.Size(126, 44)
        Me.Btn_Refresh_Document_List.TabIndex = 0
        Me.Btn_Refresh_Document_List.Text = "Refresh"
        '
        'oDATE_FILTER
        '
        Appearance24.TextHAlignAsString = "Center"
        Me.oDATE_FILTER.Appearance = Appearance24
        Me.oDATE_FILTER.DateButtons.Add(DateButton1)
        Me.oDATE_FILTER.Location = New System.Drawing.Point(154, 45)
        Me.oDATE_FILTER.Name = "oDATE_FILTER"
        Me.oDATE_FILTER.NonAutoSizeHeight = 21
        Me.oDATE_FILTER.Size = New System.Drawing.Size(156, 21)
        Me.oDATE_FILTER.TabIndex = 5
        Me.oDATE_FILTER.Value = New Date(2013, 7, 24, 0, 0, 0, 0)
        '
        'DGV_CUSTOMER_ORDERS
        '
        Me.DGV_CUSTOMER_ORDERS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_CUSTOMER_ORDERS.DataSource = Me.CUSTOMER_ORDERSBindingSource
        Me.DGV_CUSTOMER_ORDERS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn1.Header.Caption = "Cust Id"
        UltraGridColumn1.Header.VisiblePosition = 1
        UltraGridColumn1.Width = 48
        UltraGridColumn2.Header.Caption = "Cust Name"
        UltraGridColumn2.Header.VisiblePosition = 2
        UltraGridColumn2.Width = 97
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn3.Header.Caption = "Cust Order"
        UltraGridColumn3.Header.VisiblePosition = 3
        UltraGridColumn3.Width = 93
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn4.Header.Caption = "PO Ref"
        UltraGridColumn4.Header.VisiblePosition = 4
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.Width = 52
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn5.Header.Caption = "Ship Via"
        UltraGridColumn5.Header.VisiblePosition = 12
        UltraGridColumn5.Hidden = True
        UltraGridColumn5.Width = 22
        UltraGridColumn6.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn6.Header.Caption = "Territoty"
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn6.Hidden = True
        UltraGridColumn6.Width = 36
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn7.Header.Caption = "Sales Rep"
        UltraGridColumn7.Header.VisiblePosition = 8
        UltraGridColumn7.Width = 63
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance16.TextHAlignAsString = "Right"
        UltraGridColumn8.CellAppearance = Appearance16
        UltraGridColumn8.Header.Caption = "Order date"
        UltraGridColumn8.Header.VisiblePosition = 5
        UltraGridColumn8.Width = 89
        UltraGridColumn9.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance65.TextHAlignAsString = "Right"
        UltraGridColumn9.CellAppearance = Appearance65
        UltraGridColumn9.Header.Caption = "Desired Ship Date"
        UltraGridColumn9.Header.VisiblePosition = 13
        UltraGridColumn9.Hidden = True
        UltraGridColumn9.Width = 81
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn10.Header.Caption = "Back Order"
        UltraGridColumn10.Header.VisiblePosition = 14
        UltraGridColumn10.Hidden = True
        UltraGridColumn10.Width = 41
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance1.TextHAlignAsString = "Center"
        UltraGridColumn11.CellAppearance = Appearance1
        UltraGridColumn11.Header.Caption = "Status"
        UltraGridColumn11.Header.VisiblePosition = 11
        UltraGridColumn11.Width = 57
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance2.TextHAlignAsString = "Right"
        UltraGridColumn12.CellAppearance = Appearance2
        UltraGridColumn12.Format = "C2"
        UltraGridColumn12.Header.Caption = "Amnt Ordered"
        UltraGridColumn12.Header.VisiblePosition = 15
        UltraGridColumn12.Width = 80
        UltraGridColumn13.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance3.TextHAlignAsString = "Right"
        UltraGridColumn13.CellAppearance = Appearance3
        UltraGridColumn13.Format = "C2"
        UltraGridColumn13.Header.Caption = "Amnt Shipped"
        UltraGridColumn13.Header.VisiblePosition = 16
        UltraGridColumn13.Width = 99
        UltraGridColumn14.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance17.TextHAlignAsString = "Right"
        UltraGridColumn14.CellAppearance = Appearance17
        UltraGridColumn14.Header.Caption = "Last Shipped"
        UltraGridColumn14.Header.VisiblePosition = 17
        UltraGridColumn14.Hidden = True
        UltraGridColumn14.Width = 94
        UltraGridColumn15.Header.VisiblePosition = 10
        UltraGridColumn15.Hidden = True
        UltraGridColumn15.Width = 105
        UltraGridColumn16.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn16.Header.Caption = "Currency"
        UltraGridColumn16.Header.VisiblePosition = 9
        UltraGridColumn16.Width = 57
        UltraGridColumn17.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance18.TextHAlignAsString = "Right"
        UltraGridColumn17.CellAppearance = Appearance18
        UltraGridColumn17.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn17.Header.Caption = "Printed"
        UltraGridColumn17.Header.VisiblePosition = 18
        Appearance20.BackColor = System.Drawing.Color.Orange
        Appearance20.ForeColor = System.Drawing.Color.Black
        UltraGridColumn17.ValueBasedAppearance = ConditionValueAppearance4
        UltraGridColumn17.Width = 77
        UltraGridColumn18.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn18.Header.Caption = "Whse"
        UltraGridColumn18.Header.VisiblePosition = 19
        UltraGridColumn18.Width = 80
        UltraGridColumn19.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn19.Header.Caption = "Carrier"
        UltraGridColumn19.Header.VisiblePosition = 20
        UltraGridColumn19.Hidden = True
        UltraGridColumn19.Width = 39
        UltraGridColumn20.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance4.TextHAlignAsString = "Right"
        UltraGridColumn20.CellAppearance = Appearance4
        UltraGridColumn20.Header.Caption = "Days Early"
        UltraGridColumn20.Header.VisiblePosition = 21
        UltraGridColumn20.Hidden = True
        UltraGridColumn20.Width = 41
        UltraGridColumn21.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance5.TextHAlignAsString = "Right"
        UltraGridColumn21.CellAppearance = Appearance5
        UltraGridColumn21.Header.Caption = "Create Date"
        UltraGridColumn21.Header.VisiblePosition = 7
        UltraGridColumn21.Hidden = True
        UltraGridColumn21.Width = 76
        UltraGridColumn22.Header.VisiblePosition = 26
        UltraGridColumn22.MaxWidth = 50
        UltraGridColumn22.Width = 36
        UltraGridColumn23.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn23.Header.Caption = "Email Address"
        UltraGridColumn23.Header.ToolTipText = resources.GetString("resource.ToolTipText")
        UltraGridColumn23.Header.VisiblePosition = 22
        UltraGridColumn23.Width = 163
        UltraGridColumn24.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn24.Header.Caption = "Cust User 1"
        UltraGridColumn24.Header.VisiblePosition = 27
        UltraGridColumn24.Hidden = True
        UltraGridColumn24.MinWidth = 35
        UltraGridColumn24.Width = 38
        UltraGridColumn25.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn25.Header.Caption = "Cust User 2"
        UltraGridColumn25.Header.VisiblePosition = 28
        UltraGridColumn25.Hidden = True
        UltraGridColumn25.MinWidth = 35
        UltraGridColumn25.Width = 38
        UltraGridColumn26.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn26.Header.Caption = "Cust User 3"
        UltraGridColumn26.Header.VisiblePosition = 29
        UltraGridColumn26.Hidden = True
        UltraGridColumn26.MinWidth = 35
        UltraGridColumn26.Width = 38
        UltraGridColumn27.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn27.Header.Caption = "Cust User 4"
        UltraGridColumn27.Header.VisiblePosition = 30
        UltraGridColumn27.Hidden = True
        UltraGridColumn27.MinWidth = 35
        UltraGridColumn27.Width = 38
        UltraGridColumn28.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn28.Header.Caption = "Cust User 5"
        UltraGridColumn28.Header.VisiblePosition = 31
        UltraGridColumn28.Hidden = True
        UltraGridColumn28.MinWidth = 35
        UltraGridColumn28.Width = 38
        UltraGridColumn29.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn29.Header.Caption = "Cust User 6"
        UltraGridColumn29.Header.VisiblePosition = 32
        UltraGridColumn29.Hidden = True
        UltraGridColumn29.MinWidth = 35
        UltraGridColumn29.Width = 38
        UltraGridColumn30.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn30.Header.Caption = "Cust User 7"
        UltraGridColumn30.Header.VisiblePosition = 33
        UltraGridColumn30.Hidden = True
        UltraGridColumn30.MinWidth = 35
        UltraGridColumn30.Width = 38
        UltraGridColumn31.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn31.Header.Caption = "Cust User 8"
        UltraGridColumn31.Header.VisiblePosition = 34
        UltraGridColumn31.Hidden = True
        UltraGridColumn31.MinWidth = 35
        UltraGridColumn31.Width = 38
        UltraGridColumn32.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn32.Header.Caption = "Cust User 9"
        UltraGridColumn32.Header.VisiblePosition = 35
        UltraGridColumn32.Hidden = True
        UltraGridColumn32.MinWidth = 35
        UltraGridColumn32.Width = 38
        UltraGridColumn33.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn33.Header.Caption = "Cust User 10"
        UltraGridColumn33.Header.VisiblePosition = 36
        UltraGridColumn33.Hidden = True
        UltraGridColumn33.MinWidth = 35
        UltraGridColumn33.Width = 38
        UltraGridColumn34.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn34.Header.Caption = "CO User 1"
        UltraGridColumn34.Header.VisiblePosition = 37
        UltraGridColumn34.Hidden = True
        UltraGridColumn34.MinWidth = 35
        UltraGridColumn34.Width = 38
        UltraGridColumn35.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn35.Header.Caption = "CO User 2"
        UltraGridColumn35.Header.VisiblePosition = 38
        UltraGridColumn35.Hidden = True
        UltraGridColumn35.MinWidth = 35
        UltraGridColumn35.Width = 38
        UltraGridColumn36.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn36.Header.Caption = "CO User 3"
        UltraGridColumn36.Header.VisiblePosition = 39
        UltraGridColumn36.Hidden = True
        UltraGridColumn36.MinWidth = 35
        UltraGridColumn36.Width = 38
        UltraGridColumn37.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn37.Header.Caption = "CO User 4"
        UltraGridColumn37.Header.VisiblePosition = 40
        UltraGridColumn37.Hidden = True
        UltraGridColumn37.MinWidth = 35
        UltraGridColumn37.Width = 38
        UltraGridColumn38.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn38.Header.Caption = "CO User 5"
        UltraGridColumn38.Header.VisiblePosition = 41
        UltraGridColumn38.Hidden = True
        UltraGridColumn38.MinWidth = 35
        UltraGridColumn38.Width = 38
        UltraGridColumn39.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn39.Header.Caption = "CO User 6"
        UltraGridColumn39.Header.VisiblePosition = 42
        UltraGridColumn39.Hidden = True
        UltraGridColumn39.MinWidth = 35
        UltraGridColumn39.Width = 38
        UltraGridColumn40.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn40.Header.Caption = "CO User 7"
        UltraGridColumn40.Header.VisiblePosition = 43
        UltraGridColumn40.Hidden = True
        UltraGridColumn40.MinWidth = 35
        UltraGridColumn40.Width = 38
        UltraGridColumn41.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn41.Header.Caption = "CO User 8"
        UltraGridColumn41.Header.VisiblePosition = 44
        UltraGridColumn41.Hidden = True
        UltraGridColumn41.MinWidth = 35
        UltraGridColumn41.Width = 38
        UltraGridColumn42.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn42.Header.Caption = "CO User 9"
        UltraGridColumn42.Header.VisiblePosition = 45
        UltraGridColumn42.Hidden = True
        UltraGridColumn42.MinWidth = 35
        UltraGridColumn42.Width = 38
        UltraGridColumn43.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn43.Header.Caption = "CO User 10"
        UltraGridColumn43.Header.VisiblePosition = 46
        UltraGridColumn43.Hidden = True
        UltraGridColumn43.MinWidth = 35
        UltraGridColumn43.Width = 38
        UltraGridColumn44.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn44.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.[True]
        UltraGridColumn44.Header.Caption = "Email from CO"
        UltraGridColumn44.Header.VisiblePosition = 23
        UltraGridColumn44.Hidden = True
        UltraGridColumn44.Width = 92
        UltraGridColumn45.Header.Caption = "Site Id"
        UltraGridColumn45.Header.VisiblePosition = 0
        UltraGridColumn45.Hidden = True
        UltraGridColumn45.Width = 92
        UltraGridColumn46.Header.VisiblePosition = 25
        UltraGridColumn46.Hidden = True
        UltraGridColumn46.Width = 84
        UltraGridColumn47.Header.VisiblePosition = 24
        UltraGridColumn47.Hidden = True
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn47.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn47.Width = 92
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47})
        UltraGridBand1.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.FontData.BoldAsString = "True"
        Appearance30.TextHAlignAsString = "Right"
        SummarySettings1.Appearance = Appearance30
        SummarySettings1.DisplayFormat = "${0:###,###,###.00}"
        SummarySettings1.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter
        SummarySettings1.ToolTipText = "Warning: Records participating in this summary should have the same currency."
        UltraGridBand1.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1})
        UltraGridBand1.SummaryFooterCaption = ""
        Me.DGV_CUSTOMER_ORDERS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_CUSTOMER_ORDERS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CUSTOMER_ORDERS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_CUSTOMER_ORDERS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CUSTOMER_ORDERS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CUSTOMER_ORDERS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CUSTOMER_ORDERS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_CUSTOMER_ORDERS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_CUSTOMER_ORDERS.Location = New System.Drawing.Point(12, 190)
        Me.DGV_CUSTOMER_ORDERS.Name = "DGV_CUSTOMER_ORDERS"
        Me.DGV_CUSTOMER_ORDERS.Size = New System.Drawing.Size(1060, 170)
        Me.DGV_CUSTOMER_ORDERS.TabIndex = 9
        Me.DGV_CUSTOMER_ORDERS.Text = "Customer Orders"
        Me.DGV_CUSTOMER_ORDERS.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'CUSTOMER_ORDERSBindingSource
        '
        Me.CUSTOMER_ORDERSBindingSource.DataMember = "CUSTOMER_ORDERS"
        Me.CUSTOMER_ORDERSBindingSource.DataSource = Me.Ds
        '
        'Ds
        '
        Me.Ds.DataSetName = "Ds"
        Me.Ds.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Btn_Prepare_PDF_Files
        '
        Me.Btn_Prepare_PDF_Files.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.Image = My.Resources.Resources.Process
        Me.Btn_Prepare_PDF_Files.Appearance = Appearance25
        Me.Btn_Prepare_PDF_Files.DialogResult = System.Windows.Forms.DialogResult.Cancel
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
        Me.Label1.Location = New System.Drawing.Point(10, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Order Date (= or later than):"
        '
        'LabelCurrentlyDoing
        '
        Me.LabelCurrentlyDoing.AutoSize = True
        Me.LabelCurrentlyDoing.BackColor = System.Drawing.Color.Transparent
        Me.LabelCurrentlyDoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.150944!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCurrentlyDoing.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelCurrentlyDoing.Location = New System.Drawing.Point(323, 170)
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
        Me.LBL_TOT_ROWS_DGV.Location = New System.Drawing.Point(13, 170)
        Me.LBL_TOT_ROWS_DGV.Name = "LBL_TOT_ROWS_DGV"
        Me.LBL_TOT_ROWS_DGV.Size = New System.Drawing.Size(84, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TOT_ROWS_DGV, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_TOT_ROWS_DGV.TabIndex = 25
        Me.LBL_TOT_ROWS_DGV.Text = "Number of rows:"
        '
        'TB_PDF_FOLDER_HYPERLINK
        '
        Me.TB_PDF_FOLDER_HYPERLINK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance63.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance63.FontData.UnderlineAsString = "True"
        Appearance63.ForeColor = System.Drawing.Color.Blue
        Me.TB_PDF_FOLDER_HYPERLINK.Appearance = Appearance63
        Me.TB_PDF_FOLDER_HYPERLINK.Location = New System.Drawing.Point(630, 162)
        Me.TB_PDF_FOLDER_HYPERLINK.Name = "TB_PDF_FOLDER_HYPERLINK"
        Me.TB_PDF_FOLDER_HYPERLINK.Size = New System.Drawing.Size(411, 21)
        Me.TB_PDF_FOLDER_HYPERLINK.TabIndex = 26
        '
        'LabelHyperlink
        '
        Me.LabelHyperlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHyperlink.AutoSize = True
        Me.LabelHyperlink.BackColor = System.Drawing.Color.Transparent
        Me.LabelHyperlink.Location = New System.Drawing.Point(561, 166)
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
        'CHK_GENERATE_EMAIL_WITH_ATTACHMENT
        '
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.BackColor = System.Drawing.Color.Transparent
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = My.MySettings.Default.GenerateCOAckAndAttachToEmail
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "GenerateCOAckAndAttachToEmail", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Location = New System.Drawing.Point(630, 47)
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Name = "CHK_GENERATE_EMAIL_WITH_ATTACHMENT"
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Size = New System.Drawing.Size(193, 20)
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.TabIndex = 28
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Text = "Generate Email and attach PDF"
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ReportDataSource1.Name = "DataSet1"
        ReportDataSource1.Value = Nothing
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.Location = New System.Drawing.Point(11, 17)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Remote
        Me.ReportViewer1.ServerReport.BearerToken = Nothing
        Me.ReportViewer1.ServerReport.ReportServerUrl = New System.Uri("", System.UriKind.Relative)
        Me.ReportViewer1.Size = New System.Drawing.Size(1061, 253)
        Me.ReportViewer1.TabIndex = 29
        '
        'UltraGroupBox1
        '
        Appearance66.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Appearance = Appearance66
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.None
        Me.UltraGroupBox1.Controls.Add(Me.CHK_CLOSED_CANCELLED)
        Me.UltraGroupBox1.Controls.Add(Me.CHK_ON_HOLD)
        Me.UltraGroupBox1.Controls.Add(Me.CHK_FIRMED)
        Me.UltraGroupBox1.Controls.Add(Me.CHK_RELEASED)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(318, 43)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(148, 103)
        Me.UltraGroupBox1.TabIndex = 31
        Me.UltraGroupBox1.Text = "Status"
        Me.UltraGroupBox1.UseAppStyling = False
        '
        'CHK_CLOSED_CANCELLED
        '
        Me.CHK_CLOSED_CANCELLED.BackColor = System.Drawing.Color.Transparent
        Me.CHK_CLOSED_CANCELLED.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_CLOSED_CANCELLED.Location = New System.Drawing.Point(8, 76)
        Me.CHK_CLOSED_CANCELLED.Name = "CHK_CLOSED_CANCELLED"
        Me.CHK_CLOSED_CANCELLED.Size = New System.Drawing.Size(132, 20)
        Me.CHK_CLOSED_CANCELLED.TabIndex = 3
        Me.CHK_CLOSED_CANCELLED.Text = "Closed/Cancelled"
        '
        'CHK_ON_HOLD
        '
        Me.CHK_ON_HOLD.BackColor = System.Drawing.Color.Transparent
        Me.CHK_ON_HOLD.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_ON_HOLD.Location = New System.Drawing.Point(8, 56)
        Me.CHK_ON_HOLD.Name = "CHK_ON_HOLD"
        Me.CHK_ON_HOLD.Size = New System.Drawing.Size(132, 20)
        Me.CHK_ON_HOLD.TabIndex = 2
        Me.CHK_ON_HOLD.Text = "On Hold"
        '
        'CHK_FIRMED
        '
        Me.CHK_FIRMED.BackColor = System.Drawing.Color.Transparent
        Me.CHK_FIRMED.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_FIRMED.Location = New System.Drawing.Point(8, 36)
        Me.CHK_FIRMED.Name = "CHK_FIRMED"
        Me.CHK_FIRMED.Size = New System.Drawing.Size(132, 20)
        Me.CHK_FIRMED.TabIndex = 1
        Me.CHK_FIRMED.Text = "Firmed"
        '
        'CHK_RELEASED
        '
        Me.CHK_RELEASED.BackColor = System.Drawing.Color.Transparent
        Me.CHK_RELEASED.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_RELEASED.Location = New System.Drawing.Point(8, 16)
        Me.CHK_RELEASED.Name = "CHK_RELEASED"
        Me.CHK_RELEASED.Size = New System.Drawing.Size(132, 20)
        Me.CHK_RELEASED.TabIndex = 0
        Me.CHK_RELEASED.Text = "Released"
        '
        'CMBO_CUSTOMER
        '
        Me.CMBO_CUSTOMER.DataSource = Me.CUSTOMERBindingSource
        UltraGridColumn51.Header.Caption = "Customer Id"
        UltraGridColumn51.Header.VisiblePosition = 0
        UltraGridColumn51.MinWidth = 70
        UltraGridColumn52.Header.Caption = "Name"
        UltraGridColumn52.Header.VisiblePosition = 1
        UltraGridColumn52.MinWidth = 150
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn51, UltraGridColumn52})
        Me.CMBO_CUSTOMER.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.CMBO_CUSTOMER.DisplayMember = "CustomerName"
        Me.CMBO_CUSTOMER.Location = New System.Drawing.Point(154, 73)
        Me.CMBO_CUSTOMER.Name = "CMBO_CUSTOMER"
        Me.CMBO_CUSTOMER.Size = New System.Drawing.Size(156, 22)
        Me.CMBO_CUSTOMER.TabIndex = 31
        Me.CMBO_CUSTOMER.ValueMember = "ID"
        '
        'CUSTOMERBindingSource
        '
        Me.CUSTOMERBindingSource.DataMember = "CUSTOMER"
        Me.CUSTOMERBindingSource.DataSource = Me.Ds
        '
        'CHKB_RESET_GRID_LAYOUT
        '
        Me.CHKB_RESET_GRID_LAYOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance61.FontData.SizeInPoints = 7.0!
        Appearance61.TextHAlignAsString = "Right"
        Me.CHKB_RESET_GRID_LAYOUT.Appearance = Appearance61
        Me.CHKB_RESET_GRID_LAYOUT.BackColor = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHKB_RESET_GRID_LAYOUT.Location = New System.Drawing.Point(936, 274)
        Me.CHKB_RESET_GRID_LAYOUT.Name = "CHKB_RESET_GRID_LAYOUT"
        Me.CHKB_RESET_GRID_LAYOUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKB_RESET_GRID_LAYOUT.Size = New System.Drawing.Size(133, 18)
        Me.CHKB_RESET_GRID_LAYOUT.TabIndex = 32
        Me.CHKB_RESET_GRID_LAYOUT.Text = "Reset columns \ position"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(11, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(169, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Customer Orders"
        '
        'CHK_ALL_CUSTOMERS
        '
        Me.CHK_ALL_CUSTOMERS.AutoSize = True
        Me.CHK_ALL_CUSTOMERS.BackColor = System.Drawing.Color.Transparent
        Me.CHK_ALL_CUSTOMERS.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_ALL_CUSTOMERS.Checked = My.MySettings.Default.AllCustomersCOAck
        Me.CHK_ALL_CUSTOMERS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AllCustomersCOAck", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_ALL_CUSTOMERS.Location = New System.Drawing.Point(50, 74)
        Me.CHK_ALL_CUSTOMERS.Name = "CHK_ALL_CUSTOMERS"
        Me.CHK_ALL_CUSTOMERS.Size = New System.Drawing.Size(96, 17)
        Me.CHK_ALL_CUSTOMERS.TabIndex = 38
        Me.CHK_ALL_CUSTOMERS.Text = "Any Customer:"
        '
        'Btn_Exp_Excel
        '
        Me.Btn_Exp_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel.Appearance = Appearance8
        Me.Btn_Exp_Excel.Location = New System.Drawing.Point(1047, 158)
        Me.Btn_Exp_Excel.Name = "Btn_Exp_Excel"
        Me.Btn_Exp_Excel.Size = New System.Drawing.Size(25, 25)
        Me.Btn_Exp_Excel.TabIndex = 43
        UltraToolTipInfo2.ToolTipText = "Export list to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Exp_Excel, UltraToolTipInfo2)
        '
        'CHK_SELECT_ALL_FILTERED
        '
        Me.CHK_SELECT_ALL_FILTERED.AutoSize = True
        Me.CHK_SELECT_ALL_FILTERED.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.Location = New System.Drawing.Point(630, 98)
        Me.CHK_SELECT_ALL_FILTERED.Name = "CHK_SELECT_ALL_FILTERED"
        Me.CHK_SELECT_ALL_FILTERED.Size = New System.Drawing.Size(131, 17)
        Me.CHK_SELECT_ALL_FILTERED.TabIndex = 44
        Me.CHK_SELECT_ALL_FILTERED.Text = "Select all filtered rows"
        '
        'LBL_Number_of_Copies
        '
        Me.LBL_Number_of_Copies.AutoSize = True
        Me.LBL_Number_of_Copies.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Number_of_Copies.Location = New System.Drawing.Point(742, 65)
        Me.LBL_Number_of_Copies.Name = "LBL_Number_of_Copies"
        Me.LBL_Number_of_Copies.Size = New System.Drawing.Size(49, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_Number_of_Copies, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_Number_of_Copies.TabIndex = 47
        Me.LBL_Number_of_Copies.Text = "Copies#:"
        '
        'TB_NUMBER_OF_COPIES
        '
        Appearance21.TextHAlignAsString = "Center"
        Me.TB_NUMBER_OF_COPIES.Appearance = Appearance21
        Me.TB_NUMBER_OF_COPIES.AutoSize = False
        Me.TB_NUMBER_OF_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "InvoiceNumberOfCopies", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TB_NUMBER_OF_COPIES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NUMBER_OF_COPIES.Location = New System.Drawing.Point(797, 63)
        Me.TB_NUMBER_OF_COPIES.Name = "TB_NUMBER_OF_COPIES"
        Me.TB_NUMBER_OF_COPIES.Size = New System.Drawing.Size(25, 17)
        Me.TB_NUMBER_OF_COPIES.TabIndex = 46
        Me.TB_NUMBER_OF_COPIES.Text = My.MySettings.Default.InvoiceNumberOfCopies
        '
        'CHK_PRINT_HARD_COPIES
        '
        Me.CHK_PRINT_HARD_COPIES.AutoSize = True
        Me.CHK_PRINT_HARD_COPIES.BackColor = System.Drawing.Color.Transparent
        Me.CHK_PRINT_HARD_COPIES.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_PRINT_HARD_COPIES.Checked = My.MySettings.Default.PrintHardCopiesCO
        Me.CHK_PRINT_HARD_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "PrintHardCopiesCO", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_PRINT_HARD_COPIES.Location = New System.Drawing.Point(630, 64)
        Me.CHK_PRINT_HARD_COPIES.Name = "CHK_PRINT_HARD_COPIES"
        Me.CHK_PRINT_HARD_COPIES.Size = New System.Drawing.Size(106, 17)
        Me.CHK_PRINT_HARD_COPIES.TabIndex = 45
        Me.CHK_PRINT_HARD_COPIES.Text = "Print hard copies"
        '
        'CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER
        '
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.AutoSize = True
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.BackColor = System.Drawing.Color.Transparent
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Location = New System.Drawing.Point(630, 81)
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Name = "CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER"
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Size = New System.Drawing.Size(185, 17)
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.TabIndex = 48
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Text = "Consolidate Emails by Customer"
        '
        'TopPanel
        '
        '
        'TopPanel.ClientArea
        '
        Me.TopPanel.ClientArea.Controls.Add(Me.Label2)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_DOC_ID)
        Me.TopPanel.ClientArea.Controls.Add(Me.BtnCreateAndCopyPDF)
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_SITE)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelSite)
        Me.TopPanel.ClientArea.Controls.Add(Me.PictureBox1)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_MERGE_PDF_FILES)
        Me.TopPanel.ClientArea.Controls.Add(Me.DGV_CUSTOMER_ORDERS)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelCurrentlyDoing)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_ALL_CUSTOMERS)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER)
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_CUSTOMER)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_TOT_ROWS_DGV)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_Number_of_Copies)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Exp_Excel)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label1)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_NUMBER_OF_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.oDATE_FILTER)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_PDF_FOLDER_HYPERLINK)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Refresh_Document_List)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_PRINT_HARD_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelHyperlink)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_SELECT_ALL_FILTERED)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Prepare_PDF_Files)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label4)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT)
        Me.TopPanel.ClientArea.Controls.Add(Me.ShapeContainer1)
        Me.TopPanel.ClientArea.Controls.Add(Me.UltraGroupBox1)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1084, 365)
        Me.TopPanel.TabIndex = 49
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(106, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 129
        Me.Label2.Text = "CO Id:"
        '
        'TB_DOC_ID
        '
        Me.TB_DOC_ID.Location = New System.Drawing.Point(154, 128)
        Me.TB_DOC_ID.Name = "TB_DOC_ID"
        Me.TB_DOC_ID.Size = New System.Drawing.Size(156, 21)
        Me.TB_DOC_ID.TabIndex = 128
        UltraToolTipInfo3.ToolTipTextFormatted = "There is an implicit ‘%’ before and after the text entered here. Invoice date is n" &
    "ot relevant when searching by Invoice Id."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_DOC_ID, UltraToolTipInfo3)
        '
        'BtnCreateAndCopyPDF
        '
        Me.BtnCreateAndCopyPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.Image = My.Resources.Resources.Pdf2
        Me.BtnCreateAndCopyPDF.Appearance = Appearance22
        Me.BtnCreateAndCopyPDF.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCreateAndCopyPDF.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnCreateAndCopyPDF.Location = New System.Drawing.Point(915, 95)
        Me.BtnCreateAndCopyPDF.Name = "BtnCreateAndCopyPDF"
        Me.BtnCreateAndCopyPDF.Size = New System.Drawing.Size(157, 44)
        Me.BtnCreateAndCopyPDF.TabIndex = 127
        Me.BtnCreateAndCopyPDF.Text = "Create && Copy PDF"
        UltraToolTipInfo1.ToolTipTextFormatted = "Creates and files PDF file for selected row. <br/>It also copies it to the clipbo" &
    "ard."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnCreateAndCopyPDF, UltraToolTipInfo1)
        '
        'CMBO_SITE
        '
        Me.CMBO_SITE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_SITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_SITE.Location = New System.Drawing.Point(154, 101)
        Me.CMBO_SITE.Name = "CMBO_SITE"
        Me.CMBO_SITE.Size = New System.Drawing.Size(156, 21)
        Me.CMBO_SITE.TabIndex = 126
        Me.CMBO_SITE.Visible = False
        '
        'LabelSite
        '
        Me.LabelSite.AutoSize = True
        Me.LabelSite.Location = New System.Drawing.Point(106, 106)
        Me.LabelSite.Name = "LabelSite"
        Me.LabelSite.Size = New System.Drawing.Size(40, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelSite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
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
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 116
        Me.PictureBox1.TabStop = False
        '
        'CHK_MERGE_PDF_FILES
        '
        Me.CHK_MERGE_PDF_FILES.AutoSize = True
        Me.CHK_MERGE_PDF_FILES.BackColor = System.Drawing.Color.Transparent
        Me.CHK_MERGE_PDF_FILES.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_MERGE_PDF_FILES.Location = New System.Drawing.Point(821, 81)
        Me.CHK_MERGE_PDF_FILES.Name = "CHK_MERGE_PDF_FILES"
        Me.CHK_MERGE_PDF_FILES.Size = New System.Drawing.Size(87, 17)
        Me.CHK_MERGE_PDF_FILES.TabIndex = 114
        Me.CHK_MERGE_PDF_FILES.Text = "Merge PDF's"
        UltraToolTipInfo4.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo3.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_MERGE_PDF_FILES, UltraToolTipInfo4)
        Me.CHK_MERGE_PDF_FILES.Visible = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1084, 365)
        Me.ShapeContainer1.TabIndex = 49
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
        'UltraPanel2
        '
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.LblSortedBy)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.ReportViewer1)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CHKB_RESET_GRID_LAYOUT)
        Me.UltraPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel2.Location = New System.Drawing.Point(0, 365)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(1084, 297)
        Me.UltraPanel2.TabIndex = 50
        '
        'LblSortedBy
        '
        Me.LblSortedBy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblSortedBy.AutoSize = True
        Me.LblSortedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSortedBy.Location = New System.Drawing.Point(742, 277)
        Me.LblSortedBy.Name = "LblSortedBy"
        Me.LblSortedBy.Size = New System.Drawing.Size(192, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblSortedBy, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblSortedBy.TabIndex = 34
        Me.LblSortedBy.Text = "Click on column's title for sorting"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(10, 278)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(726, 12)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Email addresses are populated from Email Documents (Cust Ord Ack/Cust Ord checked" &
    ") or the actual CO depending on the selected option entered in the Paperless app" &
    " Settings."
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "CO_SPLITTER_LOC", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = My.MySettings.Default.CO_SPLITTER_LOC
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 319
        Me.UltraSplitter1.Size = New System.Drawing.Size(1084, 6)
        Me.UltraSplitter1.TabIndex = 51
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 500000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 0
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.RECEIVABLE_aux_update_printedTableAdapter = Nothing
        Me.TableAdapterManager.RECEIVABLE_auxTableAdapter = Nothing
        Me.TableAdapterManager.UpdateOrder = ZENDEVIK.DsTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'Aux_for_EmailsTableAdapter
        '
        Me.Aux_for_EmailsTableAdapter.ClearBeforeFill = True
        '
        'Aux_for_Emails652TableAdapter
        '
        Me.Aux_for_Emails652TableAdapter.ClearBeforeFill = True
        '
        'F_03_CO_Ack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1084, 662)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.UltraPanel2)
        Me.Controls.Add(Me.TopPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1100, 500)
        Me.Name = "F_03_CO_Ack"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Customer Orders"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.oDATE_FILTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_CUSTOMER_ORDERS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CUSTOMER_ORDERSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.CHK_CLOSED_CANCELLED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ON_HOLD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FIRMED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_RELEASED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_CUSTOMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CUSTOMERBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ALL_CUSTOMERS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ClientArea.ResumeLayout(False)
        Me.TopPanel.ClientArea.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        CType(Me.TB_DOC_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MERGE_PDF_FILES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ClientArea.PerformLayout()
        Me.UltraPanel2.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
