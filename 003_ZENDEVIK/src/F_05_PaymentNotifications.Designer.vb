<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_05_PaymentNotifications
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
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton2 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("PAYMENTS", -1)
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BANK_ACCOUNT_ID")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_DATE")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_NO")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VENDOR_ID")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VendorName")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChequeAmount")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Currency_Symbol")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MEMO")
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("emailAddress")
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Flag")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CONTROL_NO")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYMENT_FILENAME")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Contains, "EFT1", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Contains, "EFT2", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Contains, "IAT", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Contains, "ACH", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance31, Appearance32, Appearance33, Appearance34})
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYMENT_METHOD")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "C", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "F", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance36, Appearance37})
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VendorStandardEntryClassCode")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("BANK_ACCOUNT", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_05_PaymentNotifications))
        Me.Btn_Refresh_Document_List = New Infragistics.Win.Misc.UltraButton()
        Me.oDATE_FILTER = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.DGV_PAYMENT = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PAYMENTSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CMBO_BANK_ACC = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.BANKACCOUNTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BANK_ACCOUNTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LBL_Number_of_Copies = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Btn_Exp_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.TopPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.CHK_FilterValidFileNamesOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_MERGE_PDF_FILES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TB_NUMBER_OF_COPIES = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CHK_PRINT_HARD_COPIES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_SELECT_ALL_FILTERED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.CHKB_RESET_GRID_LAYOUT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.VENDORBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.TableAdapterManager = New ZENDEVIK.DsTableAdapters.TableAdapterManager()
        Me.BANK_ACCOUNTTableAdapter = New ZENDEVIK.DsTableAdapters.BANK_ACCOUNTTableAdapter()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.oDATE_FILTER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_PAYMENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PAYMENTSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_BANK_ACC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BANKACCOUNTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BANK_ACCOUNTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.ClientArea.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.CHK_FilterValidFileNamesOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MERGE_PDF_FILES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VENDORBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Refresh_Document_List
        '
        Appearance21.Image = Global.ZENDEVIK.My.Resources.Resources.Refresh
        Me.Btn_Refresh_Document_List.Appearance = Appearance21
        Me.Btn_Refresh_Document_List.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Refresh_Document_List.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Refresh_Document_List.Location = New System.Drawing.Point(325, 45)
        Me.Btn_Refresh_Document_List.Name = "Btn_Refresh_Document_List"
        Me.Btn_Refresh_Document_List.Size = New System.Drawing.Size(126, 49)
        Me.Btn_Refresh_Document_List.TabIndex = 0
        Me.Btn_Refresh_Document_List.Text = "Refresh"
        '
        'oDATE_FILTER
        '
        Appearance22.TextHAlignAsString = "Center"
        Me.oDATE_FILTER.Appearance = Appearance22
        Me.oDATE_FILTER.DateButtons.Add(DateButton2)
        Me.oDATE_FILTER.Location = New System.Drawing.Point(163, 45)
        Me.oDATE_FILTER.Name = "oDATE_FILTER"
        Me.oDATE_FILTER.NonAutoSizeHeight = 21
        Me.oDATE_FILTER.Size = New System.Drawing.Size(156, 21)
        Me.oDATE_FILTER.TabIndex = 5
        '
        'DGV_PAYMENT
        '
        Me.DGV_PAYMENT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top _
            Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_PAYMENT.DataSource = Me.PAYMENTSBindingSource
        Me.DGV_PAYMENT.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn37.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn37.Header.Caption = "Bank Acc"
        UltraGridColumn37.Header.VisiblePosition = 0
        UltraGridColumn37.Hidden = True
        UltraGridColumn37.Width = 91
        UltraGridColumn38.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn38.Header.Caption = "Check Date"
        UltraGridColumn38.Header.VisiblePosition = 1
        UltraGridColumn38.Width = 94
        UltraGridColumn39.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance23.TextHAlignAsString = "Right"
        UltraGridColumn39.CellAppearance = Appearance23
        UltraGridColumn39.Header.Caption = "Check No"
        UltraGridColumn39.Header.VisiblePosition = 3
        UltraGridColumn39.Width = 78
        UltraGridColumn40.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn40.Header.Caption = "Vendor Id"
        UltraGridColumn40.Header.VisiblePosition = 5
        UltraGridColumn40.Width = 71
        UltraGridColumn41.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn41.Header.Caption = "Vendor Name"
        UltraGridColumn41.Header.VisiblePosition = 6
        UltraGridColumn41.Width = 105
        UltraGridColumn42.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance24.TextHAlignAsString = "Right"
        UltraGridColumn42.CellAppearance = Appearance24
        UltraGridColumn42.Format = "C2"
        UltraGridColumn42.Header.Caption = "Amount ($)"
        UltraGridColumn42.Header.VisiblePosition = 11
        UltraGridColumn42.Width = 90
        UltraGridColumn43.Header.VisiblePosition = 4
        UltraGridColumn43.Hidden = True
        UltraGridColumn43.Width = 105
        UltraGridColumn44.Header.VisiblePosition = 7
        UltraGridColumn44.Width = 115
        UltraGridColumn45.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn45.Header.Caption = "Memo"
        UltraGridColumn45.Header.VisiblePosition = 12
        UltraGridColumn45.Hidden = True
        UltraGridColumn45.Width = 99
        UltraGridColumn46.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn46.Header.Caption = "Email Address"
        UltraGridColumn46.Header.VisiblePosition = 13
        UltraGridColumn46.Width = 152
        UltraGridColumn47.Header.VisiblePosition = 14
        UltraGridColumn47.Width = 40
        UltraGridColumn48.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance25.TextHAlignAsString = "Right"
        UltraGridColumn48.CellAppearance = Appearance25
        UltraGridColumn48.Header.Caption = "Control No"
        UltraGridColumn48.Header.VisiblePosition = 2
        UltraGridColumn48.Width = 81
        UltraGridColumn49.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn49.Header.Caption = "File Name"
        UltraGridColumn49.Header.VisiblePosition = 9
        Appearance31.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance32.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance34.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn49.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn49.Width = 130
        UltraGridColumn50.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance35.TextHAlignAsString = "Center"
        UltraGridColumn50.CellAppearance = Appearance35
        UltraGridColumn50.Header.Caption = "Pay Method"
        UltraGridColumn50.Header.VisiblePosition = 8
        Appearance36.BackColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(41, Byte), Integer))
        Appearance36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(238, Byte), Integer))
        Appearance37.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        UltraGridColumn50.ValueBasedAppearance = ConditionValueAppearance2
        UltraGridColumn50.Width = 86
        UltraGridColumn51.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn51.Header.Caption = "Vendor Filter"
        UltraGridColumn51.Header.VisiblePosition = 10
        UltraGridColumn51.Hidden = True
        UltraGridColumn51.Width = 83
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51})
        Me.DGV_PAYMENT.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_PAYMENT.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_PAYMENT.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_PAYMENT.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_PAYMENT.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_PAYMENT.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_PAYMENT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_PAYMENT.Location = New System.Drawing.Point(12, 161)
        Me.DGV_PAYMENT.Name = "DGV_PAYMENT"
        Me.DGV_PAYMENT.Size = New System.Drawing.Size(1063, 166)
        Me.DGV_PAYMENT.TabIndex = 9
        Me.DGV_PAYMENT.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'PAYMENTSBindingSource
        '
        Me.PAYMENTSBindingSource.DataMember = "PAYMENTS"
        Me.PAYMENTSBindingSource.DataSource = Me.Ds
        '
        'Ds
        '
        Me.Ds.DataSetName = "Ds"
        Me.Ds.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Btn_Prepare_PDF_Files
        '
        Me.Btn_Prepare_PDF_Files.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance38.Image = Global.ZENDEVIK.My.Resources.Resources.Process
        Me.Btn_Prepare_PDF_Files.Appearance = Appearance38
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
        Me.Label1.Location = New System.Drawing.Point(10, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Check Date (= or later than):"
        '
        'LabelCurrentlyDoing
        '
        Me.LabelCurrentlyDoing.AutoSize = True
        Me.LabelCurrentlyDoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.150944!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCurrentlyDoing.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelCurrentlyDoing.Location = New System.Drawing.Point(17, 122)
        Me.LabelCurrentlyDoing.Name = "LabelCurrentlyDoing"
        Me.LabelCurrentlyDoing.Size = New System.Drawing.Size(11, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelCurrentlyDoing, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.LabelCurrentlyDoing.TabIndex = 24
        Me.LabelCurrentlyDoing.Text = "-"
        '
        'LBL_TOT_ROWS_DGV
        '
        Me.LBL_TOT_ROWS_DGV.AutoSize = True
        Me.LBL_TOT_ROWS_DGV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TOT_ROWS_DGV.ForeColor = System.Drawing.Color.Navy
        Me.LBL_TOT_ROWS_DGV.Location = New System.Drawing.Point(13, 142)
        Me.LBL_TOT_ROWS_DGV.Name = "LBL_TOT_ROWS_DGV"
        Me.LBL_TOT_ROWS_DGV.Size = New System.Drawing.Size(84, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TOT_ROWS_DGV, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.LBL_TOT_ROWS_DGV.TabIndex = 25
        Me.LBL_TOT_ROWS_DGV.Text = "Number of rows:"
        '
        'TB_PDF_FOLDER_HYPERLINK
        '
        Me.TB_PDF_FOLDER_HYPERLINK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance39.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance39.FontData.UnderlineAsString = "True"
        Appearance39.ForeColor = System.Drawing.Color.Blue
        Me.TB_PDF_FOLDER_HYPERLINK.Appearance = Appearance39
        Me.TB_PDF_FOLDER_HYPERLINK.Location = New System.Drawing.Point(613, 133)
        Me.TB_PDF_FOLDER_HYPERLINK.Name = "TB_PDF_FOLDER_HYPERLINK"
        Me.TB_PDF_FOLDER_HYPERLINK.Size = New System.Drawing.Size(428, 21)
        Me.TB_PDF_FOLDER_HYPERLINK.TabIndex = 26
        '
        'LabelHyperlink
        '
        Me.LabelHyperlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHyperlink.AutoSize = True
        Me.LabelHyperlink.Location = New System.Drawing.Point(544, 137)
        Me.LabelHyperlink.Name = "LabelHyperlink"
        Me.LabelHyperlink.Size = New System.Drawing.Size(63, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelHyperlink, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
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
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = Global.ZENDEVIK.My.MySettings.Default.GeneratePOAckAndAttachToEmail
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.ZENDEVIK.My.MySettings.Default, "GeneratePOAckAndAttachToEmail", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Location = New System.Drawing.Point(465, 47)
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
        Me.ReportViewer1.Size = New System.Drawing.Size(1064, 287)
        Me.ReportViewer1.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(75, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Bank Account:"
        '
        'CMBO_BANK_ACC
        '
        Me.CMBO_BANK_ACC.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.CMBO_BANK_ACC.DataSource = Me.BANKACCOUNTBindingSource
        UltraGridColumn1.Header.Caption = "Id"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 76
        UltraGridColumn2.Header.Caption = "Description"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 129
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2})
        Me.CMBO_BANK_ACC.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.CMBO_BANK_ACC.DisplayMember = "DESCRIPTION"
        Me.CMBO_BANK_ACC.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2013
        Me.CMBO_BANK_ACC.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.CMBO_BANK_ACC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_BANK_ACC.Location = New System.Drawing.Point(163, 72)
        Me.CMBO_BANK_ACC.Name = "CMBO_BANK_ACC"
        Me.CMBO_BANK_ACC.Size = New System.Drawing.Size(156, 22)
        Me.CMBO_BANK_ACC.TabIndex = 31
        Me.CMBO_BANK_ACC.ValueMember = "ID"
        '
        'BANKACCOUNTBindingSource
        '
        Me.BANKACCOUNTBindingSource.DataMember = "BANK_ACCOUNT"
        Me.BANKACCOUNTBindingSource.DataSource = Me.BANK_ACCOUNTBindingSource
        '
        'BANK_ACCOUNTBindingSource
        '
        Me.BANK_ACCOUNTBindingSource.DataSource = Me.Ds
        Me.BANK_ACCOUNTBindingSource.Position = 0
        '
        'InboxControlStyler1
        '
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(11, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(209, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Payment Notifications"
        '
        'LBL_Number_of_Copies
        '
        Me.LBL_Number_of_Copies.AutoSize = True
        Me.LBL_Number_of_Copies.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Number_of_Copies.Location = New System.Drawing.Point(577, 68)
        Me.LBL_Number_of_Copies.Name = "LBL_Number_of_Copies"
        Me.LBL_Number_of_Copies.Size = New System.Drawing.Size(49, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_Number_of_Copies, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.LBL_Number_of_Copies.TabIndex = 117
        Me.LBL_Number_of_Copies.Text = "Copies#:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(6, 302)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(649, 12)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "Email addresses are populated from Vendor Maintenance\Email Documents where the Ve" & _
    "ndor column is checked. The Control No is assigned to the file name."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.ZENDEVIK.My.Resources.Resources.TORSATRA365_Logo_Apps
        Me.PictureBox1.Location = New System.Drawing.Point(495, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.PictureBox1.TabIndex = 116
        Me.PictureBox1.TabStop = False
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
        'Btn_Exp_Excel
        '
        Me.Btn_Exp_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance40.Image = Global.ZENDEVIK.My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel.Appearance = Appearance40
        Me.Btn_Exp_Excel.Location = New System.Drawing.Point(1047, 131)
        Me.Btn_Exp_Excel.Name = "Btn_Exp_Excel"
        Me.Btn_Exp_Excel.Size = New System.Drawing.Size(25, 25)
        Me.Btn_Exp_Excel.TabIndex = 43
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.DataBindings.Add(New System.Windows.Forms.Binding("Location", Global.ZENDEVIK.My.MySettings.Default, "PO_SPLITTER_LOC", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = Global.ZENDEVIK.My.MySettings.Default.PO_SPLITTER_LOC
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 0
        Me.UltraSplitter1.Size = New System.Drawing.Size(1084, 6)
        Me.UltraSplitter1.TabIndex = 113
        '
        'TopPanel
        '
        '
        'TopPanel.ClientArea
        '
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_FilterValidFileNamesOnly)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_MERGE_PDF_FILES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_Number_of_Copies)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_NUMBER_OF_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_PRINT_HARD_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_SELECT_ALL_FILTERED)
        Me.TopPanel.ClientArea.Controls.Add(Me.DGV_PAYMENT)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelCurrentlyDoing)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label4)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_TOT_ROWS_DGV)
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_BANK_ACC)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Exp_Excel)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label3)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_PDF_FOLDER_HYPERLINK)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelHyperlink)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label1)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Refresh_Document_List)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Prepare_PDF_Files)
        Me.TopPanel.ClientArea.Controls.Add(Me.oDATE_FILTER)
        Me.TopPanel.ClientArea.Controls.Add(Me.ShapeContainer2)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1084, 333)
        Me.TopPanel.TabIndex = 114
        '
        'CHK_FilterValidFileNamesOnly
        '
        Me.CHK_FilterValidFileNamesOnly.Checked = Global.ZENDEVIK.My.MySettings.Default.FilterValidFileNamesOnly
        Me.CHK_FilterValidFileNamesOnly.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.ZENDEVIK.My.MySettings.Default, "FilterValidFileNamesOnly", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_FilterValidFileNamesOnly.Location = New System.Drawing.Point(163, 102)
        Me.CHK_FilterValidFileNamesOnly.Name = "CHK_FilterValidFileNamesOnly"
        Me.CHK_FilterValidFileNamesOnly.Size = New System.Drawing.Size(156, 20)
        Me.CHK_FilterValidFileNamesOnly.TabIndex = 123
        Me.CHK_FilterValidFileNamesOnly.Text = "Valid File Names Only"
        UltraToolTipInfo1.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_FilterValidFileNamesOnly, UltraToolTipInfo1)
        '
        'CHK_MERGE_PDF_FILES
        '
        Me.CHK_MERGE_PDF_FILES.AutoSize = True
        Me.CHK_MERGE_PDF_FILES.BackColor = System.Drawing.Color.Transparent
        Me.CHK_MERGE_PDF_FILES.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_MERGE_PDF_FILES.Location = New System.Drawing.Point(656, 86)
        Me.CHK_MERGE_PDF_FILES.Name = "CHK_MERGE_PDF_FILES"
        Me.CHK_MERGE_PDF_FILES.Size = New System.Drawing.Size(87, 17)
        Me.CHK_MERGE_PDF_FILES.TabIndex = 122
        Me.CHK_MERGE_PDF_FILES.Text = "Merge PDF's"
        Me.CHK_MERGE_PDF_FILES.Visible = False
        '
        'CHK_CONSOLIDATE_EMAILS_BY_VENDOR
        '
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.AutoSize = True
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.BackColor = System.Drawing.Color.Transparent
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Checked = Global.ZENDEVIK.My.MySettings.Default.ConsolidateEmailsByVendor
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.ZENDEVIK.My.MySettings.Default, "ConsolidateEmailsByVendor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Location = New System.Drawing.Point(465, 86)
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Name = "CHK_CONSOLIDATE_EMAILS_BY_VENDOR"
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Size = New System.Drawing.Size(176, 17)
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.TabIndex = 121
        Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR.Text = "Consolidate Emails by  Vendor"
        '
        'TB_NUMBER_OF_COPIES
        '
        Appearance41.TextHAlignAsString = "Center"
        Me.TB_NUMBER_OF_COPIES.Appearance = Appearance41
        Me.TB_NUMBER_OF_COPIES.AutoSize = False
        Me.TB_NUMBER_OF_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.ZENDEVIK.My.MySettings.Default, "InvoiceNumberOfCopies", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TB_NUMBER_OF_COPIES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NUMBER_OF_COPIES.Location = New System.Drawing.Point(632, 66)
        Me.TB_NUMBER_OF_COPIES.Name = "TB_NUMBER_OF_COPIES"
        Me.TB_NUMBER_OF_COPIES.Size = New System.Drawing.Size(25, 17)
        Me.TB_NUMBER_OF_COPIES.TabIndex = 116
        Me.TB_NUMBER_OF_COPIES.Text = Global.ZENDEVIK.My.MySettings.Default.InvoiceNumberOfCopies
        '
        'CHK_PRINT_HARD_COPIES
        '
        Me.CHK_PRINT_HARD_COPIES.AutoSize = True
        Me.CHK_PRINT_HARD_COPIES.BackColor = System.Drawing.Color.Transparent
        Me.CHK_PRINT_HARD_COPIES.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_PRINT_HARD_COPIES.Checked = Global.ZENDEVIK.My.MySettings.Default.PrintHardCopiesPO
        Me.CHK_PRINT_HARD_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.ZENDEVIK.My.MySettings.Default, "PrintHardCopiesPO", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_PRINT_HARD_COPIES.Location = New System.Drawing.Point(465, 67)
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
        Me.CHK_SELECT_ALL_FILTERED.Location = New System.Drawing.Point(465, 105)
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
        Me.ShapeContainer2.Size = New System.Drawing.Size(1084, 333)
        Me.ShapeContainer2.TabIndex = 113
        Me.ShapeContainer2.TabStop = False
        '
        'UltraPanel2
        '
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CHKB_RESET_GRID_LAYOUT)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.ReportViewer1)
        Me.UltraPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel2.Location = New System.Drawing.Point(0, 339)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(1084, 323)
        Me.UltraPanel2.TabIndex = 115
        '
        'CHKB_RESET_GRID_LAYOUT
        '
        Me.CHKB_RESET_GRID_LAYOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance42.FontData.SizeInPoints = 7.0!
        Appearance42.TextHAlignAsString = "Right"
        Me.CHKB_RESET_GRID_LAYOUT.Appearance = Appearance42
        Me.CHKB_RESET_GRID_LAYOUT.BackColor = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHKB_RESET_GRID_LAYOUT.Location = New System.Drawing.Point(939, 299)
        Me.CHKB_RESET_GRID_LAYOUT.Name = "CHKB_RESET_GRID_LAYOUT"
        Me.CHKB_RESET_GRID_LAYOUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKB_RESET_GRID_LAYOUT.Size = New System.Drawing.Size(133, 18)
        Me.CHKB_RESET_GRID_LAYOUT.TabIndex = 35
        Me.CHKB_RESET_GRID_LAYOUT.Text = "Reset columns \ position"
        '
        'VENDORBindingSource1
        '
        Me.VENDORBindingSource1.DataMember = "VENDOR"
        Me.VENDORBindingSource1.DataSource = Me.Ds
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.RECEIVABLE_aux_update_printedTableAdapter = Nothing
        Me.TableAdapterManager.RECEIVABLE_auxTableAdapter = Nothing
        Me.TableAdapterManager.UpdateOrder = ZENDEVIK.DsTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'BANK_ACCOUNTTableAdapter
        '
        Me.BANK_ACCOUNTTableAdapter.ClearBeforeFill = True
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 500000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2010
        Me.UltraToolTipManager1.ToolTipTitle = "Paperless app"
        '
        'F_05_PaymentNotifications
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1084, 662)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.UltraPanel2)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.TopPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 500)
        Me.Name = "F_05_PaymentNotifications"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Text = "Payment Notifications"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.oDATE_FILTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_PAYMENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PAYMENTSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_BANK_ACC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BANKACCOUNTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BANK_ACCOUNTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ClientArea.ResumeLayout(False)
        Me.TopPanel.ClientArea.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        CType(Me.CHK_FilterValidFileNamesOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MERGE_PDF_FILES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CONSOLIDATE_EMAILS_BY_VENDOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ClientArea.PerformLayout()
        Me.UltraPanel2.ResumeLayout(False)
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VENDORBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btn_Refresh_Document_List As Infragistics.Win.Misc.UltraButton
    Friend WithEvents oDATE_FILTER As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Ds As ZENDEVIK.Ds
    Friend WithEvents TableAdapterManager As ZENDEVIK.DsTableAdapters.TableAdapterManager
    Friend WithEvents DGV_PAYMENT As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Btn_Prepare_PDF_Files As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelCurrentlyDoing As System.Windows.Forms.Label
    Friend WithEvents LBL_TOT_ROWS_DGV As System.Windows.Forms.Label
    Friend WithEvents TB_PDF_FOLDER_HYPERLINK As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelHyperlink As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CHK_GENERATE_EMAIL_WITH_ATTACHMENT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents VENDORBindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents CMBO_BANK_ACC As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Btn_Exp_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents TopPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_Number_of_Copies As Label
    Friend WithEvents TB_NUMBER_OF_COPIES As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CHK_PRINT_HARD_COPIES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_SELECT_ALL_FILTERED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CHKB_RESET_GRID_LAYOUT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents PAYMENTSBindingSource As BindingSource
    Friend WithEvents BANK_ACCOUNTBindingSource As BindingSource
    Friend WithEvents BANK_ACCOUNTTableAdapter As DsTableAdapters.BANK_ACCOUNTTableAdapter
    Friend WithEvents BANKACCOUNTBindingSource As BindingSource
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents CHK_MERGE_PDF_FILES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_CONSOLIDATE_EMAILS_BY_VENDOR As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents CHK_FilterValidFileNamesOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
