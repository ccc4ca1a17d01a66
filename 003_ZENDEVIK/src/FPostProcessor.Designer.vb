<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPostProcessor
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
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("PostProcessorScript", -1)
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Module")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QueryType")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WhereClauseValidation1")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WhereClauseValidation2")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WhereClauseValidation3")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WhereClauseValidation4")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsActive")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ScriptName")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Query")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPostProcessor))
        Dim PropertySettings2 As Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings = New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True])
        Dim PropertySettings13 As Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings = New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default])
        Dim PropertySettings14 As Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings = New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default])
        Dim PropertySettings4 As Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings = New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False])
        Dim PropertySettings5 As Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings = New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default])
        Dim PropertySettings6 As Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings = New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default])
        Dim PropertySettings7 As Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings = New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default])
        Dim PropertySettings8 As Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings = New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default])
        Dim PropertySettings3 As Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings = New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default])
        Me.DGV_LOGIC_DEF = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PostProcessorScriptsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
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
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.BtnDeleteSelected = New Infragistics.Win.Misc.UltraButton()
        Me.TbValidationRule1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TbValidationRule2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.DGV_LOGIC_DEF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PostProcessorScriptsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbValidationRule1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbValidationRule2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_LOGIC_DEF
        '
        Me.DGV_LOGIC_DEF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGV_LOGIC_DEF.DataSource = Me.PostProcessorScriptsBindingSource
        Me.DGV_LOGIC_DEF.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn19.Header.VisiblePosition = 0
        UltraGridColumn19.Width = 277
        UltraGridColumn20.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn20.Header.Caption = "Script Type"
        UltraGridColumn20.Header.VisiblePosition = 2
        UltraGridColumn20.Width = 102
        UltraGridColumn21.Header.VisiblePosition = 4
        UltraGridColumn21.Hidden = True
        UltraGridColumn21.Width = 84
        UltraGridColumn22.Header.VisiblePosition = 6
        UltraGridColumn22.Hidden = True
        UltraGridColumn22.Width = 137
        UltraGridColumn25.Header.VisiblePosition = 5
        UltraGridColumn25.Hidden = True
        UltraGridColumn25.Width = 161
        UltraGridColumn26.Header.VisiblePosition = 7
        UltraGridColumn26.Hidden = True
        UltraGridColumn26.Width = 213
        UltraGridColumn2.Header.VisiblePosition = 3
        UltraGridColumn2.Width = 63
        UltraGridColumn3.Header.VisiblePosition = 1
        UltraGridColumn3.Width = 209
        UltraGridColumn1.Header.VisiblePosition = 8
        UltraGridColumn1.Hidden = True
        UltraGridColumn1.Width = 224
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn25, UltraGridColumn26, UltraGridColumn2, UltraGridColumn3, UltraGridColumn1})
        Me.DGV_LOGIC_DEF.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.DGV_LOGIC_DEF.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_LOGIC_DEF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_LOGIC_DEF.Location = New System.Drawing.Point(12, 75)
        Me.DGV_LOGIC_DEF.Name = "DGV_LOGIC_DEF"
        Me.DGV_LOGIC_DEF.Size = New System.Drawing.Size(672, 320)
        Me.DGV_LOGIC_DEF.TabIndex = 0
        Me.DGV_LOGIC_DEF.Text = "Extended Queries"
        '
        'PostProcessorScriptsBindingSource
        '
        Me.PostProcessorScriptsBindingSource.DataSource = GetType(VelviDex.Settings.PostProcessorScript)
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
        Me.Label1.Size = New System.Drawing.Size(150, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, PropertySettings2)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "Post Processor"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 409)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, PropertySettings13)
        Me.Label2.TabIndex = 118
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(704, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, PropertySettings14)
        Me.Label3.TabIndex = 119
        Me.Label3.Text = "Query"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkRed
        Me.Label4.Location = New System.Drawing.Point(15, 422)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(770, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, PropertySettings4)
        Me.Label4.TabIndex = 122
        Me.Label4.Text = "Warning: updates done through this module might be irreversible. Test on a pilot " & _
    "database first."
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(695, 342)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, PropertySettings5)
        Me.Label5.TabIndex = 125
        Me.Label5.Text = "Validation Rule 1:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(695, 373)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, PropertySettings6)
        Me.Label6.TabIndex = 126
        Me.Label6.Text = "Validation Rule 2:"
        '
        'ElementHost1
        '
        Me.ElementHost1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElementHost1.Location = New System.Drawing.Point(690, 75)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(567, 257)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost1, PropertySettings7)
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
        'TbValidationRule1
        '
        Me.TbValidationRule1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbValidationRule1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PostProcessorScriptsBindingSource, "WhereClauseValidation1", True))
        Me.TbValidationRule1.Location = New System.Drawing.Point(791, 338)
        Me.TbValidationRule1.Name = "TbValidationRule1"
        Me.TbValidationRule1.ReadOnly = True
        Me.TbValidationRule1.ShowOverflowIndicator = True
        Me.TbValidationRule1.Size = New System.Drawing.Size(466, 21)
        Me.TbValidationRule1.TabIndex = 123
        '
        'TbValidationRule2
        '
        Me.TbValidationRule2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbValidationRule2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PostProcessorScriptsBindingSource, "WhereClauseValidation2", True))
        Me.TbValidationRule2.Location = New System.Drawing.Point(791, 365)
        Me.TbValidationRule2.Name = "TbValidationRule2"
        Me.TbValidationRule2.ReadOnly = True
        Me.TbValidationRule2.ShowOverflowIndicator = True
        Me.TbValidationRule2.Size = New System.Drawing.Size(466, 21)
        Me.TbValidationRule2.TabIndex = 124
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(791, 395)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(136, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label7, PropertySettings8)
        Me.Label7.TabIndex = 127
        Me.Label7.Text = "For Oracle replace @ with :"
        '
        'FPostProcessor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1269, 483)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TbValidationRule2)
        Me.Controls.Add(Me.TbValidationRule1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.BtnDeleteSelected)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnAddNew)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.DGV_LOGIC_DEF)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FPostProcessor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, PropertySettings3)
        Me.Text = "Post Processor"
        CType(Me.DGV_LOGIC_DEF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PostProcessorScriptsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbValidationRule1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbValidationRule2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV_LOGIC_DEF As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents BtnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnAddNew As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnDeleteSelected As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend UC_SqlEditor1 As BravoBex.XamControls.UC_SqlEditor
    Friend WithEvents PostProcessorScriptsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TbValidationRule1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TbValidationRule2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As Label
End Class
