<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLogicExtender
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ExtendedQuery", -1)
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Module")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartingColumnPosition")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LookUpColumnName")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsActive")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsHyperlink")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Query")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HtmlColor")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BackGroundColor")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreatedDate")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastUpdated")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QueryDescripton")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLogicExtender))
        Me.DGV_LOGIC_DEF = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ExtendedQueryBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BtnSave = New Infragistics.Win.Misc.UltraButton()
        Me.BtnAddNew = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_SqlEditor1 = New BravoBex.XamControls.UC_SqlEditor()
        Me.BtnDeleteSelected = New Infragistics.Win.Misc.UltraButton()
        Me.TbDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TbLastUpdate = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TbCreatedDate = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        CType(Me.DGV_LOGIC_DEF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtendedQueryBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbLastUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbCreatedDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_LOGIC_DEF
        '
        Me.DGV_LOGIC_DEF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGV_LOGIC_DEF.DataSource = Me.ExtendedQueryBindingSource
        Me.DGV_LOGIC_DEF.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn2.Header.VisiblePosition = 0
        UltraGridColumn2.Width = 97
        UltraGridColumn3.Header.VisiblePosition = 1
        UltraGridColumn3.Width = 143
        UltraGridColumn4.Header.VisiblePosition = 2
        UltraGridColumn4.Width = 146
        UltraGridColumn26.Header.VisiblePosition = 3
        UltraGridColumn26.Width = 70
        UltraGridColumn1.Header.VisiblePosition = 4
        UltraGridColumn1.Width = 91
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.Hidden = True
        UltraGridColumn5.Width = 128
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn6.Hidden = True
        UltraGridColumn6.Width = 86
        UltraGridColumn7.Header.VisiblePosition = 7
        UltraGridColumn7.Width = 104
        UltraGridColumn8.Header.VisiblePosition = 8
        UltraGridColumn8.Hidden = True
        UltraGridColumn8.Width = 64
        UltraGridColumn9.Header.VisiblePosition = 9
        UltraGridColumn9.Hidden = True
        UltraGridColumn9.Width = 70
        UltraGridColumn10.Header.VisiblePosition = 10
        UltraGridColumn10.Hidden = True
        UltraGridColumn10.Width = 97
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn26, UltraGridColumn1, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10})
        Me.DGV_LOGIC_DEF.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_LOGIC_DEF.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_LOGIC_DEF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_LOGIC_DEF.Location = New System.Drawing.Point(12, 75)
        Me.DGV_LOGIC_DEF.Name = "DGV_LOGIC_DEF"
        Me.DGV_LOGIC_DEF.Size = New System.Drawing.Size(672, 385)
        Me.DGV_LOGIC_DEF.TabIndex = 0
        Me.DGV_LOGIC_DEF.Text = "Extended Queries"
        '
        'ExtendedQueryBindingSource
        '
        Me.ExtendedQueryBindingSource.DataSource = GetType(BravoBex.Settings_Bdi.ExtendedQuery)
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(583, 46)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(101, 23)
        Me.BtnSave.TabIndex = 2
        Me.BtnSave.Text = "Save"
        '
        'BtnAddNew
        '
        Me.BtnAddNew.Location = New System.Drawing.Point(476, 46)
        Me.BtnAddNew.Name = "BtnAddNew"
        Me.BtnAddNew.Size = New System.Drawing.Size(101, 23)
        Me.BtnAddNew.TabIndex = 4
        Me.BtnAddNew.Text = "Add New"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "Logic Extender"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 468)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1241, 101)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label2.TabIndex = 118
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(704, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label3.TabIndex = 119
        Me.Label3.Text = "Query"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(695, 439)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label4.TabIndex = 125
        Me.Label4.Text = "Created:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(892, 439)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label5.TabIndex = 126
        Me.Label5.Text = "Last Update:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(692, 321)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label6.TabIndex = 127
        Me.Label6.Text = "Description:"
        '
        'ElementHost1
        '
        Me.ElementHost1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElementHost1.Location = New System.Drawing.Point(690, 75)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(567, 233)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHost1.TabIndex = 121
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.UC_SqlEditor1
        '
        'BtnDeleteSelected
        '
        Me.BtnDeleteSelected.Location = New System.Drawing.Point(369, 46)
        Me.BtnDeleteSelected.Name = "BtnDeleteSelected"
        Me.BtnDeleteSelected.Size = New System.Drawing.Size(101, 23)
        Me.BtnDeleteSelected.TabIndex = 120
        Me.BtnDeleteSelected.Text = "Detete Selected"
        '
        'TbDescription
        '
        Me.TbDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbDescription.Location = New System.Drawing.Point(690, 339)
        Me.TbDescription.Multiline = True
        Me.TbDescription.Name = "TbDescription"
        Me.TbDescription.ShowOverflowIndicator = True
        Me.TbDescription.Size = New System.Drawing.Size(567, 90)
        Me.TbDescription.TabIndex = 122
        '
        'TbLastUpdate
        '
        Me.TbLastUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TbLastUpdate.Enabled = False
        Me.TbLastUpdate.Location = New System.Drawing.Point(966, 435)
        Me.TbLastUpdate.Name = "TbLastUpdate"
        Me.TbLastUpdate.Size = New System.Drawing.Size(127, 21)
        Me.TbLastUpdate.TabIndex = 123
        '
        'TbCreatedDate
        '
        Me.TbCreatedDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TbCreatedDate.Enabled = False
        Me.TbCreatedDate.Location = New System.Drawing.Point(748, 435)
        Me.TbCreatedDate.Name = "TbCreatedDate"
        Me.TbCreatedDate.Size = New System.Drawing.Size(127, 21)
        Me.TbCreatedDate.TabIndex = 124
        '
        'FLogicExtender
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1269, 575)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TbCreatedDate)
        Me.Controls.Add(Me.TbLastUpdate)
        Me.Controls.Add(Me.TbDescription)
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.BtnDeleteSelected)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnAddNew)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.DGV_LOGIC_DEF)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1150, 500)
        Me.Name = "FLogicExtender"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Logic Extender"
        CType(Me.DGV_LOGIC_DEF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtendedQueryBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbLastUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbCreatedDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
  Friend WithEvents DGV_LOGIC_DEF As Infragistics.Win.UltraWinGrid.UltraGrid
  Friend WithEvents BtnSave As Infragistics.Win.Misc.UltraButton
  Friend WithEvents BtnAddNew As Infragistics.Win.Misc.UltraButton
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents BtnDeleteSelected As Infragistics.Win.Misc.UltraButton
  Friend WithEvents ExtendedQueryBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
  Friend UC_SqlEditor1 As BravoBex.XamControls.UC_SqlEditor
  Friend WithEvents TbDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents TbLastUpdate As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents TbCreatedDate As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents Label4 As Label
  Friend WithEvents Label5 As Label
  Friend WithEvents Label6 As Label
End Class
