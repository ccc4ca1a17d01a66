<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FCellFormat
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.CP_Background = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnCloseApply = New Infragistics.Win.Misc.UltraButton()
        Me.BtnCancell = New Infragistics.Win.Misc.UltraButton()
        Me.FontSizeChooser = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CP_FontColor = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.CHK_BOLD = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_UNDERLINED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.CP_Background, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FontSizeChooser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CP_FontColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_BOLD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_UNDERLINED, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CP_Background
        '
        Me.CP_Background.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CP_Background.Color = System.Drawing.Color.OrangeRed
        Me.CP_Background.Location = New System.Drawing.Point(116, 12)
        Me.CP_Background.Name = "CP_Background"
        Appearance1.BackColor = System.Drawing.Color.Yellow
        Appearance1.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.CP_Background.NullTextAppearance = Appearance1
        Me.CP_Background.Size = New System.Drawing.Size(127, 19)
        Me.CP_Background.Style = Infragistics.Win.UltraColorPalette.ColorPickerEditorStyle.ColorTextAndSelect
        Me.CP_Background.TabIndex = 0
        Me.CP_Background.Text = "OrangeRed"
        Me.CP_Background.UseAppStyling = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Background Color"
        '
        'BtnCloseApply
        '
        Me.BtnCloseApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCloseApply.Location = New System.Drawing.Point(153, 128)
        Me.BtnCloseApply.Name = "BtnCloseApply"
        Me.BtnCloseApply.Size = New System.Drawing.Size(90, 23)
        Me.BtnCloseApply.TabIndex = 2
        Me.BtnCloseApply.Text = "Close && Apply"
        '
        'BtnCancell
        '
        Me.BtnCancell.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancell.Location = New System.Drawing.Point(57, 128)
        Me.BtnCancell.Name = "BtnCancell"
        Me.BtnCancell.Size = New System.Drawing.Size(90, 23)
        Me.BtnCancell.TabIndex = 3
        Me.BtnCancell.Text = "Cancel"
        '
        'FontSizeChooser
        '
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = CType(9, Short)
        ValueListItem2.DataValue = CType(10, Short)
        ValueListItem3.DataValue = CType(12, Short)
        ValueListItem4.DataValue = CType(14, Short)
        ValueListItem5.DataValue = CType(16, Short)
        ValueListItem6.DataValue = CType(18, Short)
        ValueListItem7.DataValue = CType(20, Short)
        Me.FontSizeChooser.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7})
        Me.FontSizeChooser.Location = New System.Drawing.Point(116, 66)
        Me.FontSizeChooser.Name = "FontSizeChooser"
        Me.FontSizeChooser.Size = New System.Drawing.Size(127, 21)
        Me.FontSizeChooser.TabIndex = 4
        Me.FontSizeChooser.Text = "9"
        Me.FontSizeChooser.UseAppStyling = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(59, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Font Size"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(55, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Font Color"
        '
        'CP_FontColor
        '
        Me.CP_FontColor.Color = System.Drawing.Color.Black
        Me.CP_FontColor.Location = New System.Drawing.Point(116, 39)
        Me.CP_FontColor.Name = "CP_FontColor"
        Me.CP_FontColor.Size = New System.Drawing.Size(127, 21)
        Me.CP_FontColor.Style = Infragistics.Win.UltraColorPalette.ColorPickerEditorStyle.ColorTextAndSelect
        Me.CP_FontColor.TabIndex = 6
        Me.CP_FontColor.Text = "Black"
        Me.CP_FontColor.UseAppStyling = False
        '
        'CHK_BOLD
        '
        Me.CHK_BOLD.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_BOLD.Location = New System.Drawing.Point(80, 93)
        Me.CHK_BOLD.Name = "CHK_BOLD"
        Me.CHK_BOLD.Size = New System.Drawing.Size(51, 20)
        Me.CHK_BOLD.TabIndex = 8
        Me.CHK_BOLD.Text = "Bold"
        Me.CHK_BOLD.UseAppStyling = False
        '
        'CHK_UNDERLINED
        '
        Me.CHK_UNDERLINED.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_UNDERLINED.Location = New System.Drawing.Point(172, 93)
        Me.CHK_UNDERLINED.Name = "CHK_UNDERLINED"
        Me.CHK_UNDERLINED.Size = New System.Drawing.Size(71, 20)
        Me.CHK_UNDERLINED.TabIndex = 9
        Me.CHK_UNDERLINED.Text = "Underline"
        Me.CHK_UNDERLINED.UseAppStyling = False
        '
        'FCellFormat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(277, 163)
        Me.ControlBox = False
        Me.Controls.Add(Me.CHK_UNDERLINED)
        Me.Controls.Add(Me.CHK_BOLD)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CP_FontColor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.FontSizeChooser)
        Me.Controls.Add(Me.BtnCancell)
        Me.Controls.Add(Me.BtnCloseApply)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CP_Background)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FCellFormat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report Line format"
        CType(Me.CP_Background, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FontSizeChooser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CP_FontColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_BOLD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_UNDERLINED, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CP_Background As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnCloseApply As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnCancell As Infragistics.Win.Misc.UltraButton
    Friend WithEvents FontSizeChooser As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CP_FontColor As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents CHK_BOLD As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CHK_UNDERLINED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
