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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ExtendedQuery", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Module")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartingColumnPosition")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FieldFormat")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Caption")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LookUpColumnName")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsActive")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Query")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HtmlColor")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BackGroundColor")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CreatedDate")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastUpdated")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QueryDescripton")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsHyperlink")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ColShowAvailableFields", 0)
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "TORSATRA365", Infragistics.Win.DefaultableBoolean.[True])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLogicExtender))
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ChkLogicExtenderShowOptions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.DGV_LOGIC_DEF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtendedQueryBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbLastUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbCreatedDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkLogicExtenderShowOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_LOGIC_DEF
        '
        Me.DGV_LOGIC_DEF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV_LOGIC_DEF.DataSource = Me.ExtendedQueryBindingSource
        Appearance1.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance1.BorderColor = System.Drawing.Color.Brown
        Appearance1.BorderColor2 = System.Drawing.Color.Red
        Me.DGV_LOGIC_DEF.DisplayLayout.Appearance = Appearance1
        Me.DGV_LOGIC_DEF.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 314
        UltraGridColumn16.Header.Caption = "Position in Grid"
        UltraGridColumn16.Header.VisiblePosition = 1
        UltraGridColumn16.Width = 195
        UltraGridColumn11.Header.Caption = "Format (optional)"
        UltraGridColumn11.Header.VisiblePosition = 2
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 110
        UltraGridColumn12.Header.VisiblePosition = 3
        UltraGridColumn12.Hidden = True
        UltraGridColumn12.Width = 142
        UltraGridColumn2.Header.VisiblePosition = 4
        UltraGridColumn2.Hidden = True
        UltraGridColumn2.Width = 114
        UltraGridColumn3.Header.VisiblePosition = 5
        UltraGridColumn3.Width = 100
        UltraGridColumn4.Header.VisiblePosition = 6
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.Width = 128
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Hidden = True
        UltraGridColumn8.Width = 86
        UltraGridColumn5.Header.VisiblePosition = 8
        UltraGridColumn5.Width = 128
        UltraGridColumn6.Header.VisiblePosition = 9
        UltraGridColumn6.Hidden = True
        UltraGridColumn6.Width = 64
        UltraGridColumn7.Header.VisiblePosition = 10
        UltraGridColumn7.Hidden = True
        UltraGridColumn7.Width = 70
        UltraGridColumn9.Header.VisiblePosition = 11
        UltraGridColumn9.Hidden = True
        UltraGridColumn9.Width = 97
        UltraGridColumn10.Header.VisiblePosition = 12
        UltraGridColumn10.Hidden = True
        UltraGridColumn10.Width = 90
        UltraGridColumn13.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance13.TextHAlignAsString = "Center"
        UltraGridColumn13.CellButtonAppearance = Appearance13
        UltraGridColumn13.Header.Caption = "Show Fields"
        UltraGridColumn13.Header.VisiblePosition = 13
        UltraGridColumn13.MaxWidth = 110
        UltraGridColumn13.MinWidth = 95
        UltraGridColumn13.NullText = "Show Fields"
        UltraGridColumn13.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn13.Width = 110
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn16, UltraGridColumn11, UltraGridColumn12, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn8, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn9, UltraGridColumn10, UltraGridColumn13})
        Me.DGV_LOGIC_DEF.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_LOGIC_DEF.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_LOGIC_DEF.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Appearance8.FontData.SizeInPoints = 8.0!
        Me.DGV_LOGIC_DEF.DisplayLayout.Override.HeaderAppearance = Appearance8
        Me.DGV_LOGIC_DEF.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_LOGIC_DEF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_LOGIC_DEF.Location = New System.Drawing.Point(12, 75)
        Me.DGV_LOGIC_DEF.Name = "DGV_LOGIC_DEF"
        Me.DGV_LOGIC_DEF.Size = New System.Drawing.Size(868, 415)
        Me.DGV_LOGIC_DEF.TabIndex = 0
        UltraToolTipInfo2.Enabled = Infragistics.Win.DefaultableBoolean.True
        UltraToolTipInfo2.ToolTipTitle = "TORSATRA365"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.DGV_LOGIC_DEF, UltraToolTipInfo2)
        Me.DGV_LOGIC_DEF.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ExtendedQueryBindingSource
        '
        Me.ExtendedQueryBindingSource.DataSource = GetType(BravoBex.LogicExtender.ExtendedQuery)
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSave.Location = New System.Drawing.Point(779, 46)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(101, 23)
        Me.BtnSave.TabIndex = 2
        Me.BtnSave.Text = "Save"
        '
        'BtnAddNew
        '
        Me.BtnAddNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAddNew.Location = New System.Drawing.Point(672, 46)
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
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.ApplyAppStyling = Infragistics.Win.AppStyling.Runtime.ApplyAppStyling.None
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 508)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1406, 93)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Label2.TabIndex = 118
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(886, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 119
        Me.Label3.Text = "Query"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(1022, 373)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 125
        Me.Label4.Text = "Created:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(1219, 373)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 126
        Me.Label5.Text = "Last Update:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(891, 373)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label6.TabIndex = 127
        Me.Label6.Text = "Description:"
        '
        'ElementHost1
        '
        Me.ElementHost1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElementHost1.Location = New System.Drawing.Point(889, 75)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(533, 280)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHost1.TabIndex = 121
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.UC_SqlEditor1
        '
        'BtnDeleteSelected
        '
        Me.BtnDeleteSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDeleteSelected.Location = New System.Drawing.Point(565, 46)
        Me.BtnDeleteSelected.Name = "BtnDeleteSelected"
        Me.BtnDeleteSelected.Size = New System.Drawing.Size(101, 23)
        Me.BtnDeleteSelected.TabIndex = 120
        Me.BtnDeleteSelected.Text = "Delete Selected"
        '
        'TbDescription
        '
        Me.TbDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbDescription.Location = New System.Drawing.Point(889, 396)
        Me.TbDescription.Multiline = True
        Me.TbDescription.Name = "TbDescription"
        Me.TbDescription.ShowOverflowIndicator = True
        Me.TbDescription.Size = New System.Drawing.Size(533, 94)
        Me.TbDescription.TabIndex = 122
        Me.TbDescription.UseAppStyling = False
        '
        'TbLastUpdate
        '
        Me.TbLastUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbLastUpdate.Enabled = False
        Me.TbLastUpdate.Location = New System.Drawing.Point(1293, 369)
        Me.TbLastUpdate.Name = "TbLastUpdate"
        Me.TbLastUpdate.Size = New System.Drawing.Size(127, 21)
        Me.TbLastUpdate.TabIndex = 123
        Me.TbLastUpdate.UseAppStyling = False
        '
        'TbCreatedDate
        '
        Me.TbCreatedDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbCreatedDate.Enabled = False
        Me.TbCreatedDate.Location = New System.Drawing.Point(1075, 369)
        Me.TbCreatedDate.Name = "TbCreatedDate"
        Me.TbCreatedDate.Size = New System.Drawing.Size(127, 21)
        Me.TbCreatedDate.TabIndex = 124
        Me.TbCreatedDate.UseAppStyling = False
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 15000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Standard
        Me.UltraToolTipManager1.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        Me.UltraToolTipManager1.ToolTipTitle = "TORSATRA"
        Appearance7.BackColor2 = System.Drawing.Color.Teal
        Me.UltraToolTipManager1.ToolTipTitleAppearance = Appearance7
        Me.UltraToolTipManager1.UseAppStyling = False
        '
        'ChkLogicExtenderShowOptions
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Me.ChkLogicExtenderShowOptions.Appearance = Appearance12
        Me.ChkLogicExtenderShowOptions.BackColor = System.Drawing.Color.Transparent
        Me.ChkLogicExtenderShowOptions.BackColorInternal = System.Drawing.Color.Transparent
        Me.ChkLogicExtenderShowOptions.Checked = My.MySettings.Default.ChkLogicExtenderShowOptions
        Me.ChkLogicExtenderShowOptions.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ChkLogicExtenderShowOptions", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ChkLogicExtenderShowOptions.Location = New System.Drawing.Point(12, 48)
        Me.ChkLogicExtenderShowOptions.Name = "ChkLogicExtenderShowOptions"
        Me.ChkLogicExtenderShowOptions.Size = New System.Drawing.Size(186, 20)
        Me.ChkLogicExtenderShowOptions.TabIndex = 128
        Me.ChkLogicExtenderShowOptions.Text = "Show Optional Properties"
        Me.ChkLogicExtenderShowOptions.UseAppStyling = False
        '
        'FLogicExtender
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1434, 611)
        Me.Controls.Add(Me.ChkLogicExtenderShowOptions)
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
        Me.MinimumSize = New System.Drawing.Size(1200, 590)
        Me.Name = "FLogicExtender"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.Text = "Logic Extender"
        CType(Me.DGV_LOGIC_DEF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtendedQueryBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbLastUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbCreatedDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkLogicExtenderShowOptions, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents ChkLogicExtenderShowOptions As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
