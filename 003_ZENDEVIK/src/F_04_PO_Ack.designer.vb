Partial Class F_04_PO_Ack
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton12 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("PURCHASE_ORDERS", -1)
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VendorName")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_ID")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ORDER_DATE")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BUYER")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SHIP_VIA")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATUS")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "R", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "F", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "C", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "X", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance17, Appearance21, Appearance29, Appearance30})
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("emailAddress")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VENDOR_ID")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Flag")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_PROMISE_DATE")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_CREATE_DATE")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_CONTACT_INFO")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_CONTACT_PHONE")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_DESIRED_RECV_DATE")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_TOTAL_AMT_ORDERED")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRINTED_DATE")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PO_PROMISE_SHIP_DATE")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PoUser_1")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PoUser_2")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PoUser_3")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PoUser_4")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PoUser_5")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PoUser_6")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PoUser_7")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PoUser_8")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PoUser_9")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PoUser_10")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ENTITY_ID")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Currency_Symbol")
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RdlSubfolder")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("VENDOR", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VendorName")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton10 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("VENDOR_SUMMARY", -1)
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VENDOR_ID")
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NAME")
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CITY")
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATE")
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COUNTRY")
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TOT_NUMBER_PO")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("emailAddress")
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Flag")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_04_PO_Ack))
        Me.Btn_Refresh_Document_List = New Infragistics.Win.Misc.UltraButton()
        Me.oDATE_FILTER_START = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.DGV_PURCHASE_ORDERS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PURCHASE_ORDERSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Ds = New ZENDEVIK.Ds()
        Me.Btn_Prepare_PDF_Files = New Infragistics.Win.Misc.UltraButton()
        Me.LabelCurrentlyDoing = New System.Windows.Forms.Label()
        Me.LBL_DGV_PURCHASE_ORDERS_ROWS = New System.Windows.Forms.Label()
        Me.TB_PDF_FOLDER_HYPERLINK = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LabelHyperlink = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.CHK_CANCELLED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_CLOSED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_FIRMED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_RELEASED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CMBO_VENDOR = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.VENDORBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.LBL_Number_of_Copies = New System.Windows.Forms.Label()
        Me.LabelEmailSource = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelSite = New System.Windows.Forms.Label()
        Me.LblSortedBy = New System.Windows.Forms.Label()
        Me.LblPOId = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LBL_DGV_VENDOR_SUMMARY_ROWS = New System.Windows.Forms.Label()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Btn_Exp_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.TopPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.BtnCreateAndCopyPDF = New Infragistics.Win.Misc.UltraButton()
        Me.oDATE_FILTER_END = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.CHK_ENABLE_DATE_RANGE = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TB_DOC_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DGV_VENDOR_SUMMARY = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.VENDOR_SUMMARYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CHK_SUMMARY_BY_VENDOR = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CMBO_SITE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CHK_MERGE_PDF_FILES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_ALL_VENDORS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TB_NUMBER_OF_COPIES = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CHK_PRINT_HARD_COPIES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_SELECT_ALL_FILTERED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.CHKB_RESET_GRID_LAYOUT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.VENDORBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.oDATE_FILTER_START, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_PURCHASE_ORDERS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PURCHASE_ORDERSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.CHK_CANCELLED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CLOSED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FIRMED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_RELEASED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_VENDOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VENDORBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.ClientArea.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.oDATE_FILTER_END, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ENABLE_DATE_RANGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_DOC_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_VENDOR_SUMMARY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VENDOR_SUMMARYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SUMMARY_BY_VENDOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MERGE_PDF_FILES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ALL_VENDORS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VENDORBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Refresh_Document_List
        '
        Appearance5.Image = My.Resources.Resources.Refresh
        Me.Btn_Refresh_Document_List.Appearance = Appearance5
        Me.Btn_Refresh_Document_List.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Refresh_Document_List.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Refresh_Document_List.Location = New System.Drawing.Point(488, 49)
        Me.Btn_Refresh_Document_List.Name = "Btn_Refresh_Document_List"
        Me.Btn_Refresh_Document_List.Size = New System.Drawing.Size(126, 44)
        Me.Btn_Refresh_Document_List.TabIndex = 0
        Me.Btn_Refresh_Document_List.Text = "Refresh"
        '
        'oDATE_FILTER_START
        '
        Appearance19.TextHAlignAsString = "Center"
        Me.oDATE_FILTER_START.Appearance = Appearance19
        Me.oDATE_FILTER_START.DateButtons.Add(DateButton12)
        Me.oDATE_FILTER_START.Location = New System.Drawing.Point(162, 45)
        Me.oDATE_FILTER_START.Name = "oDATE_FILTER_START"
        Me.oDATE_FILTER_START.NonAutoSizeHeight = 21
        Me.oDATE_FILTER_START.Size = New System.Drawing.Size(88, 21)
        Me.oDATE_FILTER_START.TabIndex = 5
        '
        'DGV_PURCHASE_ORDERS
        '
        Me.DGV_PURCHASE_ORDERS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_PURCHASE_ORDERS.DataSource = Me.PURCHASE_ORDERSBindingSource
        Me.DGV_PURCHASE_ORDERS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn12.Header.Caption = "Vendor"
        UltraGridColumn12.Header.VisiblePosition = 3
        UltraGridColumn12.Width = 164
        UltraGridColumn15.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn15.Header.Caption = "PO"
        UltraGridColumn15.Header.VisiblePosition = 4
        UltraGridColumn15.Width = 104
        UltraGridColumn18.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance42.TextHAlignAsString = "Right"
        UltraGridColumn18.CellAppearance = Appearance42
        UltraGridColumn18.Header.Caption = "Order date"
        UltraGridColumn18.Header.VisiblePosition = 5
        UltraGridColumn18.Width = 111
        UltraGridColumn41.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn41.Header.Caption = "Buyer"
        UltraGridColumn41.Header.VisiblePosition = 13
        UltraGridColumn41.Width = 63
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn10.Header.Caption = "Ship Via"
        UltraGridColumn10.Header.VisiblePosition = 17
        UltraGridColumn10.Hidden = True
        UltraGridColumn10.Width = 63
        UltraGridColumn52.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance11.TextHAlignAsString = "Center"
        UltraGridColumn52.CellAppearance = Appearance11
        UltraGridColumn52.Header.Caption = "Status"
        UltraGridColumn52.Header.VisiblePosition = 16
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(41, Byte), Integer))
        Appearance17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(238, Byte), Integer))
        Appearance21.BackColor = System.Drawing.Color.Yellow
        Appearance21.ForeColor = System.Drawing.Color.Black
        Appearance29.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance29.ForeColor = System.Drawing.Color.Black
        Appearance30.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn52.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn52.Width = 67
        UltraGridColumn48.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn48.Header.Caption = "Currency"
        UltraGridColumn48.Header.VisiblePosition = 11
        UltraGridColumn48.Width = 68
        UltraGridColumn25.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn25.Header.Caption = "Email Address"
        UltraGridColumn25.Header.VisiblePosition = 18
        UltraGridColumn25.Width = 58
        UltraGridColumn60.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn60.Header.Caption = "Vendor Id"
        UltraGridColumn60.Header.VisiblePosition = 2
        UltraGridColumn60.Width = 69
        UltraGridColumn34.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
        UltraGridColumn34.Header.VisiblePosition = 19
        UltraGridColumn34.MaxWidth = 70
        UltraGridColumn34.MinWidth = 50
        UltraGridColumn34.Width = 62
        UltraGridColumn37.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn37.Header.Caption = "PO Promise Date"
        UltraGridColumn37.Header.VisiblePosition = 7
        UltraGridColumn37.Width = 126
        UltraGridColumn61.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn61.Header.Caption = "PO Create Date"
        UltraGridColumn61.Header.VisiblePosition = 6
        UltraGridColumn61.Hidden = True
        UltraGridColumn61.Width = 69
        UltraGridColumn14.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn14.Header.Caption = "PO Contact"
        UltraGridColumn14.Header.VisiblePosition = 14
        UltraGridColumn14.Hidden = True
        UltraGridColumn14.Width = 49
        UltraGridColumn17.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn17.Header.Caption = "PO Contact Phone"
        UltraGridColumn17.Header.VisiblePosition = 15
        UltraGridColumn17.Hidden = True
        UltraGridColumn17.Width = 43
        UltraGridColumn20.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn20.Header.Caption = "PO Desired Recv Date"
        UltraGridColumn20.Header.VisiblePosition = 9
        UltraGridColumn20.Hidden = True
        UltraGridColumn20.Width = 89
        UltraGridColumn40.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance4.TextHAlignAsString = "Right"
        UltraGridColumn40.CellAppearance = Appearance4
        UltraGridColumn40.Format = "C2"
        UltraGridColumn40.Header.Caption = "PO Amount"
        UltraGridColumn40.Header.VisiblePosition = 12
        UltraGridColumn40.Width = 100
        UltraGridColumn49.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn49.Header.Caption = "Printed Date"
        UltraGridColumn49.Header.VisiblePosition = 10
        UltraGridColumn49.Width = 97
        UltraGridColumn50.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn50.Header.Caption = "PO Promise Ship Date"
        UltraGridColumn50.Header.VisiblePosition = 8
        UltraGridColumn50.Hidden = True
        UltraGridColumn50.Width = 75
        UltraGridColumn55.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn55.Header.Caption = "PO UDF 1"
        UltraGridColumn55.Header.VisiblePosition = 20
        UltraGridColumn55.Hidden = True
        UltraGridColumn55.Width = 58
        UltraGridColumn54.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn54.Header.Caption = "PO UDF 2"
        UltraGridColumn54.Header.VisiblePosition = 21
        UltraGridColumn54.Hidden = True
        UltraGridColumn54.Width = 61
        UltraGridColumn69.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn69.Header.Caption = "PO UDF 3"
        UltraGridColumn69.Header.VisiblePosition = 22
        UltraGridColumn69.Hidden = True
        UltraGridColumn69.Width = 65
        UltraGridColumn62.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn62.Header.Caption = "PO UDF 4"
        UltraGridColumn62.Header.VisiblePosition = 23
        UltraGridColumn62.Hidden = True
        UltraGridColumn62.Width = 69
        UltraGridColumn63.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn63.Header.Caption = "PO UDF 5"
        UltraGridColumn63.Header.VisiblePosition = 24
        UltraGridColumn63.Hidden = True
        UltraGridColumn63.Width = 74
        UltraGridColumn64.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn64.Header.Caption = "PO UDF 6"
        UltraGridColumn64.Header.VisiblePosition = 25
        UltraGridColumn64.Hidden = True
        UltraGridColumn64.Width = 80
        UltraGridColumn65.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn65.Header.Caption = "PO UDF 7"
        UltraGridColumn65.Header.VisiblePosition = 26
        UltraGridColumn65.Hidden = True
        UltraGridColumn65.Width = 87
        UltraGridColumn66.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn66.Header.Caption = "PO UDF 8"
        UltraGridColumn66.Header.VisiblePosition = 27
        UltraGridColumn66.Hidden = True
        UltraGridColumn66.Width = 95
        UltraGridColumn67.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn67.Header.Caption = "PO UDF 9"
        UltraGridColumn67.Header.VisiblePosition = 28
        UltraGridColumn67.Hidden = True
        UltraGridColumn67.Width = 105
        UltraGridColumn68.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn68.Header.Caption = "PO UDF 10"
        UltraGridColumn68.Header.VisiblePosition = 29
        UltraGridColumn68.Hidden = True
        UltraGridColumn68.Width = 117
        UltraGridColumn53.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn53.Header.VisiblePosition = 0
        UltraGridColumn53.Hidden = True
        UltraGridColumn53.Width = 84
        UltraGridColumn56.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn56.Header.VisiblePosition = 1
        UltraGridColumn56.Hidden = True
        UltraGridColumn56.Width = 60
        UltraGridColumn51.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn51.Header.VisiblePosition = 30
        UltraGridColumn51.Hidden = True
        UltraGridColumn51.Width = 105
        UltraGridColumn70.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn70.Header.VisiblePosition = 31
        UltraGridColumn70.Hidden = True
        UltraGridColumn70.Width = 99
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn12, UltraGridColumn15, UltraGridColumn18, UltraGridColumn41, UltraGridColumn10, UltraGridColumn52, UltraGridColumn48, UltraGridColumn25, UltraGridColumn60, UltraGridColumn34, UltraGridColumn37, UltraGridColumn61, UltraGridColumn14, UltraGridColumn17, UltraGridColumn20, UltraGridColumn40, UltraGridColumn49, UltraGridColumn50, UltraGridColumn55, UltraGridColumn54, UltraGridColumn69, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn53, UltraGridColumn56, UltraGridColumn51, UltraGridColumn70})
        Me.DGV_PURCHASE_ORDERS.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_PURCHASE_ORDERS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_PURCHASE_ORDERS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_PURCHASE_ORDERS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_PURCHASE_ORDERS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        Me.DGV_PURCHASE_ORDERS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        Me.DGV_PURCHASE_ORDERS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.DGV_PURCHASE_ORDERS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_PURCHASE_ORDERS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_PURCHASE_ORDERS.Location = New System.Drawing.Point(12, 179)
        Me.DGV_PURCHASE_ORDERS.Name = "DGV_PURCHASE_ORDERS"
        Me.DGV_PURCHASE_ORDERS.Size = New System.Drawing.Size(1110, 176)
        Me.DGV_PURCHASE_ORDERS.TabIndex = 9
        Me.DGV_PURCHASE_ORDERS.Text = "Purchase Orders"
        Me.DGV_PURCHASE_ORDERS.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'PURCHASE_ORDERSBindingSource
        '
        Me.PURCHASE_ORDERSBindingSource.DataMember = "PURCHASE_ORDERS"
        Me.PURCHASE_ORDERSBindingSource.DataSource = Me.Ds
        '
        'Ds
        '
        Me.Ds.DataSetName = "Ds"
        Me.Ds.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Btn_Prepare_PDF_Files
        '
        Me.Btn_Prepare_PDF_Files.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.Image = My.Resources.Resources.Process
        Me.Btn_Prepare_PDF_Files.Appearance = Appearance6
        Me.Btn_Prepare_PDF_Files.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Prepare_PDF_Files.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Prepare_PDF_Files.Location = New System.Drawing.Point(965, 45)
        Me.Btn_Prepare_PDF_Files.Name = "Btn_Prepare_PDF_Files"
        Me.Btn_Prepare_PDF_Files.Size = New System.Drawing.Size(157, 44)
        Me.Btn_Prepare_PDF_Files.TabIndex = 10
        Me.Btn_Prepare_PDF_Files.Text = "Process Flagged Docs"
        '
        'LabelCurrentlyDoing
        '
        Me.LabelCurrentlyDoing.AutoSize = True
        Me.LabelCurrentlyDoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.150944!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCurrentlyDoing.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelCurrentlyDoing.Location = New System.Drawing.Point(817, 109)
        Me.LabelCurrentlyDoing.Name = "LabelCurrentlyDoing"
        Me.LabelCurrentlyDoing.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelCurrentlyDoing, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelCurrentlyDoing.TabIndex = 24
        Me.LabelCurrentlyDoing.Text = "-"
        '
        'LBL_DGV_PURCHASE_ORDERS_ROWS
        '
        Me.LBL_DGV_PURCHASE_ORDERS_ROWS.AutoSize = True
        Me.LBL_DGV_PURCHASE_ORDERS_ROWS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DGV_PURCHASE_ORDERS_ROWS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_DGV_PURCHASE_ORDERS_ROWS.ForeColor = System.Drawing.Color.Navy
        Me.LBL_DGV_PURCHASE_ORDERS_ROWS.Location = New System.Drawing.Point(17, 158)
        Me.LBL_DGV_PURCHASE_ORDERS_ROWS.Name = "LBL_DGV_PURCHASE_ORDERS_ROWS"
        Me.LBL_DGV_PURCHASE_ORDERS_ROWS.Size = New System.Drawing.Size(84, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_DGV_PURCHASE_ORDERS_ROWS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_DGV_PURCHASE_ORDERS_ROWS.TabIndex = 25
        Me.LBL_DGV_PURCHASE_ORDERS_ROWS.Text = "Number of rows:"
        '
        'TB_PDF_FOLDER_HYPERLINK
        '
        Me.TB_PDF_FOLDER_HYPERLINK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance14.FontData.UnderlineAsString = "True"
        Appearance14.ForeColor = System.Drawing.Color.Blue
        Me.TB_PDF_FOLDER_HYPERLINK.Appearance = Appearance14
        Me.TB_PDF_FOLDER_HYPERLINK.Location = New System.Drawing.Point(663, 150)
        Me.TB_PDF_FOLDER_HYPERLINK.Name = "TB_PDF_FOLDER_HYPERLINK"
        Me.TB_PDF_FOLDER_HYPERLINK.Size = New System.Drawing.Size(428, 21)
        Me.TB_PDF_FOLDER_HYPERLINK.TabIndex = 26
        '
        'LabelHyperlink
        '
        Me.LabelHyperlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHyperlink.AutoSize = True
        Me.LabelHyperlink.Location = New System.Drawing.Point(594, 154)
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
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = My.MySettings.Default.GeneratePOAckAndAttachToEmail
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "GeneratePOAckAndAttachToEmail", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Location = New System.Drawing.Point(629, 47)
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
        Me.ReportViewer1.Location = New System.Drawing.Point(8, 6)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Remote
        Me.ReportViewer1.ServerReport.BearerToken = Nothing
        Me.ReportViewer1.ServerReport.ReportServerUrl = New System.Uri("", System.UriKind.Relative)
        Me.ReportViewer1.Size = New System.Drawing.Size(1114, 273)
        Me.ReportViewer1.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(111, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Vendor:"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BorderStyle = CType(13, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.UltraGroupBox1.Controls.Add(Me.CHK_CANCELLED)
        Me.UltraGroupBox1.Controls.Add(Me.CHK_CLOSED)
        Me.UltraGroupBox1.Controls.Add(Me.CHK_FIRMED)
        Me.UltraGroupBox1.Controls.Add(Me.CHK_RELEASED)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(384, 40)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(98, 103)
        Me.UltraGroupBox1.TabIndex = 31
        Me.UltraGroupBox1.Text = "Status"
        '
        'CHK_CANCELLED
        '
        Me.CHK_CANCELLED.Location = New System.Drawing.Point(10, 79)
        Me.CHK_CANCELLED.Name = "CHK_CANCELLED"
        Me.CHK_CANCELLED.Size = New System.Drawing.Size(84, 20)
        Me.CHK_CANCELLED.TabIndex = 3
        Me.CHK_CANCELLED.Text = "Cancelled"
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
        'CMBO_VENDOR
        '
        Me.CMBO_VENDOR.DataSource = Me.VENDORBindingSource1
        UltraGridColumn1.Header.Caption = "Vendor Id"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn2.Header.Caption = "Name"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2})
        Me.CMBO_VENDOR.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.CMBO_VENDOR.DisplayMember = "VendorName"
        Me.CMBO_VENDOR.Location = New System.Drawing.Point(162, 72)
        Me.CMBO_VENDOR.Name = "CMBO_VENDOR"
        Me.CMBO_VENDOR.Size = New System.Drawing.Size(207, 22)
        Me.CMBO_VENDOR.TabIndex = 31
        Me.CMBO_VENDOR.ValueMember = "ID"
        '
        'VENDORBindingSource1
        '
        Me.VENDORBindingSource1.DataMember = "VENDOR"
        Me.VENDORBindingSource1.DataSource = Me.Ds
        '
        'LblTitle
        '
        Me.LblTitle.AutoSize = True
        Me.LblTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitle.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblTitle.Location = New System.Drawing.Point(11, 7)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(168, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblTitle, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblTitle.TabIndex = 37
        Me.LblTitle.Text = "Purchase Orders"
        '
        'LBL_Number_of_Copies
        '
        Me.LBL_Number_of_Copies.AutoSize = True
        Me.LBL_Number_of_Copies.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Number_of_Copies.Location = New System.Drawing.Point(741, 68)
        Me.LBL_Number_of_Copies.Name = "LBL_Number_of_Copies"
        Me.LBL_Number_of_Copies.Size = New System.Drawing.Size(49, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_Number_of_Copies, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_Number_of_Copies.TabIndex = 117
        Me.LBL_Number_of_Copies.Text = "Copies#:"
        '
        'LabelEmailSource
        '
        Me.LabelEmailSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelEmailSource.AutoSize = True
        Me.LabelEmailSource.BackColor = System.Drawing.Color.Transparent
        Me.LabelEmailSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEmailSource.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelEmailSource.Location = New System.Drawing.Point(6, 288)
        Me.LabelEmailSource.Name = "LabelEmailSource"
        Me.LabelEmailSource.Size = New System.Drawing.Size(281, 12)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelEmailSource, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelEmailSource.TabIndex = 34
        Me.LabelEmailSource.Text = "Email addresses are taken from the correspondent Purchase Orders"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.TORSATRA365_Logo_Apps
        Me.PictureBox1.Location = New System.Drawing.Point(495, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 121
        Me.PictureBox1.TabStop = False
        '
        'LabelSite
        '
        Me.LabelSite.AutoSize = True
        Me.LabelSite.Location = New System.Drawing.Point(114, 132)
        Me.LabelSite.Name = "LabelSite"
        Me.LabelSite.Size = New System.Drawing.Size(40, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelSite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelSite.TabIndex = 123
        Me.LabelSite.Text = "Site Id:"
        Me.LabelSite.Visible = False
        '
        'LblSortedBy
        '
        Me.LblSortedBy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblSortedBy.AutoSize = True
        Me.LblSortedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSortedBy.Location = New System.Drawing.Point(385, 287)
        Me.LblSortedBy.Name = "LblSortedBy"
        Me.LblSortedBy.Size = New System.Drawing.Size(376, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblSortedBy, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblSortedBy.TabIndex = 36
        Me.LblSortedBy.Text = "Click on column's title for sorting (the column will be highlighted)."
        '
        'LblPOId
        '
        Me.LblPOId.AutoSize = True
        Me.LblPOId.BackColor = System.Drawing.Color.Transparent
        Me.LblPOId.Location = New System.Drawing.Point(114, 104)
        Me.LblPOId.Name = "LblPOId"
        Me.LblPOId.Size = New System.Drawing.Size(37, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblPOId, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblPOId.TabIndex = 128
        Me.LblPOId.Text = "PO Id:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(254, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 131
        Me.Label4.Text = "To:"
        '
        'LBL_DGV_VENDOR_SUMMARY_ROWS
        '
        Me.LBL_DGV_VENDOR_SUMMARY_ROWS.AutoSize = True
        Me.LBL_DGV_VENDOR_SUMMARY_ROWS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DGV_VENDOR_SUMMARY_ROWS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_DGV_VENDOR_SUMMARY_ROWS.ForeColor = System.Drawing.Color.Navy
        Me.LBL_DGV_VENDOR_SUMMARY_ROWS.Location = New System.Drawing.Point(178, 158)
        Me.LBL_DGV_VENDOR_SUMMARY_ROWS.Name = "LBL_DGV_VENDOR_SUMMARY_ROWS"
        Me.LBL_DGV_VENDOR_SUMMARY_ROWS.Size = New System.Drawing.Size(84, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_DGV_VENDOR_SUMMARY_ROWS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_DGV_VENDOR_SUMMARY_ROWS.TabIndex = 132
        Me.LBL_DGV_VENDOR_SUMMARY_ROWS.Text = "Number of rows:"
        '
        'LineShape1
        '
        Me.LineShape1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 10
        Me.LineShape1.X2 = 1124
        Me.LineShape1.Y1 = 35
        Me.LineShape1.Y2 = 35
        '
        'Btn_Exp_Excel
        '
        Me.Btn_Exp_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel.Appearance = Appearance13
        Me.Btn_Exp_Excel.Location = New System.Drawing.Point(1097, 148)
        Me.Btn_Exp_Excel.Name = "Btn_Exp_Excel"
        Me.Btn_Exp_Excel.Size = New System.Drawing.Size(25, 25)
        Me.Btn_Exp_Excel.TabIndex = 43
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "PO_SPLITTER_LOC", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = My.MySettings.Default.PO_SPLITTER_LOC
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 0
        Me.UltraSplitter1.Size = New System.Drawing.Size(1134, 6)
        Me.UltraSplitter1.TabIndex = 113
        '
        'TopPanel
        '
        '
        'TopPanel.ClientArea
        '
        Me.TopPanel.ClientArea.Controls.Add(Me.BtnCreateAndCopyPDF)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_DGV_VENDOR_SUMMARY_ROWS)
        Me.TopPanel.ClientArea.Controls.Add(Me.oDATE_FILTER_START)
        Me.TopPanel.ClientArea.Controls.Add(Me.oDATE_FILTER_END)
        Me.TopPanel.ClientArea.Controls.Add(Me.DGV_PURCHASE_ORDERS)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label4)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_ENABLE_DATE_RANGE)
        Me.TopPanel.ClientArea.Controls.Add(Me.LblPOId)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_DOC_ID)
        Me.TopPanel.ClientArea.Controls.Add(Me.DGV_VENDOR_SUMMARY)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_SUMMARY_BY_VENDOR)
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_SITE)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelSite)
        Me.TopPanel.ClientArea.Controls.Add(Me.PictureBox1)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_MERGE_PDF_FILES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_ALL_VENDORS)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_Number_of_Copies)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_NUMBER_OF_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_PRINT_HARD_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_SELECT_ALL_FILTERED)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelCurrentlyDoing)
        Me.TopPanel.ClientArea.Controls.Add(Me.LblTitle)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_DGV_PURCHASE_ORDERS_ROWS)
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_VENDOR)
        Me.TopPanel.ClientArea.Controls.Add(Me.UltraGroupBox1)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Exp_Excel)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label3)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_PDF_FOLDER_HYPERLINK)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelHyperlink)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Refresh_Document_List)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Prepare_PDF_Files)
        Me.TopPanel.ClientArea.Controls.Add(Me.ShapeContainer2)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1134, 361)
        Me.TopPanel.TabIndex = 114
        '
        'BtnCreateAndCopyPDF
        '
        Me.BtnCreateAndCopyPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.Image = My.Resources.Resources.Pdf2
        Me.BtnCreateAndCopyPDF.Appearance = Appearance10
        Me.BtnCreateAndCopyPDF.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCreateAndCopyPDF.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnCreateAndCopyPDF.Location = New System.Drawing.Point(965, 95)
        Me.BtnCreateAndCopyPDF.Name = "BtnCreateAndCopyPDF"
        Me.BtnCreateAndCopyPDF.Size = New System.Drawing.Size(157, 44)
        Me.BtnCreateAndCopyPDF.TabIndex = 133
        Me.BtnCreateAndCopyPDF.Text = "Create && Copy PDF"
        '
        'oDATE_FILTER_END
        '
        Appearance16.TextHAlignAsString = "Center"
        Me.oDATE_FILTER_END.Appearance = Appearance16
        Me.oDATE_FILTER_END.DateButtons.Add(DateButton10)
        Me.oDATE_FILTER_END.Location = New System.Drawing.Point(281, 45)
        Me.oDATE_FILTER_END.Name = "oDATE_FILTER_END"
        Me.oDATE_FILTER_END.NonAutoSizeHeight = 21
        Me.oDATE_FILTER_END.Size = New System.Drawing.Size(88, 21)
        Me.oDATE_FILTER_END.TabIndex = 129
        '
        'CHK_ENABLE_DATE_RANGE
        '
        Appearance18.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance18.FontData.UnderlineAsString = "True"
        Appearance18.ForeColor = System.Drawing.Color.Blue
        Appearance18.TextHAlignAsString = "Right"
        Me.CHK_ENABLE_DATE_RANGE.Appearance = Appearance18
        Me.CHK_ENABLE_DATE_RANGE.Checked = My.MySettings.Default.PoEnableDateRange
        Appearance1.BorderColor = System.Drawing.Color.Transparent
        Me.CHK_ENABLE_DATE_RANGE.CheckedAppearance = Appearance1
        Me.CHK_ENABLE_DATE_RANGE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CHK_ENABLE_DATE_RANGE.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "PoEnableDateRange", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Appearance2.BorderColor = System.Drawing.Color.Transparent
        Me.CHK_ENABLE_DATE_RANGE.IndeterminateAppearance = Appearance2
        Me.CHK_ENABLE_DATE_RANGE.Location = New System.Drawing.Point(12, 45)
        Me.CHK_ENABLE_DATE_RANGE.Name = "CHK_ENABLE_DATE_RANGE"
        Me.CHK_ENABLE_DATE_RANGE.Size = New System.Drawing.Size(144, 20)
        Me.CHK_ENABLE_DATE_RANGE.Style = CType(2, Infragistics.Win.EditCheckStyle)
        Me.CHK_ENABLE_DATE_RANGE.TabIndex = 130
        Me.CHK_ENABLE_DATE_RANGE.Text = "Order Date from:"
        Me.CHK_ENABLE_DATE_RANGE.ThreeState = True
        '
        'TB_DOC_ID
        '
        Me.TB_DOC_ID.Location = New System.Drawing.Point(162, 100)
        Me.TB_DOC_ID.Name = "TB_DOC_ID"
        Me.TB_DOC_ID.Size = New System.Drawing.Size(207, 21)
        Me.TB_DOC_ID.TabIndex = 127
        '
        'DGV_VENDOR_SUMMARY
        '
        Me.DGV_VENDOR_SUMMARY.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_VENDOR_SUMMARY.DataSource = Me.VENDOR_SUMMARYBindingSource
        Me.DGV_VENDOR_SUMMARY.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn71.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn71.Header.VisiblePosition = 0
        UltraGridColumn71.Width = 164
        UltraGridColumn72.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn72.Header.VisiblePosition = 1
        UltraGridColumn72.Width = 171
        UltraGridColumn73.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn73.Header.VisiblePosition = 2
        UltraGridColumn73.Width = 159
        UltraGridColumn74.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn74.Header.VisiblePosition = 3
        UltraGridColumn74.Width = 164
        UltraGridColumn75.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn75.Header.VisiblePosition = 4
        UltraGridColumn75.Width = 165
        UltraGridColumn76.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance20.TextHAlignAsString = "Right"
        UltraGridColumn76.CellAppearance = Appearance20
        UltraGridColumn76.Header.VisiblePosition = 5
        UltraGridColumn76.Width = 128
        UltraGridColumn77.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn77.Header.VisiblePosition = 6
        UltraGridColumn77.Width = 92
        UltraGridColumn78.Header.VisiblePosition = 7
        UltraGridColumn78.Width = 46
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn71, UltraGridColumn72, UltraGridColumn73, UltraGridColumn74, UltraGridColumn75, UltraGridColumn76, UltraGridColumn77, UltraGridColumn78})
        Me.DGV_VENDOR_SUMMARY.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.DGV_VENDOR_SUMMARY.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_VENDOR_SUMMARY.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_VENDOR_SUMMARY.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        Me.DGV_VENDOR_SUMMARY.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        Me.DGV_VENDOR_SUMMARY.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        Me.DGV_VENDOR_SUMMARY.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.DGV_VENDOR_SUMMARY.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_VENDOR_SUMMARY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_VENDOR_SUMMARY.Location = New System.Drawing.Point(12, 179)
        Me.DGV_VENDOR_SUMMARY.Name = "DGV_VENDOR_SUMMARY"
        Me.DGV_VENDOR_SUMMARY.Size = New System.Drawing.Size(1110, 176)
        Me.DGV_VENDOR_SUMMARY.TabIndex = 126
        Me.DGV_VENDOR_SUMMARY.Text = "Purchase Orders"
        Me.DGV_VENDOR_SUMMARY.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'VENDOR_SUMMARYBindingSource
        '
        Me.VENDOR_SUMMARYBindingSource.DataMember = "VENDOR_SUMMARY"
        Me.VENDOR_SUMMARYBindingSource.DataSource = Me.Ds
        '
        'CHK_SUMMARY_BY_VENDOR
        '
        Me.CHK_SUMMARY_BY_VENDOR.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SUMMARY_BY_VENDOR.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SUMMARY_BY_VENDOR.Checked = My.MySettings.Default.VendorSummary
        Me.CHK_SUMMARY_BY_VENDOR.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "VendorSummary", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SUMMARY_BY_VENDOR.Location = New System.Drawing.Point(256, 11)
        Me.CHK_SUMMARY_BY_VENDOR.Name = "CHK_SUMMARY_BY_VENDOR"
        Me.CHK_SUMMARY_BY_VENDOR.Size = New System.Drawing.Size(119, 20)
        Me.CHK_SUMMARY_BY_VENDOR.TabIndex = 125
        Me.CHK_SUMMARY_BY_VENDOR.Text = "Vendor Summary"
        '
        'CMBO_SITE
        '
        Me.CMBO_SITE.DropDownStyle = CType(1, Infragistics.Win.DropDownStyle)
        Me.CMBO_SITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_SITE.Location = New System.Drawing.Point(162, 127)
        Me.CMBO_SITE.Name = "CMBO_SITE"
        Me.CMBO_SITE.Size = New System.Drawing.Size(207, 21)
        Me.CMBO_SITE.TabIndex = 124
        Me.CMBO_SITE.Visible = False
        '
        'CHK_MERGE_PDF_FILES
        '
        Me.CHK_MERGE_PDF_FILES.AutoSize = True
        Me.CHK_MERGE_PDF_FILES.BackColor = System.Drawing.Color.Transparent
        Me.CHK_MERGE_PDF_FILES.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_MERGE_PDF_FILES.Location = New System.Drawing.Point(820, 86)
        Me.CHK_MERGE_PDF_FILES.Name = "CHK_MERGE_PDF_FILES"
        Me.CHK_MERGE_PDF_FILES.Size = New System.Drawing.Size(87, 17)
        Me.CHK_MERGE_PDF_FILES.TabIndex = 120
        Me.CHK_MERGE_PDF_FILES.Text = "Merge PDF's"
        Me.CHK_MERGE_PDF_FILES.Visible = False
        '
        'CHK_CONSOLIDATE_EMAILS_BY_VENDOR
        '
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.AutoSize = True
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.BackColor = System.Drawing.Color.Transparent
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Checked = My.MySettings.Default.ConsolidateEmailsByVendor
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ConsolidateEmailsByVendor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Location = New System.Drawing.Point(629, 86)
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Name = "CHK_CONSOLIDATE_EMAILS_BY_VENDOR"
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Size = New System.Drawing.Size(176, 17)
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.TabIndex = 119
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Text = "Consolidate Emails by  Vendor"
        '
        'CHK_ALL_VENDORS
        '
        Me.CHK_ALL_VENDORS.BackColor = System.Drawing.Color.Transparent
        Me.CHK_ALL_VENDORS.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_ALL_VENDORS.Checked = My.MySettings.Default.AllCustomersCOAck
        Me.CHK_ALL_VENDORS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AllCustomersCOAck", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_ALL_VENDORS.Location = New System.Drawing.Point(68, 73)
        Me.CHK_ALL_VENDORS.Name = "CHK_ALL_VENDORS"
        Me.CHK_ALL_VENDORS.Size = New System.Drawing.Size(42, 20)
        Me.CHK_ALL_VENDORS.TabIndex = 118
        Me.CHK_ALL_VENDORS.Text = "Any"
        '
        'TB_NUMBER_OF_COPIES
        '
        Appearance33.TextHAlignAsString = "Center"
        Me.TB_NUMBER_OF_COPIES.Appearance = Appearance33
        Me.TB_NUMBER_OF_COPIES.AutoSize = False
        Me.TB_NUMBER_OF_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "InvoiceNumberOfCopies", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TB_NUMBER_OF_COPIES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NUMBER_OF_COPIES.Location = New System.Drawing.Point(796, 66)
        Me.TB_NUMBER_OF_COPIES.Name = "TB_NUMBER_OF_COPIES"
        Me.TB_NUMBER_OF_COPIES.Size = New System.Drawing.Size(25, 17)
        Me.TB_NUMBER_OF_COPIES.TabIndex = 116
        Me.TB_NUMBER_OF_COPIES.Text = My.MySettings.Default.InvoiceNumberOfCopies
        '
        'CHK_PRINT_HARD_COPIES
        '
        Me.CHK_PRINT_HARD_COPIES.AutoSize = True
        Me.CHK_PRINT_HARD_COPIES.BackColor = System.Drawing.Color.Transparent
        Me.CHK_PRINT_HARD_COPIES.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_PRINT_HARD_COPIES.Checked = My.MySettings.Default.PrintHardCopiesPO
        Me.CHK_PRINT_HARD_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "PrintHardCopiesPO", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_PRINT_HARD_COPIES.Location = New System.Drawing.Point(629, 67)
        Me.CHK_PRINT_HARD_COPIES.Name = "CHK_PRINT_HARD_COPIES"
        Me.CHK_PRINT_HARD_COPIES.Size = New System.Drawing.Size(106, 17)
        Me.CHK_PRINT_HARD_COPIES.TabIndex = 115
        Me.CHK_PRINT_HARD_COPIES.Text = "Print hard copies"
        '
        'CHK_SELECT_ALL_FILTERED
        '
        Me.CHK_SELECT_ALL_FILTERED.AutoSize = True
        Me.CHK_SELECT_ALL_FILTERED.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.Location = New System.Drawing.Point(629, 105)
        Me.CHK_SELECT_ALL_FILTERED.Name = "CHK_SELECT_ALL_FILTERED"
        Me.CHK_SELECT_ALL_FILTERED.Size = New System.Drawing.Size(131, 17)
        Me.CHK_SELECT_ALL_FILTERED.TabIndex = 114
        Me.CHK_SELECT_ALL_FILTERED.Text = "Select all filtered rows"
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer2.Size = New System.Drawing.Size(1134, 361)
        Me.ShapeContainer2.TabIndex = 113
        Me.ShapeContainer2.TabStop = False
        '
        'UltraPanel2
        '
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.LblSortedBy)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CHKB_RESET_GRID_LAYOUT)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.LabelEmailSource)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.ReportViewer1)
        Me.UltraPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel2.Location = New System.Drawing.Point(0, 367)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(1134, 309)
        Me.UltraPanel2.TabIndex = 115
        '
        'CHKB_RESET_GRID_LAYOUT
        '
        Me.CHKB_RESET_GRID_LAYOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance36.FontData.SizeInPoints = 7.0!
        Appearance36.TextHAlignAsString = "Right"
        Me.CHKB_RESET_GRID_LAYOUT.Appearance = Appearance36
        Me.CHKB_RESET_GRID_LAYOUT.BackColor = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHKB_RESET_GRID_LAYOUT.Location = New System.Drawing.Point(989, 285)
        Me.CHKB_RESET_GRID_LAYOUT.Name = "CHKB_RESET_GRID_LAYOUT"
        Me.CHKB_RESET_GRID_LAYOUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKB_RESET_GRID_LAYOUT.Size = New System.Drawing.Size(133, 18)
        Me.CHKB_RESET_GRID_LAYOUT.TabIndex = 35
        Me.CHKB_RESET_GRID_LAYOUT.Text = "Reset columns \ position"
        '
        'VENDORBindingSource
        '
        Me.VENDORBindingSource.DataMember = "VENDOR"
        Me.VENDORBindingSource.DataSource = Me.Ds
        '
        'F_04_PO_Ack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1134, 676)
        Me.Controls.Add(Me.UltraPanel2)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.TopPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1150, 500)
        Me.Name = "F_04_PO_Ack"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Purchase Orders"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.oDATE_FILTER_START, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_PURCHASE_ORDERS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PURCHASE_ORDERSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.CHK_CANCELLED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CLOSED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FIRMED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_RELEASED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_VENDOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VENDORBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ClientArea.ResumeLayout(False)
        Me.TopPanel.ClientArea.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        CType(Me.oDATE_FILTER_END, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ENABLE_DATE_RANGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_DOC_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_VENDOR_SUMMARY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VENDOR_SUMMARYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SUMMARY_BY_VENDOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MERGE_PDF_FILES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ALL_VENDORS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ClientArea.PerformLayout()
        Me.UltraPanel2.ResumeLayout(False)
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VENDORBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
