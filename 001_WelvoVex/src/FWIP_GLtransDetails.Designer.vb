<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FWIP_GLtransDetails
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("GL_TRANS_DETAILS", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Account")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TYPE")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Material")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Labor")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Burden")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Service")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Total")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_BASE_ID")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_LOT_ID")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_SPLIT_ID")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WORKORDER_SUB_ID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset Grid Layout (display default/common columns)", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FWIP_GLtransDetails))
        Me.DGV_WIP_GL_TRANS_DETAILS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.GL_TRANS_DETAILSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsWIP = New WelvoVex.DsWIP()
        Me.LBL_TITLE = New System.Windows.Forms.Label()
        Me.Btn_export_to_excel = New Infragistics.Win.Misc.UltraButton()
        Me.BtnQuickPrint = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.BtnResetGridLayout = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        CType(Me.DGV_WIP_GL_TRANS_DETAILS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GL_TRANS_DETAILSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsWIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_WIP_GL_TRANS_DETAILS
        '
        Me.DGV_WIP_GL_TRANS_DETAILS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_WIP_GL_TRANS_DETAILS.DataSource = Me.GL_TRANS_DETAILSBindingSource
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.MinWidth = 80
        UltraGridColumn1.Width = 98
        UltraGridColumn2.Header.Caption = "Description"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 140
        UltraGridColumn3.Header.Caption = "Type"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.MinWidth = 60
        UltraGridColumn3.Width = 60
        Appearance11.TextHAlignAsString = "Right"
        UltraGridColumn4.CellAppearance = Appearance11
        UltraGridColumn4.Format = "C2"
        UltraGridColumn4.Header.VisiblePosition = 7
        UltraGridColumn4.MinWidth = 60
        UltraGridColumn4.Width = 102
        Appearance12.TextHAlignAsString = "Right"
        UltraGridColumn5.CellAppearance = Appearance12
        UltraGridColumn5.Format = "C2"
        UltraGridColumn5.Header.VisiblePosition = 8
        UltraGridColumn5.MinWidth = 60
        UltraGridColumn5.Width = 107
        Appearance13.TextHAlignAsString = "Right"
        UltraGridColumn6.CellAppearance = Appearance13
        UltraGridColumn6.Format = "C2"
        UltraGridColumn6.Header.VisiblePosition = 9
        UltraGridColumn6.MinWidth = 60
        UltraGridColumn6.Width = 108
        Appearance14.TextHAlignAsString = "Right"
        UltraGridColumn7.CellAppearance = Appearance14
        UltraGridColumn7.Format = "C2"
        UltraGridColumn7.Header.VisiblePosition = 10
        UltraGridColumn7.MinWidth = 60
        UltraGridColumn7.Width = 108
        Appearance15.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance15.TextHAlignAsString = "Right"
        UltraGridColumn8.CellAppearance = Appearance15
        UltraGridColumn8.Format = "C2"
        UltraGridColumn8.Header.VisiblePosition = 11
        UltraGridColumn8.MinWidth = 80
        UltraGridColumn8.Width = 110
        UltraGridColumn9.Header.Caption = "WO"
        UltraGridColumn9.Header.VisiblePosition = 3
        UltraGridColumn9.Width = 108
        UltraGridColumn10.Header.Caption = "Lot"
        UltraGridColumn10.Header.VisiblePosition = 4
        UltraGridColumn10.Width = 58
        UltraGridColumn11.Header.Caption = "Split"
        UltraGridColumn11.Header.VisiblePosition = 6
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 134
        UltraGridColumn12.Header.Caption = "Sub"
        UltraGridColumn12.Header.VisiblePosition = 5
        UltraGridColumn12.Hidden = True
        UltraGridColumn12.Width = 114
        UltraGridColumn13.Header.VisiblePosition = 12
        UltraGridColumn13.Width = 90
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13})
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance7.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.GroupByBox.Appearance = Appearance7
        Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance8
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance9.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance9.BackColor2 = System.Drawing.SystemColors.Control
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.GroupByBox.PromptAppearance = Appearance9
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.CellAppearance = Appearance10
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.CellPadding = 0
        Appearance30.TextHAlignAsString = "Center"
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.HeaderAppearance = Appearance30
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_WIP_GL_TRANS_DETAILS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_WIP_GL_TRANS_DETAILS.Location = New System.Drawing.Point(12, 43)
        Me.DGV_WIP_GL_TRANS_DETAILS.Name = "DGV_WIP_GL_TRANS_DETAILS"
        Me.DGV_WIP_GL_TRANS_DETAILS.Size = New System.Drawing.Size(1110, 507)
        Me.DGV_WIP_GL_TRANS_DETAILS.TabIndex = 0
        Me.DGV_WIP_GL_TRANS_DETAILS.Text = "WIP Details by GL"
        '
        'GL_TRANS_DETAILSBindingSource
        '
        Me.GL_TRANS_DETAILSBindingSource.DataMember = "GL_TRANS_DETAILS"
        Me.GL_TRANS_DETAILSBindingSource.DataSource = Me.DsWIP
        '
        'DsWIP
        '
        Me.DsWIP.DataSetName = "DsWIP"
        Me.DsWIP.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'LBL_TITLE
        '
        Me.LBL_TITLE.AutoSize = True
        Me.LBL_TITLE.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TITLE.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBL_TITLE.Location = New System.Drawing.Point(13, 16)
        Me.LBL_TITLE.Name = "LBL_TITLE"
        Me.LBL_TITLE.Size = New System.Drawing.Size(208, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TITLE, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_TITLE.TabIndex = 1
        Me.LBL_TITLE.Text = "WIP details for GL Account:"
        '
        'Btn_export_to_excel
        '
        Me.Btn_export_to_excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel.Appearance = Appearance1
        Me.Btn_export_to_excel.Location = New System.Drawing.Point(1011, 12)
        Me.Btn_export_to_excel.Name = "Btn_export_to_excel"
        Me.Btn_export_to_excel.Size = New System.Drawing.Size(111, 24)
        Me.Btn_export_to_excel.TabIndex = 80
        Me.Btn_export_to_excel.Text = "Export to Excel"
        '
        'BtnQuickPrint
        '
        Me.BtnQuickPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = My.Resources.Resources.Printer
        Me.BtnQuickPrint.Appearance = Appearance3
        Me.BtnQuickPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrint.Location = New System.Drawing.Point(915, 11)
        Me.BtnQuickPrint.Name = "BtnQuickPrint"
        Me.BtnQuickPrint.Size = New System.Drawing.Size(90, 24)
        Me.BtnQuickPrint.TabIndex = 81
        Me.BtnQuickPrint.Text = "Quick Print"
        '
        'BtnResetGridLayout
        '
        Me.BtnResetGridLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.Image = My.Resources.Resources.Layouts
        Me.BtnResetGridLayout.Appearance = Appearance4
        Me.BtnResetGridLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResetGridLayout.Location = New System.Drawing.Point(885, 11)
        Me.BtnResetGridLayout.Name = "BtnResetGridLayout"
        Me.BtnResetGridLayout.Size = New System.Drawing.Size(24, 24)
        Me.BtnResetGridLayout.TabIndex = 132
        UltraToolTipInfo1.ToolTipText = "Reset Grid Layout (display default/common columns)"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResetGridLayout, UltraToolTipInfo1)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'FWIP_GLtransDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1134, 562)
        Me.Controls.Add(Me.BtnResetGridLayout)
        Me.Controls.Add(Me.BtnQuickPrint)
        Me.Controls.Add(Me.Btn_export_to_excel)
        Me.Controls.Add(Me.LBL_TITLE)
        Me.Controls.Add(Me.DGV_WIP_GL_TRANS_DETAILS)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FWIP_GLtransDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "WIP details by GL Account"
        CType(Me.DGV_WIP_GL_TRANS_DETAILS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GL_TRANS_DETAILSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsWIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV_WIP_GL_TRANS_DETAILS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents LBL_TITLE As System.Windows.Forms.Label
    Friend WithEvents Btn_export_to_excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnQuickPrint As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents BtnResetGridLayout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DsWIP As WelvoVex.DsWIP
    Friend WithEvents GL_TRANS_DETAILSBindingSource As BindingSource
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
End Class
