<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSmartViewsForXamPivotGrid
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("SMART_VEWS", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SMARTVIEW_NAME")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FILE_PATH")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Load", 0)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Delete", 1)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.DGV_SMARTVIEWS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.SMART_VEWSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsSmartViews = New TorroRo.DsSmartViews()
        Me.TB_NAME = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Btn_Save = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_NAME = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CHK_ENABLE_DELETING = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        CType(Me.DGV_SMARTVIEWS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMART_VEWSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsSmartViews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_NAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_ENABLE_DELETING, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_SMARTVIEWS
        '
        Me.DGV_SMARTVIEWS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV_SMARTVIEWS.DataSource = Me.SMART_VEWSBindingSource
        Me.DGV_SMARTVIEWS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.Caption = "Smart View Name"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 264
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn2.Width = 100
        UltraGridColumn3.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance2.TextHAlignAsString = "Center"
        UltraGridColumn3.CellAppearance = Appearance2
        UltraGridColumn3.DefaultCellValue = "Load"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.NullText = "Load"
        UltraGridColumn3.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn3.Width = 79
        UltraGridColumn4.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance3.TextHAlignAsString = "Center"
        UltraGridColumn4.CellAppearance = Appearance3
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.NullText = "Delete"
        UltraGridColumn4.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn4.Width = 83
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4})
        Me.DGV_SMARTVIEWS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_SMARTVIEWS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_SMARTVIEWS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_SMARTVIEWS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_SMARTVIEWS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_SMARTVIEWS.Location = New System.Drawing.Point(12, 69)
        Me.DGV_SMARTVIEWS.Name = "DGV_SMARTVIEWS"
        Me.DGV_SMARTVIEWS.Size = New System.Drawing.Size(364, 184)
        Me.DGV_SMARTVIEWS.TabIndex = 0
        '
        'SMART_VEWSBindingSource
        '
        Me.SMART_VEWSBindingSource.DataMember = "SMART_VEWS"
        Me.SMART_VEWSBindingSource.DataSource = Me.DsSmartViews
        '
        'DsSmartViews
        '
        Me.DsSmartViews.DataSetName = "DsSmartViews"
        Me.DsSmartViews.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'TB_NAME
        '
        Me.TB_NAME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_NAME.Location = New System.Drawing.Point(111, 40)
        Me.TB_NAME.Name = "TB_NAME"
        Me.TB_NAME.Size = New System.Drawing.Size(218, 21)
        Me.TB_NAME.TabIndex = 1
        '
        'Btn_Save
        '
        Me.Btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Save.Location = New System.Drawing.Point(336, 40)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(40, 23)
        Me.Btn_Save.TabIndex = 2
        Me.Btn_Save.Text = "Save"
        '
        'LBL_NAME
        '
        Me.LBL_NAME.AutoSize = True
        Me.LBL_NAME.Location = New System.Drawing.Point(13, 43)
        Me.LBL_NAME.Name = "LBL_NAME"
        Me.LBL_NAME.Size = New System.Drawing.Size(91, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_NAME, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_NAME.TabIndex = 3
        Me.LBL_NAME.Text = "Smart View Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label3.Location = New System.Drawing.Point(140, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "Smart Views"
        '
        'CHK_ENABLE_DELETING
        '
        Me.CHK_ENABLE_DELETING.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance1.ForeColor = System.Drawing.Color.Black
        Me.CHK_ENABLE_DELETING.Appearance = Appearance1
        Me.CHK_ENABLE_DELETING.BackColor = System.Drawing.Color.Transparent
        Me.CHK_ENABLE_DELETING.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_ENABLE_DELETING.Location = New System.Drawing.Point(12, 259)
        Me.CHK_ENABLE_DELETING.Name = "CHK_ENABLE_DELETING"
        Me.CHK_ENABLE_DELETING.Size = New System.Drawing.Size(148, 20)
        Me.CHK_ENABLE_DELETING.TabIndex = 88
        Me.CHK_ENABLE_DELETING.Text = "Enable Deleting views"
        Me.CHK_ENABLE_DELETING.UseAppStyling = False
        '
        'AppStylistRuntime1
        '
        '
        'FSmartViewsForXamPivotGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(388, 284)
        Me.Controls.Add(Me.CHK_ENABLE_DELETING)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LBL_NAME)
        Me.Controls.Add(Me.Btn_Save)
        Me.Controls.Add(Me.TB_NAME)
        Me.Controls.Add(Me.DGV_SMARTVIEWS)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FSmartViewsForXamPivotGrid"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Smart Views"
        CType(Me.DGV_SMARTVIEWS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMART_VEWSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsSmartViews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_NAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ENABLE_DELETING, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DGV_SMARTVIEWS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents SMART_VEWSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DsSmartViews As TorroRo.DsSmartViews
    Friend WithEvents TB_NAME As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Btn_Save As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LBL_NAME As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CHK_ENABLE_DELETING As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
End Class
