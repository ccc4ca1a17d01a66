<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDrillDownDetails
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("BATCHES", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ENTITY_ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_YEAR")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_PERIOD")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCOUNT_ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BATCH_ID")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("DETAILS", -1)
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TypeNo")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BATCH_TYPE")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("REFERENCE_OR_DOC")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AMOUNT")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AMOUNT_TYPE")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oSIGN")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FINAL_AMNT")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DOC_ID")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim SummarySettings2 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "FINAL_AMNT", 6, True, "DETAILS", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, "FINAL_AMNT", 6, True)
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FDrillDownDetails))
        Me.DGV_BATCHES_HIDDEN = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BATCHESBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsDrillDown = New ZenneTec.DsDrillDown()
        Me.DGV_DETAILS_DRILL_DOWN = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.DETAILSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TbDetails = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.btn_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_REF = New System.Windows.Forms.Label()
        Me.LblDetails = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.CHK_MULTI_LINE_REF = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.CHK_SPLIT_REF_INTO_COLUMNS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.DGV_BATCHES_HIDDEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BATCHESBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsDrillDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_DETAILS_DRILL_DOWN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DETAILSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MULTI_LINE_REF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SPLIT_REF_INTO_COLUMNS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_BATCHES_HIDDEN
        '
        Me.DGV_BATCHES_HIDDEN.DataSource = Me.BATCHESBindingSource
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Appearance = Appearance1
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7})
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.CellAppearance = Appearance8
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.RowAppearance = Appearance11
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_BATCHES_HIDDEN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_BATCHES_HIDDEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_BATCHES_HIDDEN.Location = New System.Drawing.Point(15, 124)
        Me.DGV_BATCHES_HIDDEN.Name = "DGV_BATCHES_HIDDEN"
        Me.DGV_BATCHES_HIDDEN.Size = New System.Drawing.Size(412, 106)
        Me.DGV_BATCHES_HIDDEN.TabIndex = 0
        Me.DGV_BATCHES_HIDDEN.Text = "Batches (Hidden)"
        Me.DGV_BATCHES_HIDDEN.Visible = False
        '
        'BATCHESBindingSource
        '
        Me.BATCHESBindingSource.DataMember = "BATCHES"
        Me.BATCHESBindingSource.DataSource = Me.DsDrillDown
        '
        'DsDrillDown
        '
        Me.DsDrillDown.DataSetName = "DsDrillDown"
        Me.DsDrillDown.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'DGV_DETAILS_DRILL_DOWN
        '
        Me.DGV_DETAILS_DRILL_DOWN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_DETAILS_DRILL_DOWN.DataSource = Me.DETAILSBindingSource
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn8.Header.VisiblePosition = 0
        UltraGridColumn8.Hidden = True
        UltraGridColumn8.Width = 83
        UltraGridColumn9.Header.Caption = "Type"
        UltraGridColumn9.Header.VisiblePosition = 2
        UltraGridColumn9.Width = 118
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn10.Header.Caption = "Reference"
        UltraGridColumn10.Header.VisiblePosition = 3
        UltraGridColumn10.Width = 169
        Appearance14.TextHAlignAsString = "Right"
        UltraGridColumn11.CellAppearance = Appearance14
        UltraGridColumn11.Format = "C0"
        UltraGridColumn11.Header.Caption = "Temp Amount"
        UltraGridColumn11.Header.VisiblePosition = 6
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 124
        UltraGridColumn12.Header.Caption = "Amount Type"
        UltraGridColumn12.Header.VisiblePosition = 4
        UltraGridColumn12.Width = 85
        UltraGridColumn13.Header.VisiblePosition = 7
        UltraGridColumn13.Hidden = True
        UltraGridColumn13.Width = 47
        Appearance15.TextHAlignAsString = "Right"
        UltraGridColumn14.CellAppearance = Appearance15
        UltraGridColumn14.Format = "N0"
        UltraGridColumn14.Header.Caption = "Amount"
        UltraGridColumn14.Header.VisiblePosition = 5
        UltraGridColumn14.Width = 83
        UltraGridColumn15.Header.VisiblePosition = 8
        UltraGridColumn15.Hidden = True
        UltraGridColumn15.Width = 73
        UltraGridColumn16.Header.Caption = "Site Id"
        UltraGridColumn16.Header.VisiblePosition = 1
        UltraGridColumn16.Width = 68
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16})
        Appearance16.TextHAlignAsString = "Right"
        SummarySettings2.Appearance = Appearance16
        SummarySettings2.DisplayFormat = "{0:###,###,###}"
        SummarySettings2.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        UltraGridBand2.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings2})
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.DefaultSelectedBackColor = System.Drawing.Color.Empty
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance19.BackColor2 = System.Drawing.SystemColors.Control
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.GroupByBox.PromptAppearance = Appearance19
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.CellAppearance = Appearance21
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.CellPadding = 0
        Appearance22.TextHAlignAsString = "Center"
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance23.BackColor = System.Drawing.Color.Orange
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.HotTrackRowAppearance = Appearance23
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.Override.TipStyleCell = Infragistics.Win.UltraWinGrid.TipStyle.Hide
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_DETAILS_DRILL_DOWN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_DETAILS_DRILL_DOWN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_DETAILS_DRILL_DOWN.Location = New System.Drawing.Point(12, 115)
        Me.DGV_DETAILS_DRILL_DOWN.Name = "DGV_DETAILS_DRILL_DOWN"
        Me.DGV_DETAILS_DRILL_DOWN.Size = New System.Drawing.Size(544, 277)
        Me.DGV_DETAILS_DRILL_DOWN.TabIndex = 1
        Me.DGV_DETAILS_DRILL_DOWN.Text = "Drill-Down Details"
        Appearance24.FontData.UnderlineAsString = "False"
        UltraToolTipInfo1.Appearance = Appearance24
        Me.UltraToolTipManager1.SetUltraToolTip(Me.DGV_DETAILS_DRILL_DOWN, UltraToolTipInfo1)
        '
        'DETAILSBindingSource
        '
        Me.DETAILSBindingSource.DataMember = "DETAILS"
        Me.DETAILSBindingSource.DataSource = Me.DsDrillDown
        '
        'TbDetails
        '
        Me.TbDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbDetails.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DETAILSBindingSource, "REFERENCE_OR_DOC", True))
        Me.TbDetails.Location = New System.Drawing.Point(562, 115)
        Me.TbDetails.Multiline = True
        Me.TbDetails.Name = "TbDetails"
        Me.TbDetails.ReadOnly = True
        Me.TbDetails.ShowOverflowIndicator = True
        Me.TbDetails.Size = New System.Drawing.Size(276, 277)
        Me.TbDetails.TabIndex = 2
        '
        'UltraToolTipManager1
        '
        Appearance25.FontData.UnderlineAsString = "False"
        Me.UltraToolTipManager1.Appearance = Appearance25
        Me.UltraToolTipManager1.AutoPopDelay = 1
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 5
        Me.UltraToolTipManager1.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        '
        'btn_Excel
        '
        Me.btn_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance26.Image = My.Resources.Resources.eb_Export
        Appearance26.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance26.ImageVAlign = Infragistics.Win.VAlign.Top
        Me.btn_Excel.Appearance = Appearance26
        Me.btn_Excel.ImageSize = New System.Drawing.Size(40, 40)
        Me.btn_Excel.Location = New System.Drawing.Point(496, 39)
        Me.btn_Excel.Name = "btn_Excel"
        Me.btn_Excel.Size = New System.Drawing.Size(60, 70)
        Me.btn_Excel.TabIndex = 3
        Me.btn_Excel.Text = "Excel"
        '
        'LBL_REF
        '
        Me.LBL_REF.AutoSize = True
        Me.LBL_REF.Location = New System.Drawing.Point(12, 13)
        Me.LBL_REF.Name = "LBL_REF"
        Me.LBL_REF.Size = New System.Drawing.Size(57, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_REF, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_REF.TabIndex = 4
        Me.LBL_REF.Text = "Details for:"
        '
        'LblDetails
        '
        Me.LblDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblDetails.AutoSize = True
        Me.LblDetails.Location = New System.Drawing.Point(562, 96)
        Me.LblDetails.Name = "LblDetails"
        Me.LblDetails.Size = New System.Drawing.Size(117, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblDetails, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblDetails.TabIndex = 5
        Me.LblDetails.Text = "Details of selected row:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 400)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(236, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Double-Click on the hyperlink to see more details"
        '
        'CHK_MULTI_LINE_REF
        '
        Me.CHK_MULTI_LINE_REF.Checked = My.MySettings.Default.FinBoardDrilldownShowMultiLineRef
        Me.CHK_MULTI_LINE_REF.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "FinBoardDrilldownShowMultiLineRef", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_MULTI_LINE_REF.Location = New System.Drawing.Point(12, 89)
        Me.CHK_MULTI_LINE_REF.Name = "CHK_MULTI_LINE_REF"
        Me.CHK_MULTI_LINE_REF.Size = New System.Drawing.Size(173, 20)
        Me.CHK_MULTI_LINE_REF.TabIndex = 7
        Me.CHK_MULTI_LINE_REF.Text = "Show Multi-line References"
        Me.CHK_MULTI_LINE_REF.UseAppStyling = False
        '
        'CHK_SPLIT_REF_INTO_COLUMNS
        '
        Me.CHK_SPLIT_REF_INTO_COLUMNS.Checked = My.MySettings.Default.FinBoardDrilldownSplitRefIntoColumns
        Me.CHK_SPLIT_REF_INTO_COLUMNS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "FinBoardDrilldownSplitRefIntoColumns", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SPLIT_REF_INTO_COLUMNS.Location = New System.Drawing.Point(191, 89)
        Me.CHK_SPLIT_REF_INTO_COLUMNS.Name = "CHK_SPLIT_REF_INTO_COLUMNS"
        Me.CHK_SPLIT_REF_INTO_COLUMNS.Size = New System.Drawing.Size(173, 20)
        Me.CHK_SPLIT_REF_INTO_COLUMNS.TabIndex = 8
        Me.CHK_SPLIT_REF_INTO_COLUMNS.Text = "Split Reference into columns"
        Me.CHK_SPLIT_REF_INTO_COLUMNS.UseAppStyling = False
        '
        'FDrillDownDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(850, 423)
        Me.Controls.Add(Me.CHK_SPLIT_REF_INTO_COLUMNS)
        Me.Controls.Add(Me.DGV_DETAILS_DRILL_DOWN)
        Me.Controls.Add(Me.CHK_MULTI_LINE_REF)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LblDetails)
        Me.Controls.Add(Me.LBL_REF)
        Me.Controls.Add(Me.btn_Excel)
        Me.Controls.Add(Me.TbDetails)
        Me.Controls.Add(Me.DGV_BATCHES_HIDDEN)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(750, 300)
        Me.Name = "FDrillDownDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Drill-Down Details"
        CType(Me.DGV_BATCHES_HIDDEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BATCHESBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsDrillDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_DETAILS_DRILL_DOWN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DETAILSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MULTI_LINE_REF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SPLIT_REF_INTO_COLUMNS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV_BATCHES_HIDDEN As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DsDrillDown As ZenneTec.DsDrillDown
    Friend WithEvents BATCHESBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DGV_DETAILS_DRILL_DOWN As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DETAILSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TbDetails As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btn_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LBL_REF As System.Windows.Forms.Label
    Friend WithEvents LblDetails As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents CHK_MULTI_LINE_REF As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents CHK_SPLIT_REF_INTO_COLUMNS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
