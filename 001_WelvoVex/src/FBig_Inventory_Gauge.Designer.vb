<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FBig_Inventory_Gauge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FBig_Inventory_Gauge))
        Me.LBL_CURRENT_INVENTORY = New System.Windows.Forms.Label()
        Me.ElementHost2 = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_Gauge_Big = New WelvoVex.UC_Gauge()
        Me.SuspendLayout()
        '
        'LBL_CURRENT_INVENTORY
        '
        Me.LBL_CURRENT_INVENTORY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_CURRENT_INVENTORY.AutoSize = True
        Me.LBL_CURRENT_INVENTORY.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_CURRENT_INVENTORY.ForeColor = System.Drawing.Color.DarkBlue
        Me.LBL_CURRENT_INVENTORY.Location = New System.Drawing.Point(105, 423)
        Me.LBL_CURRENT_INVENTORY.Name = "LBL_CURRENT_INVENTORY"
        Me.LBL_CURRENT_INVENTORY.Size = New System.Drawing.Size(13, 18)
        Me.LBL_CURRENT_INVENTORY.TabIndex = 1
        Me.LBL_CURRENT_INVENTORY.Text = "."
        '
        'ElementHost2
        '
        Me.ElementHost2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElementHost2.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ElementHost2.Location = New System.Drawing.Point(10, 20)
        Me.ElementHost2.Name = "ElementHost2"
        Me.ElementHost2.Size = New System.Drawing.Size(523, 391)
        Me.ElementHost2.TabIndex = 0
        Me.ElementHost2.Child = Me.UC_Gauge_Big
        '
        'FBig_Inventory_Gauge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(543, 449)
        Me.Controls.Add(Me.LBL_CURRENT_INVENTORY)
        Me.Controls.Add(Me.ElementHost2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FBig_Inventory_Gauge"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Inventory Actual vs Goal"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ElementHost2 As Windows.Forms.Integration.ElementHost
    Friend UC_Gauge_Big As UC_Gauge
    Friend WithEvents LBL_CURRENT_INVENTORY As System.Windows.Forms.Label
End Class
