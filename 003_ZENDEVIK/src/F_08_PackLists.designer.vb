<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_08_PackLists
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
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("PACKLISTS", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("emailAddress")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_NAME")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PACKLIST_ID")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_ID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SHIPPED_DATE")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVOICE_ID")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USER_ID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CREATE_DATE")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATUS")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SHIP_VIA")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_PO_REF")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Flag")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_ID")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ENTITY_ID")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_08_PackLists))
        Me.SHIPPERBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Btn_Refresh_Document_List = New Infragistics.Win.Misc.UltraButton()
        Me.oDATE_FILTER = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.DGV_PACKLISTS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PACKLISTSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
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
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CHK_SELECT_ALL_FILTERED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.LBL_Number_of_Copies = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LblSortedBy = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelSite = New System.Windows.Forms.Label()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.TopPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_SITE = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CHK_MERGE_PDF_FILES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TB_NUMBER_OF_COPIES = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CHK_PRINT_HARD_COPIES = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Btn_Exp_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.CHKB_RESET_GRID_LAYOUT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.Aux_for_EmailsTableAdapter = New ZENDEVIK.DsTableAdapters.Aux_for_EmailsTableAdapter()
        CType(Me.SHIPPERBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDATE_FILTER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_PACKLISTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PACKLISTSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.ClientArea.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MERGE_PDF_FILES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SHIPPERBindingSource
        '
        Me.SHIPPERBindingSource.DataMember = "SHIPPER"
        '
        'Btn_Refresh_Document_List
        '
        Appearance1.Image = My.Resources.Resources.Refresh
        Me.Btn_Refresh_Document_List.Appearance = Appearance1
        Me.Btn_Refresh_Document_List.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Refresh_Document_List.ImageSize = New System.Drawing.Size(30, 30)
        Me.Btn_Refresh_Document_List.Location = New System.Drawing.Point(293, 45)
        Me.Btn_Refresh_Document_List.Name = "Btn_Refresh_Document_List"
        Me.Btn_Refresh_Document_List.Size = New System.Drawing.Size(107, 48)
        Me.Btn_Refresh_Document_List.TabIndex = 0
        Me.Btn_Refresh_Document_List.Text = "Refresh"
        '
        'oDATE_FILTER
        '
        Me.oDATE_FILTER.DateButtons.Add(DateButton1)
        Me.oDATE_FILTER.Location = New System.Drawing.Point(165, 45)
        Me.oDATE_FILTER.Name = "oDATE_FILTER"
        Me.oDATE_FILTER.NonAutoSizeHeight = 21
        Me.oDATE_FILTER.Size = New System.Drawing.Size(122, 21)
        Me.oDATE_FILTER.TabIndex = 5
        '
        'DGV_PACKLISTS
        '
        Me.DGV_PACKLISTS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV_PACKLISTS.DataSource = Me.PACKLISTSBindingSource
        Me.DGV_PACKLISTS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn1.Header.Caption = "Email Address"
        UltraGridColumn1.Header.VisiblePosition = 13
        UltraGridColumn1.Width = 122
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn2.Header.Caption = "Name"
        UltraGridColumn2.Header.VisiblePosition = 3
        UltraGridColumn2.Width = 131
        UltraGridColumn3.Header.Caption = "Packlist"
        UltraGridColumn3.Header.VisiblePosition = 4
        UltraGridColumn3.Width = 83
        UltraGridColumn4.Header.Caption = "Cust Order"
        UltraGridColumn4.Header.VisiblePosition = 6
        UltraGridColumn4.Width = 86
        Appearance2.TextHAlignAsString = "Right"
        UltraGridColumn5.CellAppearance = Appearance2
        UltraGridColumn5.Header.Caption = "Shipped Date"
        UltraGridColumn5.Header.VisiblePosition = 8
        UltraGridColumn5.Width = 84
        UltraGridColumn6.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn6.Header.Caption = "Invoice"
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Width = 94
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn7.Header.Caption = "User "
        UltraGridColumn7.Header.VisiblePosition = 10
        UltraGridColumn7.Width = 63
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance3.TextHAlignAsString = "Right"
        UltraGridColumn8.CellAppearance = Appearance3
        UltraGridColumn8.Header.Caption = "Create Date"
        UltraGridColumn8.Header.VisiblePosition = 9
        UltraGridColumn8.Width = 72
        Appearance4.TextHAlignAsString = "Center"
        UltraGridColumn9.CellAppearance = Appearance4
        UltraGridColumn9.Header.Caption = "Stauts"
        UltraGridColumn9.Header.VisiblePosition = 11
        UltraGridColumn9.Width = 82
        UltraGridColumn10.Header.Caption = "Ship Via"
        UltraGridColumn10.Header.VisiblePosition = 12
        UltraGridColumn10.Width = 88
        UltraGridColumn11.Header.Caption = "Cust PO Ref"
        UltraGridColumn11.Header.VisiblePosition = 7
        UltraGridColumn11.Width = 101
        UltraGridColumn12.Header.VisiblePosition = 14
        UltraGridColumn12.Width = 46
        UltraGridColumn13.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn13.Header.Caption = "Customer Id"
        UltraGridColumn13.Header.VisiblePosition = 2
        UltraGridColumn13.Width = 92
        UltraGridColumn14.Header.VisiblePosition = 0
        UltraGridColumn14.Hidden = True
        UltraGridColumn14.Width = 118
        UltraGridColumn15.Header.VisiblePosition = 1
        UltraGridColumn15.Hidden = True
        UltraGridColumn15.Width = 97
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15})
        Me.DGV_PACKLISTS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_PACKLISTS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_PACKLISTS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_PACKLISTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_PACKLISTS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_PACKLISTS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_PACKLISTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_PACKLISTS.Location = New System.Drawing.Point(10, 161)
        Me.DGV_PACKLISTS.Name = "DGV_PACKLISTS"
        Me.DGV_PACKLISTS.Size = New System.Drawing.Size(1165, 167)
        Me.DGV_PACKLISTS.TabIndex = 9
        Me.DGV_PACKLISTS.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'PACKLISTSBindingSource
        '
        Me.PACKLISTSBindingSource.DataMember = "PACKLISTS"
        Me.PACKLISTSBindingSource.DataSource = Me.Ds
        '
        'Ds
        '
        Me.Ds.DataSetName = "Ds"
        Me.Ds.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Btn_Prepare_PDF_Files
        '
        Me.Btn_Prepare_PDF_Files.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.Image = My.Resources.Resources.Process
        Me.Btn_Prepare_PDF_Files.Appearance = Appearance5
        Me.Btn_Prepare_PDF_Files.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Prepare_PDF_Files.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Prepare_PDF_Files.Location = New System.Drawing.Point(1013, 46)
        Me.Btn_Prepare_PDF_Files.Name = "Btn_Prepare_PDF_Files"
        Me.Btn_Prepare_PDF_Files.Size = New System.Drawing.Size(157, 44)
        Me.Btn_Prepare_PDF_Files.TabIndex = 10
        Me.Btn_Prepare_PDF_Files.Text = "Process Flagged Docs"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Packlist Date (= or later than):"
        '
        'LabelCurrentlyDoing
        '
        Me.LabelCurrentlyDoing.AutoSize = True
        Me.LabelCurrentlyDoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.150944!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCurrentlyDoing.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelCurrentlyDoing.Location = New System.Drawing.Point(13, 121)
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
        Me.LBL_TOT_ROWS_DGV.Location = New System.Drawing.Point(13, 140)
        Me.LBL_TOT_ROWS_DGV.Name = "LBL_TOT_ROWS_DGV"
        Me.LBL_TOT_ROWS_DGV.Size = New System.Drawing.Size(84, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TOT_ROWS_DGV, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_TOT_ROWS_DGV.TabIndex = 25
        Me.LBL_TOT_ROWS_DGV.Text = "Number of rows:"
        '
        'TB_PDF_FOLDER_HYPERLINK
        '
        Me.TB_PDF_FOLDER_HYPERLINK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance6.FontData.UnderlineAsString = "True"
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.TB_PDF_FOLDER_HYPERLINK.Appearance = Appearance6
        Me.TB_PDF_FOLDER_HYPERLINK.Location = New System.Drawing.Point(689, 133)
        Me.TB_PDF_FOLDER_HYPERLINK.Name = "TB_PDF_FOLDER_HYPERLINK"
        Me.TB_PDF_FOLDER_HYPERLINK.Size = New System.Drawing.Size(452, 21)
        Me.TB_PDF_FOLDER_HYPERLINK.TabIndex = 26
        '
        'LabelHyperlink
        '
        Me.LabelHyperlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHyperlink.AutoSize = True
        Me.LabelHyperlink.Location = New System.Drawing.Point(620, 137)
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
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = My.MySettings.Default.GeneratePLAndAttachToEmail
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "GeneratePLAndAttachToEmail", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Location = New System.Drawing.Point(420, 46)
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
        ReportDataSource1.Value = Me.SHIPPERBindingSource
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.Location = New System.Drawing.Point(10, 16)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Remote
        Me.ReportViewer1.ServerReport.BearerToken = Nothing
        Me.ReportViewer1.ServerReport.ReportServerUrl = New System.Uri("", System.UriKind.Relative)
        Me.ReportViewer1.Size = New System.Drawing.Size(1165, 283)
        Me.ReportViewer1.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(11, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Packlists"
        '
        'CHK_SELECT_ALL_FILTERED
        '
        Me.CHK_SELECT_ALL_FILTERED.AutoSize = True
        Me.CHK_SELECT_ALL_FILTERED.Location = New System.Drawing.Point(420, 106)
        Me.CHK_SELECT_ALL_FILTERED.Name = "CHK_SELECT_ALL_FILTERED"
        Me.CHK_SELECT_ALL_FILTERED.Size = New System.Drawing.Size(131, 17)
        Me.CHK_SELECT_ALL_FILTERED.TabIndex = 45
        Me.CHK_SELECT_ALL_FILTERED.Text = "Select all filtered rows"
        '
        'LBL_Number_of_Copies
        '
        Me.LBL_Number_of_Copies.AutoSize = True
        Me.LBL_Number_of_Copies.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Number_of_Copies.Location = New System.Drawing.Point(532, 69)
        Me.LBL_Number_of_Copies.Name = "LBL_Number_of_Copies"
        Me.LBL_Number_of_Copies.Size = New System.Drawing.Size(49, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_Number_of_Copies, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_Number_of_Copies.TabIndex = 117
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
        Me.PictureBox1.TabIndex = 117
        Me.PictureBox1.TabStop = False
        '
        'LblSortedBy
        '
        Me.LblSortedBy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblSortedBy.AutoSize = True
        Me.LblSortedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSortedBy.Location = New System.Drawing.Point(584, 307)
        Me.LblSortedBy.Name = "LblSortedBy"
        Me.LblSortedBy.Size = New System.Drawing.Size(376, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblSortedBy, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblSortedBy.TabIndex = 34
        Me.LblSortedBy.Text = "Click on column's title for sorting (the column will be highlighted)."
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(14, 308)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(336, 12)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Email addresses are populated from Email Documents (Packlists option checked)"
        '
        'LabelSite
        '
        Me.LabelSite.AutoSize = True
        Me.LabelSite.Location = New System.Drawing.Point(117, 74)
        Me.LabelSite.Name = "LabelSite"
        Me.LabelSite.Size = New System.Drawing.Size(40, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelSite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelSite.TabIndex = 129
        Me.LabelSite.Text = "Site Id:"
        Me.LabelSite.Visible = False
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
        'TopPanel
        '
        '
        'TopPanel.ClientArea
        '
        Me.TopPanel.ClientArea.Controls.Add(Me.CMBO_SITE)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelSite)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_MERGE_PDF_FILES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_Number_of_Copies)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_NUMBER_OF_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_PRINT_HARD_COPIES)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Exp_Excel)
        Me.TopPanel.ClientArea.Controls.Add(Me.LBL_TOT_ROWS_DGV)
        Me.TopPanel.ClientArea.Controls.Add(Me.DGV_PACKLISTS)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelCurrentlyDoing)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Prepare_PDF_Files)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_SELECT_ALL_FILTERED)
        Me.TopPanel.ClientArea.Controls.Add(Me.TB_PDF_FOLDER_HYPERLINK)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label4)
        Me.TopPanel.ClientArea.Controls.Add(Me.Btn_Refresh_Document_List)
        Me.TopPanel.ClientArea.Controls.Add(Me.oDATE_FILTER)
        Me.TopPanel.ClientArea.Controls.Add(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT)
        Me.TopPanel.ClientArea.Controls.Add(Me.Label1)
        Me.TopPanel.ClientArea.Controls.Add(Me.LabelHyperlink)
        Me.TopPanel.ClientArea.Controls.Add(Me.ShapeContainer2)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1184, 334)
        Me.TopPanel.TabIndex = 114
        '
        'CMBO_SITE
        '
        Me.CMBO_SITE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_SITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_SITE.Location = New System.Drawing.Point(165, 72)
        Me.CMBO_SITE.Name = "CMBO_SITE"
        Me.CMBO_SITE.Size = New System.Drawing.Size(122, 21)
        Me.CMBO_SITE.TabIndex = 130
        Me.CMBO_SITE.Visible = False
        '
        'CHK_MERGE_PDF_FILES
        '
        Me.CHK_MERGE_PDF_FILES.AutoSize = True
        Me.CHK_MERGE_PDF_FILES.BackColor = System.Drawing.Color.Transparent
        Me.CHK_MERGE_PDF_FILES.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_MERGE_PDF_FILES.Location = New System.Drawing.Point(613, 88)
        Me.CHK_MERGE_PDF_FILES.Name = "CHK_MERGE_PDF_FILES"
        Me.CHK_MERGE_PDF_FILES.Size = New System.Drawing.Size(87, 17)
        Me.CHK_MERGE_PDF_FILES.TabIndex = 119
        Me.CHK_MERGE_PDF_FILES.Text = "Merge PDF's"
        Me.CHK_MERGE_PDF_FILES.Visible = False
        '
        'CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER
        '
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.AutoSize = True
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.BackColor = System.Drawing.Color.Transparent
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Location = New System.Drawing.Point(420, 87)
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Name = "CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER"
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Size = New System.Drawing.Size(185, 17)
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.TabIndex = 118
        Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Text = "Consolidate Emails by Customer"
        '
        'TB_NUMBER_OF_COPIES
        '
        Appearance7.TextHAlignAsString = "Center"
        Me.TB_NUMBER_OF_COPIES.Appearance = Appearance7
        Me.TB_NUMBER_OF_COPIES.AutoSize = False
        Me.TB_NUMBER_OF_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "InvoiceNumberOfCopies", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TB_NUMBER_OF_COPIES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NUMBER_OF_COPIES.Location = New System.Drawing.Point(588, 67)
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
        Me.CHK_PRINT_HARD_COPIES.Checked = My.MySettings.Default.PrintHardCopiesCO
        Me.CHK_PRINT_HARD_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "PrintHardCopiesCO", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_PRINT_HARD_COPIES.Location = New System.Drawing.Point(420, 68)
        Me.CHK_PRINT_HARD_COPIES.Name = "CHK_PRINT_HARD_COPIES"
        Me.CHK_PRINT_HARD_COPIES.Size = New System.Drawing.Size(106, 17)
        Me.CHK_PRINT_HARD_COPIES.TabIndex = 115
        Me.CHK_PRINT_HARD_COPIES.Text = "Print hard copies"
        '
        'Btn_Exp_Excel
        '
        Me.Btn_Exp_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel.Appearance = Appearance8
        Me.Btn_Exp_Excel.Location = New System.Drawing.Point(1147, 130)
        Me.Btn_Exp_Excel.Name = "Btn_Exp_Excel"
        Me.Btn_Exp_Excel.Size = New System.Drawing.Size(25, 25)
        Me.Btn_Exp_Excel.TabIndex = 114
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer2.Size = New System.Drawing.Size(1184, 334)
        Me.ShapeContainer2.TabIndex = 113
        Me.ShapeContainer2.TabStop = False
        '
        'UltraPanel2
        '
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.LblSortedBy)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.CHKB_RESET_GRID_LAYOUT)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.ReportViewer1)
        Me.UltraPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel2.Location = New System.Drawing.Point(0, 334)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(1184, 327)
        Me.UltraPanel2.TabIndex = 115
        '
        'CHKB_RESET_GRID_LAYOUT
        '
        Me.CHKB_RESET_GRID_LAYOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.FontData.SizeInPoints = 7.0!
        Appearance9.TextHAlignAsString = "Right"
        Me.CHKB_RESET_GRID_LAYOUT.Appearance = Appearance9
        Me.CHKB_RESET_GRID_LAYOUT.BackColor = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHKB_RESET_GRID_LAYOUT.Location = New System.Drawing.Point(1041, 305)
        Me.CHKB_RESET_GRID_LAYOUT.Name = "CHKB_RESET_GRID_LAYOUT"
        Me.CHKB_RESET_GRID_LAYOUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKB_RESET_GRID_LAYOUT.Size = New System.Drawing.Size(133, 18)
        Me.CHKB_RESET_GRID_LAYOUT.TabIndex = 33
        Me.CHKB_RESET_GRID_LAYOUT.Text = "Reset columns \ position"
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "PACKLIST_SPLITTER_LOC", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = My.MySettings.Default.PACKLIST_SPLITTER_LOC
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 333
        Me.UltraSplitter1.Size = New System.Drawing.Size(1184, 7)
        Me.UltraSplitter1.TabIndex = 116
        '
        'Aux_for_EmailsTableAdapter
        '
        Me.Aux_for_EmailsTableAdapter.ClearBeforeFill = True
        '
        'F_08_PackLists
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1184, 661)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.UltraPanel2)
        Me.Controls.Add(Me.TopPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1000, 500)
        Me.Name = "F_08_PackLists"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Packlists"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.SHIPPERBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDATE_FILTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_PACKLISTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PACKLISTSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_PDF_FOLDER_HYPERLINK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ClientArea.ResumeLayout(False)
        Me.TopPanel.ClientArea.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MERGE_PDF_FILES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PRINT_HARD_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ClientArea.PerformLayout()
        Me.UltraPanel2.ResumeLayout(False)
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btn_Refresh_Document_List As Infragistics.Win.Misc.UltraButton
    Friend WithEvents oDATE_FILTER As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Ds As Ds
    Friend WithEvents DGV_PACKLISTS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Btn_Prepare_PDF_Files As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As Label
    Friend WithEvents LabelCurrentlyDoing As Label
    Friend WithEvents LBL_TOT_ROWS_DGV As Label
    Friend WithEvents TB_PDF_FOLDER_HYPERLINK As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelHyperlink As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents CHK_GENERATE_EMAIL_WITH_ATTACHMENT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents PACKLISTSBindingSource As BindingSource
    Friend WithEvents SHIPPERBindingSource As BindingSource
    Friend WithEvents Label4 As Label
    Friend WithEvents CHK_SELECT_ALL_FILTERED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents TopPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Btn_Exp_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents CHKB_RESET_GRID_LAYOUT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LBL_Number_of_Copies As Label
    Friend WithEvents TB_NUMBER_OF_COPIES As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CHK_PRINT_HARD_COPIES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents PictureBox1 As PictureBox
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents CHK_MERGE_PDF_FILES As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LblSortedBy As Label
    Private WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents Aux_for_EmailsTableAdapter As ZENDEVIK.DsTableAdapters.Aux_for_EmailsTableAdapter
    Friend WithEvents Label5 As Label
    Friend WithEvents CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelSite As Label
End Class
