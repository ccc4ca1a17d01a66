<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLabels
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Automatically refreshes the list of documents as soon as a label template is selected. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Since there are no filters, this may delay the initial load f" &
        "or a few moments.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FLabels))
        Me.TB_DOC_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.LBL_FILTER = New System.Windows.Forms.Label()
        Me.BtnSearch = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Print = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_NUMBER_OF_COPIES = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Lbl_Tot_row_number_DGVs = New System.Windows.Forms.Label()
        Me.DGV_LABELS_GENERATOR = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PanelParts = New Infragistics.Win.Misc.UltraPanel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PanelMenu = New Infragistics.Win.Misc.UltraPanel()
        Me.ChkAutoRefresh = New System.Windows.Forms.CheckBox()
        Me.ComboLabelReportName = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LblClose = New System.Windows.Forms.Label()
        Me.LblPathToReportFile = New System.Windows.Forms.Label()
        Me.LblBarcodeType = New System.Windows.Forms.Label()
        Me.CheckShowExtraColumns = New System.Windows.Forms.CheckBox()
        Me.BtnReadPageSettings = New Infragistics.Win.Misc.UltraButton()
        Me.SfBarcode1 = New Syncfusion.Windows.Forms.Barcode.SfBarcode()
        Me.CmboBarcodeType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.CMBO_PRINTERS = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.TB_DOC_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_LABELS_GENERATOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelParts.ClientArea.SuspendLayout()
        Me.PanelParts.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMenu.ClientArea.SuspendLayout()
        Me.PanelMenu.SuspendLayout()
        CType(Me.ComboLabelReportName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmboBarcodeType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_PRINTERS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TB_DOC_ID
        '
        Appearance1.FontData.BoldAsString = "True"
        Appearance1.FontData.SizeInPoints = 11.0!
        Appearance1.TextHAlignAsString = "Center"
        Appearance1.TextVAlignAsString = "Middle"
        Me.TB_DOC_ID.Appearance = Appearance1
        Me.TB_DOC_ID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.150944!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_DOC_ID.Location = New System.Drawing.Point(220, 44)
        Me.TB_DOC_ID.Name = "TB_DOC_ID"
        Me.TB_DOC_ID.Size = New System.Drawing.Size(231, 26)
        Me.TB_DOC_ID.TabIndex = 6
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ReportViewer1.Location = New System.Drawing.Point(264, 260)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ServerReport.BearerToken = Nothing
        Me.ReportViewer1.ShowBackButton = False
        Me.ReportViewer1.ShowContextMenu = False
        Me.ReportViewer1.ShowCredentialPrompts = False
        Me.ReportViewer1.ShowDocumentMapButton = False
        Me.ReportViewer1.ShowFindControls = False
        Me.ReportViewer1.ShowPageNavigationControls = False
        Me.ReportViewer1.ShowParameterPrompts = False
        Me.ReportViewer1.ShowPromptAreaButton = False
        Me.ReportViewer1.ShowRefreshButton = False
        Me.ReportViewer1.ShowStopButton = False
        Me.ReportViewer1.ShowZoomControl = False
        Me.ReportViewer1.Size = New System.Drawing.Size(425, 289)
        Me.ReportViewer1.TabIndex = 3
        Me.ReportViewer1.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth
        '
        'LBL_FILTER
        '
        Me.LBL_FILTER.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_FILTER.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBL_FILTER.Location = New System.Drawing.Point(25, 49)
        Me.LBL_FILTER.Name = "LBL_FILTER"
        Me.LBL_FILTER.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FILTER.Size = New System.Drawing.Size(181, 19)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_FILTER, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_FILTER.TabIndex = 4
        Me.LBL_FILTER.Text = "Filter"
        Me.LBL_FILTER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnSearch
        '
        Me.BtnSearch.Location = New System.Drawing.Point(457, 44)
        Me.BtnSearch.Name = "BtnSearch"
        Me.BtnSearch.Size = New System.Drawing.Size(70, 26)
        Me.BtnSearch.TabIndex = 5
        Me.BtnSearch.Text = "Refresh"
        '
        'Btn_Print
        '
        Me.Btn_Print.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btn_Print.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.830189!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Print.Location = New System.Drawing.Point(782, 314)
        Me.Btn_Print.Name = "Btn_Print"
        Me.Btn_Print.Size = New System.Drawing.Size(164, 53)
        Me.Btn_Print.TabIndex = 10
        Me.Btn_Print.Text = "Print"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(737, 264)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Printer:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(731, 291)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Copies#:"
        '
        'TB_NUMBER_OF_COPIES
        '
        Me.TB_NUMBER_OF_COPIES.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlignAsString = "Center"
        Me.TB_NUMBER_OF_COPIES.Appearance = Appearance2
        Me.TB_NUMBER_OF_COPIES.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "LabelNumberOfCopies", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TB_NUMBER_OF_COPIES.Location = New System.Drawing.Point(782, 287)
        Me.TB_NUMBER_OF_COPIES.Name = "TB_NUMBER_OF_COPIES"
        Me.TB_NUMBER_OF_COPIES.Size = New System.Drawing.Size(47, 21)
        Me.TB_NUMBER_OF_COPIES.TabIndex = 14
        Me.TB_NUMBER_OF_COPIES.Text = "1"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label3.Location = New System.Drawing.Point(913, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(208, 15)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Select a row to print the desired label"
        '
        'Lbl_Tot_row_number_DGVs
        '
        Me.Lbl_Tot_row_number_DGVs.AutoSize = True
        Me.Lbl_Tot_row_number_DGVs.Location = New System.Drawing.Point(13, 96)
        Me.Lbl_Tot_row_number_DGVs.Name = "Lbl_Tot_row_number_DGVs"
        Me.Lbl_Tot_row_number_DGVs.Size = New System.Drawing.Size(61, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Lbl_Tot_row_number_DGVs, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Lbl_Tot_row_number_DGVs.TabIndex = 126
        Me.Lbl_Tot_row_number_DGVs.Text = "Total Parts:"
        '
        'DGV_LABELS_GENERATOR
        '
        Me.DGV_LABELS_GENERATOR.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Appearance3.BackColor = System.Drawing.Color.Orange
        Appearance3.BackColor2 = System.Drawing.Color.Orange
        Me.DGV_LABELS_GENERATOR.DisplayLayout.Override.ActiveRowAppearance = Appearance3
        Me.DGV_LABELS_GENERATOR.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_LABELS_GENERATOR.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_LABELS_GENERATOR.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_LABELS_GENERATOR.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.TextHAlignAsString = "Center"
        Me.DGV_LABELS_GENERATOR.DisplayLayout.Override.HeaderAppearance = Appearance4
        Me.DGV_LABELS_GENERATOR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance5.BackColor = System.Drawing.Color.Orange
        Appearance5.BackColor2 = System.Drawing.Color.Orange
        Me.DGV_LABELS_GENERATOR.DisplayLayout.Override.HotTrackCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.Color.Orange
        Appearance6.BackColor2 = System.Drawing.Color.Orange
        Me.DGV_LABELS_GENERATOR.DisplayLayout.Override.HotTrackRowAppearance = Appearance6
        Me.DGV_LABELS_GENERATOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_LABELS_GENERATOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_LABELS_GENERATOR.Location = New System.Drawing.Point(0, 0)
        Me.DGV_LABELS_GENERATOR.Name = "DGV_LABELS_GENERATOR"
        Me.DGV_LABELS_GENERATOR.Size = New System.Drawing.Size(1112, 122)
        Me.DGV_LABELS_GENERATOR.TabIndex = 2
        Me.DGV_LABELS_GENERATOR.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'PanelParts
        '
        Me.PanelParts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelParts.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '
        'PanelParts.ClientArea
        '
        Me.PanelParts.ClientArea.Controls.Add(Me.DGV_LABELS_GENERATOR)
        Me.PanelParts.Location = New System.Drawing.Point(12, 118)
        Me.PanelParts.Name = "PanelParts"
        Me.PanelParts.Size = New System.Drawing.Size(1114, 124)
        Me.PanelParts.TabIndex = 7
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.TORSATRA365_Logo_Apps
        Me.PictureBox2.Location = New System.Drawing.Point(573, 6)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(132, 29)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox2.TabIndex = 129
        Me.PictureBox2.TabStop = False
        '
        'PanelMenu
        '
        Me.PanelMenu.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched
        '
        'PanelMenu.ClientArea
        '
        Me.PanelMenu.ClientArea.Controls.Add(Me.ChkAutoRefresh)
        Me.PanelMenu.ClientArea.Controls.Add(Me.ComboLabelReportName)
        Me.PanelMenu.ClientArea.Controls.Add(Me.Label5)
        Me.PanelMenu.ClientArea.Controls.Add(Me.LabelTitulo)
        Me.PanelMenu.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PanelMenu.ClientArea.Controls.Add(Me.PictureBox2)
        Me.PanelMenu.ClientArea.Controls.Add(Me.BtnSearch)
        Me.PanelMenu.ClientArea.Controls.Add(Me.LBL_FILTER)
        Me.PanelMenu.ClientArea.Controls.Add(Me.TB_DOC_ID)
        Me.PanelMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMenu.Location = New System.Drawing.Point(0, 0)
        Me.PanelMenu.Name = "PanelMenu"
        Me.PanelMenu.Size = New System.Drawing.Size(1134, 86)
        Me.PanelMenu.TabIndex = 132
        '
        'ChkAutoRefresh
        '
        Me.ChkAutoRefresh.AutoSize = True
        Me.ChkAutoRefresh.Checked = My.MySettings.Default.ChkAutoRefresh
        Me.ChkAutoRefresh.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ChkAutoRefresh", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ChkAutoRefresh.Location = New System.Drawing.Point(460, 16)
        Me.ChkAutoRefresh.Name = "ChkAutoRefresh"
        Me.ChkAutoRefresh.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.ChkAutoRefresh, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ChkAutoRefresh.TabIndex = 153
        Me.ChkAutoRefresh.Text = "Auto Refresh"
        ToolTipInfo1.ToolTipText = "Automatically refreshes the list of documents as soon as a label template is sele" &
    "cted. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Since there are no filters, this may delay the initial load for a" &
    " few moments."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkAutoRefresh, ToolTipInfo1)
        Me.ChkAutoRefresh.UseVisualStyleBackColor = True
        '
        'ComboLabelReportName
        '
        Me.ComboLabelReportName.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "LabelsFor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ComboLabelReportName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboLabelReportName.Location = New System.Drawing.Point(220, 11)
        Me.ComboLabelReportName.Name = "ComboLabelReportName"
        Me.ComboLabelReportName.Size = New System.Drawing.Size(231, 24)
        Me.ComboLabelReportName.TabIndex = 130
        Me.ComboLabelReportName.Text = My.MySettings.Default.LabelsFor
        Me.ComboLabelReportName.ValueMember = ""
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(35, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(176, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 116
        Me.Label5.Text = "Labels Generator for"
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.BackColor = System.Drawing.Color.Transparent
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelTitulo.Location = New System.Drawing.Point(868, 11)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelTitulo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelTitulo.TabIndex = 113
        Me.LabelTitulo.Text = "Database:"
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(966, 7)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(150, 28)
        Me.CMBO_DATABASES.TabIndex = 112
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(24, 268)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label10, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label10.TabIndex = 144
        Me.Label10.Text = "Barcode type"
        '
        'LblClose
        '
        Me.LblClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblClose.AutoSize = True
        Me.LblClose.Location = New System.Drawing.Point(1110, 539)
        Me.LblClose.Name = "LblClose"
        Me.LblClose.Size = New System.Drawing.Size(12, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblClose, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblClose.TabIndex = 146
        Me.LblClose.Text = "x"
        '
        'LblPathToReportFile
        '
        Me.LblPathToReportFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblPathToReportFile.AutoSize = True
        Me.LblPathToReportFile.BackColor = System.Drawing.Color.Transparent
        Me.LblPathToReportFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPathToReportFile.Location = New System.Drawing.Point(779, 384)
        Me.LblPathToReportFile.Name = "LblPathToReportFile"
        Me.LblPathToReportFile.Size = New System.Drawing.Size(16, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblPathToReportFile, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblPathToReportFile.TabIndex = 147
        Me.LblPathToReportFile.Text = "..."
        '
        'LblBarcodeType
        '
        Me.LblBarcodeType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblBarcodeType.AutoSize = True
        Me.LblBarcodeType.BackColor = System.Drawing.Color.Transparent
        Me.LblBarcodeType.Location = New System.Drawing.Point(100, 268)
        Me.LblBarcodeType.Name = "LblBarcodeType"
        Me.LblBarcodeType.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblBarcodeType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblBarcodeType.TabIndex = 151
        Me.LblBarcodeType.Text = "."
        '
        'CheckShowExtraColumns
        '
        Me.CheckShowExtraColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckShowExtraColumns.AutoSize = True
        Me.CheckShowExtraColumns.Location = New System.Drawing.Point(753, 96)
        Me.CheckShowExtraColumns.Name = "CheckShowExtraColumns"
        Me.CheckShowExtraColumns.Size = New System.Drawing.Size(110, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.CheckShowExtraColumns, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.CheckShowExtraColumns.TabIndex = 152
        Me.CheckShowExtraColumns.Text = "Show Extra Fields"
        Me.CheckShowExtraColumns.UseVisualStyleBackColor = True
        '
        'BtnReadPageSettings
        '
        Me.BtnReadPageSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnReadPageSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnReadPageSettings.Location = New System.Drawing.Point(12, 524)
        Me.BtnReadPageSettings.Name = "BtnReadPageSettings"
        Me.BtnReadPageSettings.Size = New System.Drawing.Size(102, 25)
        Me.BtnReadPageSettings.TabIndex = 148
        Me.BtnReadPageSettings.Text = "Reset Page Settings"
        '
        'SfBarcode1
        '
        Me.SfBarcode1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SfBarcode1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SfBarcode1.DarkBarColor = System.Drawing.Color.Black
        Me.SfBarcode1.DisplayText = True
        Me.SfBarcode1.LightBarColor = System.Drawing.Color.White
        Me.SfBarcode1.Location = New System.Drawing.Point(41, 287)
        Me.SfBarcode1.Name = "SfBarcode1"
        Me.SfBarcode1.Size = New System.Drawing.Size(120, 120)
        Me.SfBarcode1.Symbology = Syncfusion.Windows.Forms.Barcode.BarcodeSymbolType.QRBarcode
        Me.SfBarcode1.SymbologySettings = Nothing
        Me.SfBarcode1.TabIndex = 149
        Me.SfBarcode1.TextAlignment = Syncfusion.Windows.Forms.Barcode.BarcodeTextAlignment.Center
        Me.SfBarcode1.TextColor = System.Drawing.Color.Black
        Me.SfBarcode1.TextGapHeight = 0!
        '
        'CmboBarcodeType
        '
        Me.CmboBarcodeType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CmboBarcodeType.Location = New System.Drawing.Point(41, 447)
        Me.CmboBarcodeType.Name = "CmboBarcodeType"
        Me.CmboBarcodeType.Size = New System.Drawing.Size(114, 21)
        Me.CmboBarcodeType.TabIndex = 150
        Me.CmboBarcodeType.Visible = False
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'CMBO_PRINTERS
        '
        Me.CMBO_PRINTERS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CMBO_PRINTERS.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "LabelPrinterName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CMBO_PRINTERS.Location = New System.Drawing.Point(782, 260)
        Me.CMBO_PRINTERS.Name = "CMBO_PRINTERS"
        Me.CMBO_PRINTERS.Size = New System.Drawing.Size(164, 21)
        Me.CMBO_PRINTERS.TabIndex = 25
        Me.CMBO_PRINTERS.Text = My.MySettings.Default.LabelPrinterName
        '
        'FLabels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1134, 561)
        Me.Controls.Add(Me.CheckShowExtraColumns)
        Me.Controls.Add(Me.LblBarcodeType)
        Me.Controls.Add(Me.CmboBarcodeType)
        Me.Controls.Add(Me.SfBarcode1)
        Me.Controls.Add(Me.BtnReadPageSettings)
        Me.Controls.Add(Me.LblPathToReportFile)
        Me.Controls.Add(Me.LblClose)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.PanelParts)
        Me.Controls.Add(Me.PanelMenu)
        Me.Controls.Add(Me.Lbl_Tot_row_number_DGVs)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CMBO_PRINTERS)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TB_NUMBER_OF_COPIES)
        Me.Controls.Add(Me.Btn_Print)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1000, 400)
        Me.Name = "FLabels"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "TORSATRA"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.TB_DOC_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_NUMBER_OF_COPIES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_LABELS_GENERATOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelParts.ClientArea.ResumeLayout(False)
        Me.PanelParts.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMenu.ClientArea.ResumeLayout(False)
        Me.PanelMenu.ClientArea.PerformLayout()
        Me.PanelMenu.ResumeLayout(False)
        CType(Me.ComboLabelReportName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmboBarcodeType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_PRINTERS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL_FILTER As Label
    Friend WithEvents BtnSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TB_DOC_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Btn_Print As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TB_NUMBER_OF_COPIES As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents CMBO_PRINTERS As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label3 As Label
    Friend WithEvents Lbl_Tot_row_number_DGVs As Label
    Private WithEvents DGV_LABELS_GENERATOR As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents PanelParts As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PanelMenu As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LabelTitulo As Label
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label5 As Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents ComboLabelReportName As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label10 As Label
    Friend WithEvents LblClose As Label
    Private WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents LblPathToReportFile As Label
    Friend WithEvents BtnReadPageSettings As Infragistics.Win.Misc.UltraButton
    Friend WithEvents SfBarcode1 As Syncfusion.Windows.Forms.Barcode.SfBarcode
    Friend WithEvents CmboBarcodeType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LblBarcodeType As Label
    Friend WithEvents CheckShowExtraColumns As CheckBox
    Friend WithEvents ChkAutoRefresh As CheckBox
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
