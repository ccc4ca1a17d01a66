Namespace LogicExtender
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLogicExtenderForGridsCommon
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Queries", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Id")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GridName")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GridFriendlyName")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartingColumnPosition")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Query")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QueryDescription")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsActive")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HtmlColor")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BackGroundColor")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "TORSATRA365", Infragistics.Win.DefaultableBoolean.[True])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLogicExtenderForGridsCommon))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.DGV_LOGIC_DEF = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ExtendedQueryForGridBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BtnSave = New Infragistics.Win.Misc.UltraButton()
        Me.BtnAddNew = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_SqlEditor1 = New BravoBex.XamControls.UC_SqlEditor()
        Me.BtnDeleteSelected = New Infragistics.Win.Misc.UltraButton()
        Me.TbDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TbAvailableParameters = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        CType(Me.DGV_LOGIC_DEF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtendedQueryForGridBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbAvailableParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_LOGIC_DEF
        '
        Me.DGV_LOGIC_DEF.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_LOGIC_DEF.DataSource = Me.ExtendedQueryForGridBindingSource
        Appearance1.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance1.BorderColor = System.Drawing.Color.Brown
        Appearance1.BorderColor2 = System.Drawing.Color.Red
        Me.DGV_LOGIC_DEF.DisplayLayout.Appearance = Appearance1
        Me.DGV_LOGIC_DEF.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 54
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 77
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 117
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 127
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 82
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Width = 103
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Width = 67
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Width = 126
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn9.Width = 104
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9})
        Me.DGV_LOGIC_DEF.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_LOGIC_DEF.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_LOGIC_DEF.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Appearance2.FontData.SizeInPoints = 8.0!
        Me.DGV_LOGIC_DEF.DisplayLayout.Override.HeaderAppearance = Appearance2
        Me.DGV_LOGIC_DEF.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_LOGIC_DEF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_LOGIC_DEF.Location = New System.Drawing.Point(12, 75)
        Me.DGV_LOGIC_DEF.Name = "DGV_LOGIC_DEF"
        Me.DGV_LOGIC_DEF.Size = New System.Drawing.Size(878, 280)
        Me.DGV_LOGIC_DEF.TabIndex = 0
        UltraToolTipInfo1.Enabled = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolTipInfo1.ToolTipTitle = "TORSATRA365"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.DGV_LOGIC_DEF, UltraToolTipInfo1)
        Me.DGV_LOGIC_DEF.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ExtendedQueryForGridBindingSource
        '
        Me.ExtendedQueryForGridBindingSource.DataMember = "Queries"
        Me.ExtendedQueryForGridBindingSource.DataSource = GetType(BravoBex.LogicExtender.ExtendedQueriesForGrid)
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSave.Location = New System.Drawing.Point(789, 46)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(101, 23)
        Me.BtnSave.TabIndex = 2
        Me.BtnSave.Text = "Save"
        '
        'BtnAddNew
        '
        Me.BtnAddNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAddNew.Location = New System.Drawing.Point(682, 46)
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
        Me.InboxControlStyler1.ApplyAppStyling = Infragistics.Win.AppStyling.Runtime.ApplyAppStyling.[Default]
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
        Me.Label2.Size = New System.Drawing.Size(1416, 93)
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
        Me.Label3.Location = New System.Drawing.Point(896, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 119
        Me.Label3.Text = "Query"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(901, 373)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label6.TabIndex = 127
        Me.Label6.Text = "Description:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(13, 373)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(309, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 130
        Me.Label4.Text = "Available fields to be used as parameters (filters) in the Sql Script"
        '
        'ElementHost1
        '
        Me.ElementHost1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElementHost1.Location = New System.Drawing.Point(899, 75)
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
        Me.BtnDeleteSelected.Location = New System.Drawing.Point(575, 46)
        Me.BtnDeleteSelected.Name = "BtnDeleteSelected"
        Me.BtnDeleteSelected.Size = New System.Drawing.Size(101, 23)
        Me.BtnDeleteSelected.TabIndex = 120
        Me.BtnDeleteSelected.Text = "Delete Selected"
        '
        'TbDescription
        '
        Me.TbDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbDescription.Location = New System.Drawing.Point(899, 396)
        Me.TbDescription.Multiline = True
        Me.TbDescription.Name = "TbDescription"
        Me.TbDescription.ShowOverflowIndicator = True
        Me.TbDescription.Size = New System.Drawing.Size(533, 94)
        Me.TbDescription.TabIndex = 122
        Me.TbDescription.UseAppStyling = False
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 15000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Standard
        Me.UltraToolTipManager1.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        Me.UltraToolTipManager1.ToolTipTitle = "TORSATRA"
        Appearance3.BackColor2 = System.Drawing.Color.Teal
        Me.UltraToolTipManager1.ToolTipTitleAppearance = Appearance3
        Me.UltraToolTipManager1.UseAppStyling = False
        '
        'TbAvailableParameters
        '
        Me.TbAvailableParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbAvailableParameters.Location = New System.Drawing.Point(12, 396)
        Me.TbAvailableParameters.Multiline = True
        Me.TbAvailableParameters.Name = "TbAvailableParameters"
        Me.TbAvailableParameters.ShowOverflowIndicator = True
        Me.TbAvailableParameters.Size = New System.Drawing.Size(878, 94)
        Me.TbAvailableParameters.TabIndex = 129
        Me.TbAvailableParameters.UseAppStyling = False
        '
        'FLogicExtenderForGridsCommon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1444, 611)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TbAvailableParameters)
        Me.Controls.Add(Me.Label6)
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
        Me.Name = "FLogicExtenderForGridsCommon"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.Text = "Logic Extender for Grids"
        CType(Me.DGV_LOGIC_DEF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtendedQueryForGridBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbAvailableParameters, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend UC_SqlEditor1 As BravoBex.XamControls.UC_SqlEditor
    Friend WithEvents TbDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents ExtendedQueryForGridBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TbAvailableParameters As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
End Namespace
