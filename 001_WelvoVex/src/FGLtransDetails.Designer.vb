<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FGLtransDetails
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
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AccDesc")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TYPE")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Part")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PartDesc")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UoM")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Qty")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Material")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Labor")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Burden")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Service")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Total")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset Grid Layout (display default/common columns)", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FGLtransDetails))
        Me.DGV_GL_TRANS_DETAILS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.GL_TRANS_DETAILSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsInventory = New WelvoVex.DsInventory()
        Me.LBL_TITLE = New System.Windows.Forms.Label()
        Me.Btn_export_to_excel = New Infragistics.Win.Misc.UltraButton()
        Me.BtnQuickPrint = New Infragistics.Win.Misc.UltraButton()
        Me.BtnResetGridLayout = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        CType(Me.DGV_GL_TRANS_DETAILS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GL_TRANS_DETAILSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsInventory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_GL_TRANS_DETAILS
        '
        Me.DGV_GL_TRANS_DETAILS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV_GL_TRANS_DETAILS.DataSource = Me.GL_TRANS_DETAILSBindingSource
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.MinWidth = 80
        UltraGridColumn1.Width = 115
        UltraGridColumn2.Header.Caption = "Acc Description"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.MinWidth = 100
        UltraGridColumn2.Width = 136
        UltraGridColumn3.Header.Caption = "Type"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.MinWidth = 60
        UltraGridColumn3.Width = 81
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.MinWidth = 90
        UltraGridColumn4.Width = 122
        UltraGridColumn5.Header.Caption = "Part Description"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.MinWidth = 90
        UltraGridColumn5.Width = 122
        Appearance17.TextHAlignAsString = "Right"
        UltraGridColumn6.CellAppearance = Appearance17
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.MinWidth = 60
        UltraGridColumn6.Width = 81
        Appearance1.TextHAlignAsString = "Right"
        UltraGridColumn7.CellAppearance = Appearance1
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Hidden = True
        UltraGridColumn7.MinWidth = 60
        UltraGridColumn7.Width = 65
        Appearance18.TextHAlignAsString = "Right"
        UltraGridColumn8.CellAppearance = Appearance18
        UltraGridColumn8.Format = "C2"
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.MinWidth = 60
        UltraGridColumn8.Width = 81
        Appearance2.TextHAlignAsString = "Right"
        UltraGridColumn9.CellAppearance = Appearance2
        UltraGridColumn9.Format = "C2"
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn9.MinWidth = 60
        UltraGridColumn9.Width = 81
        Appearance3.TextHAlignAsString = "Right"
        UltraGridColumn10.CellAppearance = Appearance3
        UltraGridColumn10.Format = "C2"
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn10.MinWidth = 60
        UltraGridColumn10.Width = 81
        Appearance4.TextHAlignAsString = "Right"
        UltraGridColumn11.CellAppearance = Appearance4
        UltraGridColumn11.Format = "C2"
        UltraGridColumn11.Header.VisiblePosition = 10
        UltraGridColumn11.MinWidth = 60
        UltraGridColumn11.Width = 81
        Appearance19.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance19.TextHAlignAsString = "Right"
        UltraGridColumn12.CellAppearance = Appearance19
        UltraGridColumn12.Format = "C2"
        UltraGridColumn12.Header.VisiblePosition = 11
        UltraGridColumn12.MinWidth = 80
        UltraGridColumn12.Width = 108
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12})
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.GroupByBox.Appearance = Appearance5
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance6
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance7.BackColor2 = System.Drawing.SystemColors.Control
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.GroupByBox.PromptAppearance = Appearance7
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.AllowRowSummaries = CType(3, Infragistics.Win.UltraWinGrid.AllowRowSummaries)
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.TextTrimming = CType(3, Infragistics.Win.TextTrimming)
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.CellAppearance = Appearance13
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.CellPadding = 0
        Appearance12.TextHAlignAsString = "Center"
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.Override.SummaryDisplayArea = CType(16, Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.ScrollBounds = CType(0, Infragistics.Win.UltraWinGrid.ScrollBounds)
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_GL_TRANS_DETAILS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_GL_TRANS_DETAILS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_GL_TRANS_DETAILS.Location = New System.Drawing.Point(12, 43)
        Me.DGV_GL_TRANS_DETAILS.Name = "DGV_GL_TRANS_DETAILS"
        Me.DGV_GL_TRANS_DETAILS.Size = New System.Drawing.Size(1110, 507)
        Me.DGV_GL_TRANS_DETAILS.TabIndex = 0
        Me.DGV_GL_TRANS_DETAILS.Text = "GL transactions Details"
        '
        'GL_TRANS_DETAILSBindingSource
        '
        Me.GL_TRANS_DETAILSBindingSource.DataMember = "GL_TRANS_DETAILS"
        Me.GL_TRANS_DETAILSBindingSource.DataSource = Me.DsInventory
        '
        'DsInventory
        '
        Me.DsInventory.DataSetName = "DsInventory"
        Me.DsInventory.EnforceConstraints = False
        Me.DsInventory.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'LBL_TITLE
        '
        Me.LBL_TITLE.AutoSize = True
        Me.LBL_TITLE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TITLE.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBL_TITLE.Location = New System.Drawing.Point(13, 16)
        Me.LBL_TITLE.Name = "LBL_TITLE"
        Me.LBL_TITLE.Size = New System.Drawing.Size(251, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TITLE, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_TITLE.TabIndex = 1
        Me.LBL_TITLE.Text = "Inventory Balances Details by GL Account:"
        '
        'Btn_export_to_excel
        '
        Me.Btn_export_to_excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.Image = My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel.Appearance = Appearance8
        Me.Btn_export_to_excel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_export_to_excel.Location = New System.Drawing.Point(1011, 12)
        Me.Btn_export_to_excel.Name = "Btn_export_to_excel"
        Me.Btn_export_to_excel.Size = New System.Drawing.Size(111, 24)
        Me.Btn_export_to_excel.TabIndex = 80
        Me.Btn_export_to_excel.Text = "Export to Excel"
        '
        'BtnQuickPrint
        '
        Me.BtnQuickPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.Image = My.Resources.Resources.Printer
        Me.BtnQuickPrint.Appearance = Appearance9
        Me.BtnQuickPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrint.Location = New System.Drawing.Point(915, 12)
        Me.BtnQuickPrint.Name = "BtnQuickPrint"
        Me.BtnQuickPrint.Size = New System.Drawing.Size(90, 24)
        Me.BtnQuickPrint.TabIndex = 81
        Me.BtnQuickPrint.Text = "Quick Print"
        '
        'BtnResetGridLayout
        '
        Me.BtnResetGridLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.Image = My.Resources.Resources.Layouts
        Me.BtnResetGridLayout.Appearance = Appearance16
        Me.BtnResetGridLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResetGridLayout.Location = New System.Drawing.Point(885, 13)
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
        'FGLtransDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1134, 562)
        Me.Controls.Add(Me.BtnResetGridLayout)
        Me.Controls.Add(Me.BtnQuickPrint)
        Me.Controls.Add(Me.Btn_export_to_excel)
        Me.Controls.Add(Me.LBL_TITLE)
        Me.Controls.Add(Me.DGV_GL_TRANS_DETAILS)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FGLtransDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Inventory Balances Details"
        CType(Me.DGV_GL_TRANS_DETAILS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GL_TRANS_DETAILSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsInventory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV_GL_TRANS_DETAILS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents LBL_TITLE As Label
    Friend WithEvents Btn_export_to_excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DsInventory As DsInventory
    Friend WithEvents GL_TRANS_DETAILSBindingSource As BindingSource
    Friend WithEvents BtnQuickPrint As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnResetGridLayout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
End Class
