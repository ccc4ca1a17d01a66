<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FReportPermissionCtrl
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ReportsPermissionsValidated_Band0 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ReportsPermissionsValidated", -1)
        Dim UserId As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserId")
        Dim ReportName As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportName")
        Dim ReportPath As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportPath")
        Dim Database As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Database")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FReportPermissionCtrl))
        Me.CMBO_USERS = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DGV_PERMISSION_CTRL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ReportsPermissionsValidatedBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsPermissions = New WelvoVex.DsPermissions()
        Me.Btn_Save = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Add_Permission = New Infragistics.Win.Misc.UltraButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.LabelTitulo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.ChkAllDatabases = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.CMBO_USERS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_PERMISSION_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportsPermissionsValidatedBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsPermissions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkAllDatabases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CMBO_USERS
        '
        Me.CMBO_USERS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_USERS.DisplayMember = "USER_ID"
        Me.CMBO_USERS.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_USERS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_USERS.LimitToList = True
        Me.CMBO_USERS.Location = New System.Drawing.Point(73, 73)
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
        Me.DGV_PERMISSION_CTRL.DataSource = Me.ReportsPermissionsValidatedBindingSource
        Me.DGV_PERMISSION_CTRL.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UserId.Header.Caption = "User Id"
        UserId.Header.VisiblePosition = 1
        UserId.Width = 128
        ReportName.Header.Caption = "Report Name"
        ReportName.Header.VisiblePosition = 2
        ReportName.Width = 492
        ReportPath.Header.VisiblePosition = 3
        ReportPath.Hidden = True
        ReportPath.Width = 145
        Database.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Database.Header.VisiblePosition = 0
        Database.Hidden = True
        Database.Width = 96
        ReportsPermissionsValidated_Band0.Columns.AddRange(New Object() {UserId, ReportName, ReportPath, Database})
        Me.DGV_PERMISSION_CTRL.DisplayLayout.BandsSerializer.Add(ReportsPermissionsValidated_Band0)
        Me.DGV_PERMISSION_CTRL.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_PERMISSION_CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_PERMISSION_CTRL.Location = New System.Drawing.Point(13, 111)
        Me.DGV_PERMISSION_CTRL.Name = "DGV_PERMISSION_CTRL"
        Me.DGV_PERMISSION_CTRL.Size = New System.Drawing.Size(641, 376)
        Me.DGV_PERMISSION_CTRL.TabIndex = 2
        Me.DGV_PERMISSION_CTRL.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ReportsPermissionsValidatedBindingSource
        '
        Me.ReportsPermissionsValidatedBindingSource.DataMember = "ReportsPermissionsValidated"
        Me.ReportsPermissionsValidatedBindingSource.DataSource = Me.DsPermissions
        '
        'DsPermissions
        '
        Me.DsPermissions.DataSetName = "DsPermissions"
        Me.DsPermissions.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Btn_Save
        '
        Me.Btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.Image = My.Resources.Resources.Save
        Me.Btn_Save.Appearance = Appearance6
        Me.Btn_Save.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_Save.Location = New System.Drawing.Point(519, 75)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(135, 28)
        Me.Btn_Save.TabIndex = 75
        Me.Btn_Save.Text = "Save"
        '
        'Btn_Add_Permission
        '
        Me.Btn_Add_Permission.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.Image = My.Resources.Resources.Plus
        Me.Btn_Add_Permission.Appearance = Appearance10
        Me.Btn_Add_Permission.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_Add_Permission.Location = New System.Drawing.Point(378, 75)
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
        Me.Label3.Location = New System.Drawing.Point(144, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(252, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Reports Permissions Control"
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(542, 12)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(113, 28)
        Me.CMBO_DATABASES.TabIndex = 94
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.Location = New System.Drawing.Point(444, 16)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelTitulo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelTitulo.TabIndex = 95
        Me.LabelTitulo.Text = "Database:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 98
        Me.Label1.Text = "User:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 490)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(439, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "To remove permissions select the desired rows from the left margin and press the " &
    "Delete key"
        '
        'ChkAllDatabases
        '
        Me.ChkAllDatabases.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAllDatabases.Checked = True
        Me.ChkAllDatabases.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAllDatabases.Location = New System.Drawing.Point(282, 46)
        Me.ChkAllDatabases.Name = "ChkAllDatabases"
        Me.ChkAllDatabases.Size = New System.Drawing.Size(372, 20)
        Me.ChkAllDatabases.TabIndex = 100
        Me.ChkAllDatabases.Text = "Assign Permission to all databases (Not Enabled for production yet)"
        Me.ChkAllDatabases.Visible = False
        '
        'FReportPermissionCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(667, 512)
        Me.Controls.Add(Me.ChkAllDatabases)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CMBO_DATABASES)
        Me.Controls.Add(Me.LabelTitulo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Btn_Save)
        Me.Controls.Add(Me.Btn_Add_Permission)
        Me.Controls.Add(Me.CMBO_USERS)
        Me.Controls.Add(Me.DGV_PERMISSION_CTRL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FReportPermissionCtrl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Reports Permission Control"
        CType(Me.CMBO_USERS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_PERMISSION_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportsPermissionsValidatedBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsPermissions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkAllDatabases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV_PERMISSION_CTRL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CMBO_USERS As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Btn_Save As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Add_Permission As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label3 As Label
    Friend WithEvents DsPermissions As DsPermissions
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents LabelTitulo As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents ReportsPermissionsValidatedBindingSource As BindingSource
    Friend WithEvents ChkAllDatabases As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
