<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDataCollection2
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PANEL_TOP = New System.Windows.Forms.Panel()
        Me.LblWhse = New System.Windows.Forms.Label()
        Me.ComboWhse = New System.Windows.Forms.ComboBox()
        Me.LblLocation = New System.Windows.Forms.Label()
        Me.TxtLocation = New System.Windows.Forms.TextBox()
        Me.LblPart = New System.Windows.Forms.Label()
        Me.TxtPart = New System.Windows.Forms.TextBox()
        Me.LblPartDesc = New System.Windows.Forms.Label()
        Me.LblQty = New System.Windows.Forms.Label()
        Me.NumQty = New System.Windows.Forms.NumericUpDown()
        Me.BtnAddLine = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.LblLines = New System.Windows.Forms.Label()
        Me.PANEL_BOTTOM = New System.Windows.Forms.Panel()
        Me.DGV_LINES = New System.Windows.Forms.DataGridView()
        Me.DsPhyCo = New WelvoVex.DsPhyCo()
        Me.PANEL_TOP.SuspendLayout()
        CType(Me.NumQty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_BOTTOM.SuspendLayout()
        CType(Me.DGV_LINES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsPhyCo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PANEL_TOP
        '
        Me.PANEL_TOP.Controls.Add(Me.LblWhse)
        Me.PANEL_TOP.Controls.Add(Me.ComboWhse)
        Me.PANEL_TOP.Controls.Add(Me.LblLocation)
        Me.PANEL_TOP.Controls.Add(Me.TxtLocation)
        Me.PANEL_TOP.Controls.Add(Me.LblPart)
        Me.PANEL_TOP.Controls.Add(Me.TxtPart)
        Me.PANEL_TOP.Controls.Add(Me.LblPartDesc)
        Me.PANEL_TOP.Controls.Add(Me.LblQty)
        Me.PANEL_TOP.Controls.Add(Me.NumQty)
        Me.PANEL_TOP.Controls.Add(Me.BtnAddLine)
        Me.PANEL_TOP.Controls.Add(Me.BtnSave)
        Me.PANEL_TOP.Controls.Add(Me.LblLines)
        Me.PANEL_TOP.Dock = System.Windows.Forms.DockStyle.Top
        Me.PANEL_TOP.Location = New System.Drawing.Point(0, 0)
        Me.PANEL_TOP.Name = "PANEL_TOP"
        Me.PANEL_TOP.Size = New System.Drawing.Size(320, 230)
        Me.PANEL_TOP.TabIndex = 0
        '
        'LblWhse
        '
        Me.LblWhse.AutoSize = True
        Me.LblWhse.Location = New System.Drawing.Point(10, 15)
        Me.LblWhse.Name = "LblWhse"
        Me.LblWhse.Text = "Warehouse"
        '
        'ComboWhse
        '
        Me.ComboWhse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboWhse.Location = New System.Drawing.Point(90, 12)
        Me.ComboWhse.Name = "ComboWhse"
        Me.ComboWhse.Size = New System.Drawing.Size(210, 21)
        Me.ComboWhse.TabIndex = 0
        '
        'LblLocation
        '
        Me.LblLocation.AutoSize = True
        Me.LblLocation.Location = New System.Drawing.Point(10, 45)
        Me.LblLocation.Name = "LblLocation"
        Me.LblLocation.Text = "Location"
        '
        'TxtLocation
        '
        Me.TxtLocation.Location = New System.Drawing.Point(90, 42)
        Me.TxtLocation.Name = "TxtLocation"
        Me.TxtLocation.Size = New System.Drawing.Size(210, 20)
        Me.TxtLocation.TabIndex = 1
        '
        'LblPart
        '
        Me.LblPart.AutoSize = True
        Me.LblPart.Location = New System.Drawing.Point(10, 75)
        Me.LblPart.Name = "LblPart"
        Me.LblPart.Text = "Part"
        '
        'TxtPart
        '
        Me.TxtPart.Location = New System.Drawing.Point(90, 72)
        Me.TxtPart.Name = "TxtPart"
        Me.TxtPart.Size = New System.Drawing.Size(210, 20)
        Me.TxtPart.TabIndex = 2
        '
        'LblPartDesc
        '
        Me.LblPartDesc.Location = New System.Drawing.Point(90, 97)
        Me.LblPartDesc.Name = "LblPartDesc"
        Me.LblPartDesc.Size = New System.Drawing.Size(210, 18)
        '
        'LblQty
        '
        Me.LblQty.AutoSize = True
        Me.LblQty.Location = New System.Drawing.Point(10, 125)
        Me.LblQty.Name = "LblQty"
        Me.LblQty.Text = "Count Qty"
        '
        'NumQty
        '
        Me.NumQty.DecimalPlaces = 4
        Me.NumQty.Location = New System.Drawing.Point(90, 122)
        Me.NumQty.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.NumQty.Name = "NumQty"
        Me.NumQty.Size = New System.Drawing.Size(120, 20)
        Me.NumQty.TabIndex = 3
        '
        'BtnAddLine
        '
        Me.BtnAddLine.Location = New System.Drawing.Point(90, 155)
        Me.BtnAddLine.Name = "BtnAddLine"
        Me.BtnAddLine.Size = New System.Drawing.Size(100, 28)
        Me.BtnAddLine.TabIndex = 4
        Me.BtnAddLine.Text = "Add Line"
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(200, 155)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(100, 28)
        Me.BtnSave.TabIndex = 5
        Me.BtnSave.Text = "Save Sheet"
        '
        'LblLines
        '
        Me.LblLines.AutoSize = True
        Me.LblLines.Location = New System.Drawing.Point(90, 195)
        Me.LblLines.Name = "LblLines"
        Me.LblLines.Text = "0 lines"
        '
        'PANEL_BOTTOM
        '
        Me.PANEL_BOTTOM.Controls.Add(Me.DGV_LINES)
        Me.PANEL_BOTTOM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PANEL_BOTTOM.Location = New System.Drawing.Point(0, 230)
        Me.PANEL_BOTTOM.Name = "PANEL_BOTTOM"
        Me.PANEL_BOTTOM.Size = New System.Drawing.Size(320, 200)
        Me.PANEL_BOTTOM.TabIndex = 1
        '
        'DGV_LINES
        '
        Me.DGV_LINES.AllowUserToAddRows = False
        Me.DGV_LINES.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_LINES.Name = "DGV_LINES"
        Me.DGV_LINES.ReadOnly = True
        Me.DGV_LINES.TabIndex = 0
        '
        'DsPhyCo
        '
        Me.DsPhyCo.DataSetName = "DsPhyCo"
        Me.DsPhyCo.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'FDataCollection2
        '
        Me.AcceptButton = Me.BtnAddLine
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(320, 430)
        Me.Controls.Add(Me.PANEL_BOTTOM)
        Me.Controls.Add(Me.PANEL_TOP)
        Me.Name = "FDataCollection2"
        Me.Text = "Data Collection"
        Me.PANEL_TOP.ResumeLayout(False)
        Me.PANEL_TOP.PerformLayout()
        CType(Me.NumQty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_BOTTOM.ResumeLayout(False)
        CType(Me.DGV_LINES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsPhyCo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PANEL_TOP As System.Windows.Forms.Panel
    Friend WithEvents LblWhse As System.Windows.Forms.Label
    Friend WithEvents ComboWhse As System.Windows.Forms.ComboBox
    Friend WithEvents LblLocation As System.Windows.Forms.Label
    Friend WithEvents TxtLocation As System.Windows.Forms.TextBox
    Friend WithEvents LblPart As System.Windows.Forms.Label
    Friend WithEvents TxtPart As System.Windows.Forms.TextBox
    Friend WithEvents LblPartDesc As System.Windows.Forms.Label
    Friend WithEvents LblQty As System.Windows.Forms.Label
    Friend WithEvents NumQty As System.Windows.Forms.NumericUpDown
    Friend WithEvents BtnAddLine As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents LblLines As System.Windows.Forms.Label
    Friend WithEvents PANEL_BOTTOM As System.Windows.Forms.Panel
    Friend WithEvents DGV_LINES As System.Windows.Forms.DataGridView
    Friend WithEvents DsPhyCo As WelvoVex.DsPhyCo
End Class
