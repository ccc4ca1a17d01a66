<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFormulaBuilder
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
        Dim FORMULALabel As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Formulas", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FormulaName")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FormulaExpression")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DataType")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DecimalPlaces")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PositionInGrid")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BtnFormulaEditor", 0)
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ComboDataType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ComboDecimals = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.BtnAddCalculatedField = New Infragistics.Win.Misc.UltraButton()
        Me.BtnSave = New Infragistics.Win.Misc.UltraButton()
        Me.TB_FORMULA = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.FormulasBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsFormulas = New TorroRo.DsFormulas()
        Me.DGV_CALC_FIELDS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TbDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        FORMULALabel = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Dim Label3 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        CType(Me.ComboDataType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboDecimals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_FORMULA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FormulasBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsFormulas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_CALC_FIELDS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FORMULALabel
        '
        FORMULALabel.AutoSize = True
        FORMULALabel.BackColor = System.Drawing.Color.Transparent
        FORMULALabel.Location = New System.Drawing.Point(659, 70)
        FORMULALabel.Name = "FORMULALabel"
        FORMULALabel.Size = New System.Drawing.Size(320, 13)
        Me.InboxControlStyler1.SetStyleSettings(FORMULALabel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        FORMULALabel.TabIndex = 103
        FORMULALabel.Text = "Formula for selected field (use the Formula Editor button in the grid)"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.BackColor = System.Drawing.Color.Transparent
        Label1.Location = New System.Drawing.Point(659, 263)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(143, 13)
        Me.InboxControlStyler1.SetStyleSettings(Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Label1.TabIndex = 106
        Label1.Text = "Description for selected field."
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.BackColor = System.Drawing.Color.Transparent
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label2.Location = New System.Drawing.Point(413, 9)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(147, 20)
        Me.InboxControlStyler1.SetStyleSettings(Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Label2.TabIndex = 107
        Label2.Text = "Calculated Fields"
        '
        'ComboDataType
        '
        Me.ComboDataType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        ValueListItem1.DataValue = "Percent"
        ValueListItem1.DisplayText = "Percent"
        ValueListItem2.DataValue = "Decimal"
        ValueListItem2.DisplayText = "Decimal"
        ValueListItem3.DataValue = "Integer"
        ValueListItem3.DisplayText = "Integer"
        ValueListItem4.DataValue = "Date"
        ValueListItem4.DisplayText = "Date"
        ValueListItem5.DataValue = "String"
        ValueListItem5.DisplayText = "String"
        ValueListItem6.DataValue = "Bit"
        ValueListItem6.DisplayText = "True/False"
        Me.ComboDataType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.ComboDataType.Location = New System.Drawing.Point(781, 10)
        Me.ComboDataType.Name = "ComboDataType"
        Me.ComboDataType.Size = New System.Drawing.Size(51, 21)
        Me.ComboDataType.TabIndex = 108
        Me.ComboDataType.Visible = False
        '
        'ComboDecimals
        '
        Me.ComboDecimals.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        ValueListItem7.DataValue = CType(0, Short)
        ValueListItem7.DisplayText = "0"
        ValueListItem8.DataValue = CType(1, Short)
        ValueListItem8.DisplayText = "1"
        ValueListItem9.DataValue = CType(2, Short)
        ValueListItem9.DisplayText = "2"
        ValueListItem10.DataValue = CType(3, Short)
        ValueListItem10.DisplayText = "3"
        ValueListItem11.DataValue = CType(4, Short)
        ValueListItem11.DisplayText = "4"
        Me.ComboDecimals.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11})
        Me.ComboDecimals.Location = New System.Drawing.Point(631, 9)
        Me.ComboDecimals.Name = "ComboDecimals"
        Me.ComboDecimals.Size = New System.Drawing.Size(57, 21)
        Me.ComboDecimals.TabIndex = 109
        Me.ComboDecimals.Visible = False
        '
        'BtnAddCalculatedField
        '
        Appearance5.Image = Global.TorroRo.My.Resources.Resources.CalculatedField
        Me.BtnAddCalculatedField.Appearance = Appearance5
        Me.BtnAddCalculatedField.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnAddCalculatedField.Location = New System.Drawing.Point(334, 48)
        Me.BtnAddCalculatedField.Name = "BtnAddCalculatedField"
        Me.BtnAddCalculatedField.Size = New System.Drawing.Size(155, 38)
        Me.BtnAddCalculatedField.TabIndex = 106
        Me.BtnAddCalculatedField.Text = "Add Calculated Field"
        '
        'BtnSave
        '
        Appearance6.Image = Global.TorroRo.My.Resources.Resources.Save
        Me.BtnSave.Appearance = Appearance6
        Me.BtnSave.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnSave.Location = New System.Drawing.Point(495, 48)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(155, 38)
        Me.BtnSave.TabIndex = 0
        Me.BtnSave.Text = "Save"
        '
        'TB_FORMULA
        '
        Me.TB_FORMULA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_FORMULA.AutoSize = False
        Me.TB_FORMULA.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FormulasBindingSource, "FormulaExpression", True))
        Me.TB_FORMULA.Location = New System.Drawing.Point(662, 89)
        Me.TB_FORMULA.Multiline = True
        Me.TB_FORMULA.Name = "TB_FORMULA"
        Me.TB_FORMULA.ReadOnly = True
        Me.TB_FORMULA.ShowOverflowIndicator = True
        Me.TB_FORMULA.Size = New System.Drawing.Size(349, 154)
        Me.TB_FORMULA.TabIndex = 104
        '
        'FormulasBindingSource
        '
        Me.FormulasBindingSource.DataMember = "Formulas"
        Me.FormulasBindingSource.DataSource = Me.DsFormulas
        '
        'DsFormulas
        '
        Me.DsFormulas.DataSetName = "DsFormulas"
        Me.DsFormulas.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'DGV_CALC_FIELDS
        '
        Me.DGV_CALC_FIELDS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGV_CALC_FIELDS.DataSource = Me.FormulasBindingSource
        Me.DGV_CALC_FIELDS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 232
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn2.Width = 182
        UltraGridColumn3.Header.VisiblePosition = 4
        UltraGridColumn3.Hidden = True
        UltraGridColumn3.Width = 85
        UltraGridColumn4.EditorComponent = Me.ComboDataType
        UltraGridColumn4.Header.VisiblePosition = 2
        UltraGridColumn4.Width = 112
        Appearance3.TextHAlignAsString = "Right"
        UltraGridColumn5.CellAppearance = Appearance3
        UltraGridColumn5.EditorComponent = Me.ComboDecimals
        UltraGridColumn5.Header.VisiblePosition = 3
        UltraGridColumn5.Width = 76
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Width = 99
        UltraGridColumn7.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance1.Image = Global.TorroRo.My.Resources.Resources.Formulas
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        UltraGridColumn7.CellButtonAppearance = Appearance1
        UltraGridColumn7.Header.Caption = "Formula Editor"
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.NullText = ""
        UltraGridColumn7.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn7.Width = 104
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7})
        Me.DGV_CALC_FIELDS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_CALC_FIELDS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_CALC_FIELDS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CALC_FIELDS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Appearance2.TextVAlignAsString = "Middle"
        Me.DGV_CALC_FIELDS.DisplayLayout.Override.CellAppearance = Appearance2
        Me.DGV_CALC_FIELDS.DisplayLayout.Override.MinRowHeight = 26
        Me.DGV_CALC_FIELDS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CALC_FIELDS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_CALC_FIELDS.Location = New System.Drawing.Point(12, 92)
        Me.DGV_CALC_FIELDS.Name = "DGV_CALC_FIELDS"
        Me.DGV_CALC_FIELDS.Size = New System.Drawing.Size(644, 317)
        Me.DGV_CALC_FIELDS.TabIndex = 1
        Me.DGV_CALC_FIELDS.Text = "UltraGrid1"
        '
        'TbDescription
        '
        Me.TbDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbDescription.AutoSize = False
        Me.TbDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FormulasBindingSource, "Description", True))
        Me.TbDescription.Location = New System.Drawing.Point(662, 281)
        Me.TbDescription.Multiline = True
        Me.TbDescription.Name = "TbDescription"
        Me.TbDescription.ShowOverflowIndicator = True
        Me.TbDescription.Size = New System.Drawing.Size(352, 128)
        Me.TbDescription.TabIndex = 105
        '
        'Label3
        '
        Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label3.AutoSize = True
        Label3.BackColor = System.Drawing.Color.Transparent
        Label3.Location = New System.Drawing.Point(9, 428)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(383, 13)
        Me.InboxControlStyler1.SetStyleSettings(Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Label3.TabIndex = 110
        Label3.Text = "** To delete a calculated field select the row and press Delete on your keyboard"
        '
        'FFormulaBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1023, 450)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Me.ComboDecimals)
        Me.Controls.Add(Me.ComboDataType)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnAddCalculatedField)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.TbDescription)
        Me.Controls.Add(Me.DGV_CALC_FIELDS)
        Me.Controls.Add(FORMULALabel)
        Me.Controls.Add(Me.TB_FORMULA)
        Me.MaximizeBox = False
        Me.Name = "FFormulaBuilder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Calculated Fields"
        CType(Me.ComboDataType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboDecimals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_FORMULA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FormulasBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsFormulas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_CALC_FIELDS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DGV_CALC_FIELDS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TB_FORMULA As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BtnAddCalculatedField As Infragistics.Win.Misc.UltraButton
    Friend WithEvents FormulasBindingSource As BindingSource
    Friend WithEvents DsFormulas As DsFormulas
    Friend WithEvents TbDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents ComboDataType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ComboDecimals As Infragistics.Win.UltraWinEditors.UltraComboEditor
End Class
