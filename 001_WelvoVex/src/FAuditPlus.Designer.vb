<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FAuditPlus
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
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
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("AUDITS", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AUDIT_NO")
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AUDIT_SEQUENCE")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AREA")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AUDIT_NAME")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AUDIT_QUERY")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EXPLANATION")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLAG_MASS_RUN")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TOT_REC_RETURNED")
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LAST_UPDATED")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("btnRunAudit", 0)
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Updates the local Audits definitions. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Updates the local Audits definitions. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FAuditPlus))
        Me.LBL_NOW_DOING = New System.Windows.Forms.Label()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.Btn_Run_All_Flagged = New Infragistics.Win.Misc.UltraButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Btn_export_to_excel = New Infragistics.Win.Misc.UltraButton()
        Me.AUDITSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsAuditPlus = New WelvoVex.DsAuditPlus()
        Me.BtnQuickPrint = New Infragistics.Win.Misc.UltraButton()
        Me.DGV_AUDITS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.CHK_SELECT_ALL_FILTERED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BtnUpdateAudits = New Infragistics.Win.Misc.UltraButton()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LBL_DGV_AUDITS_ROWS = New System.Windows.Forms.Label()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_TextEditor1 = New WelvoVex.UC_TextEditor()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.BtnPrintAuditList = New Infragistics.Win.Misc.UltraButton()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.DGV_RESULTS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BtnAiWizard = New Infragistics.Win.Misc.UltraButton()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUDITSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsAuditPlus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_AUDITS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.DGV_RESULTS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LBL_NOW_DOING
        '
        Me.LBL_NOW_DOING.AutoSize = True
        Me.LBL_NOW_DOING.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_NOW_DOING.ForeColor = System.Drawing.Color.Maroon
        Me.LBL_NOW_DOING.Location = New System.Drawing.Point(196, 15)
        Me.LBL_NOW_DOING.Name = "LBL_NOW_DOING"
        Me.LBL_NOW_DOING.Size = New System.Drawing.Size(18, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_NOW_DOING, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_NOW_DOING.TabIndex = 1
        Me.LBL_NOW_DOING.Text = ".."
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(982, 19)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(134, 28)
        Me.CMBO_DATABASES.TabIndex = 0
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelTitulo.Location = New System.Drawing.Point(884, 23)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelTitulo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelTitulo.TabIndex = 93
        Me.LabelTitulo.Text = "Database:"
        '
        'Btn_Run_All_Flagged
        '
        Me.Btn_Run_All_Flagged.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance108.Image = Global.WelvoVex.My.Resources.Resources.run
        Me.Btn_Run_All_Flagged.Appearance = Appearance108
        Me.Btn_Run_All_Flagged.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_Run_All_Flagged.Location = New System.Drawing.Point(992, 88)
        Me.Btn_Run_All_Flagged.Name = "Btn_Run_All_Flagged"
        Me.Btn_Run_All_Flagged.Size = New System.Drawing.Size(130, 34)
        Me.Btn_Run_All_Flagged.TabIndex = 4
        Me.Btn_Run_All_Flagged.Text = "Run All Audits"
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(18, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Audits"
        '
        'Btn_export_to_excel
        '
        Me.Btn_export_to_excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = Global.WelvoVex.My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel.Appearance = Appearance1
        Me.Btn_export_to_excel.ImageSize = New System.Drawing.Size(24, 24)
        Me.Btn_export_to_excel.Location = New System.Drawing.Point(992, 128)
        Me.Btn_export_to_excel.Name = "Btn_export_to_excel"
        Me.Btn_export_to_excel.Size = New System.Drawing.Size(130, 34)
        Me.Btn_export_to_excel.TabIndex = 5
        Me.Btn_export_to_excel.Text = "Export to Excel"
        '
        'AUDITSBindingSource
        '
        Me.AUDITSBindingSource.DataMember = "AUDITS"
        Me.AUDITSBindingSource.DataSource = Me.DsAuditPlus
        '
        'DsAuditPlus
        '
        Me.DsAuditPlus.DataSetName = "DsAuditPlus"
        Me.DsAuditPlus.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'BtnQuickPrint
        '
        Me.BtnQuickPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = Global.WelvoVex.My.Resources.Resources.Printer
        Me.BtnQuickPrint.Appearance = Appearance2
        Me.BtnQuickPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrint.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnQuickPrint.Location = New System.Drawing.Point(992, 168)
        Me.BtnQuickPrint.Name = "BtnQuickPrint"
        Me.BtnQuickPrint.Size = New System.Drawing.Size(130, 34)
        Me.BtnQuickPrint.TabIndex = 6
        Me.BtnQuickPrint.Text = "Print Results"
        '
        'DGV_AUDITS
        '
        Me.DGV_AUDITS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGV_AUDITS.DataSource = Me.AUDITSBindingSource
        Me.DGV_AUDITS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance106.TextHAlignAsString = "Right"
        UltraGridColumn1.CellAppearance = Appearance106
        UltraGridColumn1.Header.Caption = "#"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn1.Width = 45
        UltraGridColumn10.Header.Caption = "Seq#"
        UltraGridColumn10.Header.VisiblePosition = 1
        UltraGridColumn10.MaxWidth = 60
        UltraGridColumn10.Width = 60
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn2.Header.Caption = "Area"
        UltraGridColumn2.Header.VisiblePosition = 2
        UltraGridColumn2.Width = 161
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn3.Header.Caption = "Audit Name"
        UltraGridColumn3.Header.VisiblePosition = 3
        UltraGridColumn3.Width = 323
        UltraGridColumn4.Header.VisiblePosition = 4
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.Width = 127
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.Hidden = True
        UltraGridColumn5.Width = 93
        UltraGridColumn6.Header.Caption = "Flag Mass Run"
        UltraGridColumn6.Header.VisiblePosition = 7
        UltraGridColumn6.Hidden = True
        UltraGridColumn6.Width = 115
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance107.TextHAlignAsString = "Right"
        UltraGridColumn7.CellAppearance = Appearance107
        UltraGridColumn7.Header.Caption = "Tot Records"
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Width = 122
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn9.Hidden = True
        UltraGridColumn9.Width = 113
        UltraGridColumn8.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance103.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Appearance103.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Appearance103.BorderColor = System.Drawing.Color.Gray
        Appearance103.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance103.FontData.UnderlineAsString = "True"
        Appearance103.ForeColor = System.Drawing.Color.Blue
        Appearance103.Image = Global.WelvoVex.My.Resources.Resources.run
        Appearance103.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance103.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance103.TextHAlignAsString = "Center"
        UltraGridColumn8.CellButtonAppearance = Appearance103
        UltraGridColumn8.DefaultCellValue = ""
        UltraGridColumn8.Header.Caption = "Run"
        UltraGridColumn8.Header.VisiblePosition = 9
        UltraGridColumn8.NullText = ""
        UltraGridColumn8.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn8.Width = 86
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn10, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn9, UltraGridColumn8})
        Me.DGV_AUDITS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_AUDITS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_AUDITS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_AUDITS.DisplayLayout.DefaultSelectedBackColor = System.Drawing.Color.Empty
        Appearance5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_AUDITS.DisplayLayout.GroupByBox.Appearance = Appearance5
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_AUDITS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance6
        Me.DGV_AUDITS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance7.BackColor2 = System.Drawing.SystemColors.Control
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_AUDITS.DisplayLayout.GroupByBox.PromptAppearance = Appearance7
        Me.DGV_AUDITS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_AUDITS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_AUDITS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_AUDITS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_AUDITS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_AUDITS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_AUDITS.DisplayLayout.Override.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.DGV_AUDITS.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_AUDITS.DisplayLayout.Override.CellAppearance = Appearance9
        Me.DGV_AUDITS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DGV_AUDITS.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.ControlDark
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_AUDITS.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Me.DGV_AUDITS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_AUDITS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DGV_AUDITS.DisplayLayout.Override.TemplateAddRowAppearance = Appearance11
        Me.DGV_AUDITS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_AUDITS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_AUDITS.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DGV_AUDITS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_AUDITS.Location = New System.Drawing.Point(4, 88)
        Me.DGV_AUDITS.Name = "DGV_AUDITS"
        Me.DGV_AUDITS.Size = New System.Drawing.Size(754, 251)
        Me.DGV_AUDITS.TabIndex = 1
        Me.DGV_AUDITS.Text = "Manufacturing Audits"
        Me.DGV_AUDITS.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_AUDITS.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'CHK_SELECT_ALL_FILTERED
        '
        Appearance12.FontData.SizeInPoints = 8.0!
        Me.CHK_SELECT_ALL_FILTERED.Appearance = Appearance12
        Me.CHK_SELECT_ALL_FILTERED.AutoSize = True
        Me.CHK_SELECT_ALL_FILTERED.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_SELECT_ALL_FILTERED.Location = New System.Drawing.Point(429, 64)
        Me.CHK_SELECT_ALL_FILTERED.Name = "CHK_SELECT_ALL_FILTERED"
        Me.CHK_SELECT_ALL_FILTERED.Size = New System.Drawing.Size(189, 17)
        Me.CHK_SELECT_ALL_FILTERED.TabIndex = 2
        Me.CHK_SELECT_ALL_FILTERED.Text = "Flag all filtered audits for mass run"
        Me.CHK_SELECT_ALL_FILTERED.Visible = False
        '
        'BtnUpdateAudits
        '
        Me.BtnUpdateAudits.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance101.Image = Global.WelvoVex.My.Resources.Resources.Cloud_Download
        Me.BtnUpdateAudits.Appearance = Appearance101
        Me.BtnUpdateAudits.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnUpdateAudits.Location = New System.Drawing.Point(992, 248)
        Me.BtnUpdateAudits.Name = "BtnUpdateAudits"
        Me.BtnUpdateAudits.Size = New System.Drawing.Size(130, 34)
        Me.BtnUpdateAudits.TabIndex = 8
        Me.BtnUpdateAudits.Text = "Update Audits"
        UltraToolTipInfo3.ToolTipText = "Updates the local Audits definitions. "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnUpdateAudits, UltraToolTipInfo3)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(761, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 118
        Me.Label1.Text = "Explanation of selected Audit"
        '
        'LBL_DGV_AUDITS_ROWS
        '
        Me.LBL_DGV_AUDITS_ROWS.AutoSize = True
        Me.LBL_DGV_AUDITS_ROWS.Location = New System.Drawing.Point(10, 68)
        Me.LBL_DGV_AUDITS_ROWS.Name = "LBL_DGV_AUDITS_ROWS"
        Me.LBL_DGV_AUDITS_ROWS.Size = New System.Drawing.Size(69, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_DGV_AUDITS_ROWS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_DGV_AUDITS_ROWS.TabIndex = 119
        Me.LBL_DGV_AUDITS_ROWS.Text = "Total Audits: "
        '
        'ElementHost1
        '
        Me.ElementHost1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElementHost1.Location = New System.Drawing.Point(764, 88)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(222, 251)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHost1.TabIndex = 120
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.UC_TextEditor1
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 500000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 50
        '
        'BtnPrintAuditList
        '
        Me.BtnPrintAuditList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = Global.WelvoVex.My.Resources.Resources.PrinterOrange
        Me.BtnPrintAuditList.Appearance = Appearance3
        Me.BtnPrintAuditList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnPrintAuditList.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnPrintAuditList.Location = New System.Drawing.Point(992, 208)
        Me.BtnPrintAuditList.Name = "BtnPrintAuditList"
        Me.BtnPrintAuditList.Size = New System.Drawing.Size(130, 34)
        Me.BtnPrintAuditList.TabIndex = 7
        Me.BtnPrintAuditList.Text = "Print Audit List"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnAiWizard)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ElementHost1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LBL_DGV_AUDITS_ROWS)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_SELECT_ALL_FILTERED)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnPrintAuditList)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LabelTitulo)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LBL_NOW_DOING)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.DGV_AUDITS)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnUpdateAudits)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_Run_All_Flagged)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_export_to_excel)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnQuickPrint)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.MinimumSize = New System.Drawing.Size(0, 293)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1134, 350)
        Me.UltraPanel1.TabIndex = 0
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter1.Location = New System.Drawing.Point(0, 350)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 371
        Me.UltraSplitter1.Size = New System.Drawing.Size(1134, 6)
        Me.UltraSplitter1.TabIndex = 122
        '
        'DGV_RESULTS
        '
        Me.DGV_RESULTS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_RESULTS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RESULTS.DisplayLayout.Override.AllowMultiCellOperations = CType((Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.Copy Or Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.CopyWithHeaders), Infragistics.Win.UltraWinGrid.AllowMultiCellOperation)
        Me.DGV_RESULTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RESULTS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.[True]
        Me.DGV_RESULTS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_RESULTS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_RESULTS.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DGV_RESULTS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_RESULTS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_RESULTS.Location = New System.Drawing.Point(0, 356)
        Me.DGV_RESULTS.Name = "DGV_RESULTS"
        Me.DGV_RESULTS.Size = New System.Drawing.Size(1134, 306)
        Me.DGV_RESULTS.TabIndex = 123
        Me.DGV_RESULTS.Text = "Audit Results"
        Me.DGV_RESULTS.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_RESULTS.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'BtnAiWizard
        '
        Me.BtnAiWizard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance102.Image = Global.WelvoVex.My.Resources.Resources.AiSk
        Me.BtnAiWizard.Appearance = Appearance102
        Me.BtnAiWizard.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnAiWizard.Location = New System.Drawing.Point(992, 288)
        Me.BtnAiWizard.Name = "BtnAiWizard"
        Me.BtnAiWizard.Size = New System.Drawing.Size(130, 34)
        Me.BtnAiWizard.TabIndex = 121
        Me.BtnAiWizard.Text = "Ai Wizard"
        UltraToolTipInfo4.ToolTipText = "Updates the local Audits definitions. "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnAiWizard, UltraToolTipInfo4)
        '
        'FAuditPlus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1134, 662)
        Me.Controls.Add(Me.DGV_RESULTS)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 500)
        Me.Name = "FAuditPlus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Audits Plus+"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUDITSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsAuditPlus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_AUDITS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.DGV_RESULTS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBL_NOW_DOING As Label
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelTitulo As Label
    Friend WithEvents Btn_Run_All_Flagged As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label5 As Label
    Friend WithEvents Btn_export_to_excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnQuickPrint As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DGV_AUDITS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents AUDITSBindingSource As BindingSource
    Friend WithEvents DsAuditPlus As DsAuditPlus
    Friend WithEvents CHK_SELECT_ALL_FILTERED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnUpdateAudits As Infragistics.Win.Misc.UltraButton
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents Label1 As Label
    Friend WithEvents LBL_DGV_AUDITS_ROWS As Label
    Friend WithEvents BtnPrintAuditList As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents DGV_RESULTS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ElementHost1 As Integration.ElementHost
    Friend UC_TextEditor1 As UC_TextEditor
    Friend WithEvents BtnAiWizard As Infragistics.Win.Misc.UltraButton
End Class
