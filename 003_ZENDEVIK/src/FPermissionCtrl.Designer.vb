<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPermissionCtrl
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Module")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserId")
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Permission", -1)
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPermissionCtrl))
        Me.CMBO_USERS = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DGV_PERMISSION_CTRL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.PermissionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsPermissions = New ZENDEVIK.DsPermissions()
        Me.Btn_Save = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Add_Permission = New Infragistics.Win.Misc.UltraButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.USERSTableAdapter = New ZENDEVIK.DsPermissionsTableAdapters.USERSTableAdapter()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        CType(Me.CMBO_USERS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_PERMISSION_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PermissionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsPermissions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CMBO_USERS
        '
        Me.CMBO_USERS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_USERS.DisplayMember = "USER_ID"
        Me.CMBO_USERS.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_USERS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_USERS.LimitToList = True
        Me.CMBO_USERS.Location = New System.Drawing.Point(75, 55)
        Me.CMBO_USERS.Name = "CMBO_USERS"
        Me.CMBO_USERS.ShowOverflowIndicator = True
        Me.CMBO_USERS.Size = New System.Drawing.Size(113, 28)
        Me.CMBO_USERS.TabIndex = 4
        Me.CMBO_USERS.ValueMember = "USER_ID"
        '
        'DGV_PERMISSION_CTRL
        '
        Me.DGV_PERMISSION_CTRL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_PERMISSION_CTRL.DataSource = Me.PermissionBindingSource
        Me.DGV_PERMISSION_CTRL.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 179
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 272
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2})
        Me.DGV_PERMISSION_CTRL.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_PERMISSION_CTRL.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_PERMISSION_CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_PERMISSION_CTRL.Location = New System.Drawing.Point(13, 89)
        Me.DGV_PERMISSION_CTRL.Name = "DGV_PERMISSION_CTRL"
        Me.DGV_PERMISSION_CTRL.Size = New System.Drawing.Size(472, 271)
        Me.DGV_PERMISSION_CTRL.TabIndex = 2
        Me.DGV_PERMISSION_CTRL.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'PermissionBindingSource
        '
        Me.PermissionBindingSource.DataSource = GetType(VelviDex.Settings.Permission)
        '
        'DsPermissions
        '
        Me.DsPermissions.DataSetName = "DsPermissions"
        Me.DsPermissions.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Btn_Save
        '
        Me.Btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = My.Resources.Resources.MetroSave
        Me.Btn_Save.Appearance = Appearance1
        Me.Btn_Save.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_Save.Location = New System.Drawing.Point(350, 55)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(135, 28)
        Me.Btn_Save.TabIndex = 75
        Me.Btn_Save.Text = "Save"
        '
        'Btn_Add_Permission
        '
        Me.Btn_Add_Permission.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = My.Resources.Resources.MetroMoreActions
        Me.Btn_Add_Permission.Appearance = Appearance2
        Me.Btn_Add_Permission.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_Add_Permission.Location = New System.Drawing.Point(209, 55)
        Me.Btn_Add_Permission.Name = "Btn_Add_Permission"
        Me.Btn_Add_Permission.Size = New System.Drawing.Size(135, 28)
        Me.Btn_Add_Permission.TabIndex = 73
        Me.Btn_Add_Permission.Text = "Add Permission"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.22642!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(157, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(180, 20)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Permissions Control"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 20)
        Me.Label1.TabIndex = 98
        Me.Label1.Text = "User:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 373)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(439, 13)
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "To remove permissions select the desired rows from the left margin and press the " &
    "Delete key"
        '
        'USERSTableAdapter
        '
        Me.USERSTableAdapter.ClearBeforeFill = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(15, 395)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(470, 43)
        Me.Label4.TabIndex = 100
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'FPermissionCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(498, 447)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Btn_Save)
        Me.Controls.Add(Me.Btn_Add_Permission)
        Me.Controls.Add(Me.CMBO_USERS)
        Me.Controls.Add(Me.DGV_PERMISSION_CTRL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FPermissionCtrl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Permission Control"
        CType(Me.CMBO_USERS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_PERMISSION_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PermissionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsPermissions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV_PERMISSION_CTRL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CMBO_USERS As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Btn_Save As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Add_Permission As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DsPermissions As ZENDEVIK.DsPermissions
    Friend WithEvents USERSTableAdapter As ZENDEVIK.DsPermissionsTableAdapters.USERSTableAdapter
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As Label
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents PermissionBindingSource As BindingSource
End Class
