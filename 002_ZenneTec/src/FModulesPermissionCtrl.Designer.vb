<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FModulesPermissionCtrl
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("MODULES_PERMISSION_CTROL", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MODULE")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USER_ID")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FModulesPermissionCtrl))
        Me.CMBO_USERS = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DGV_PERMISSION_CTRL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.MODULES_PERMISSION_CTROLBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsPermissionsModules = New ZenneTec.DsPermissionsModules()
        Me.Btn_Save = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Add_Permission = New Infragistics.Win.Misc.UltraButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.USERSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.USERSTableAdapter = New ZenneTec.DsPermissionsModulesTableAdapters.USERSTableAdapter()
        Me.TableAdapterManager = New ZenneTec.DsPermissionsModulesTableAdapters.TableAdapterManager()
        CType(Me.CMBO_USERS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_PERMISSION_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MODULES_PERMISSION_CTROLBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsPermissionsModules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.USERSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.DGV_PERMISSION_CTRL.DataSource = Me.MODULES_PERMISSION_CTROLBindingSource1
        Me.DGV_PERMISSION_CTRL.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.Caption = "Module"
        UltraGridColumn1.Header.VisiblePosition = 1
        UltraGridColumn1.Width = 334
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn2.Header.Caption = "User Id"
        UltraGridColumn2.Header.VisiblePosition = 0
        UltraGridColumn2.Width = 203
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2})
        Me.DGV_PERMISSION_CTRL.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_PERMISSION_CTRL.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_PERMISSION_CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_PERMISSION_CTRL.Location = New System.Drawing.Point(14, 89)
        Me.DGV_PERMISSION_CTRL.Name = "DGV_PERMISSION_CTRL"
        Me.DGV_PERMISSION_CTRL.Size = New System.Drawing.Size(558, 320)
        Me.DGV_PERMISSION_CTRL.TabIndex = 2
        Me.DGV_PERMISSION_CTRL.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'MODULES_PERMISSION_CTROLBindingSource1
        '
        Me.MODULES_PERMISSION_CTROLBindingSource1.DataMember = "MODULES_PERMISSION_CTROL"
        Me.MODULES_PERMISSION_CTROLBindingSource1.DataSource = Me.DsPermissionsModules
        '
        'DsPermissionsModules
        '
        Me.DsPermissionsModules.DataSetName = "DsPermissionsModules"
        Me.DsPermissionsModules.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Btn_Save
        '
        Me.Btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.Image = Global.ZenneTec.My.Resources.Resources.eb_SaveAs
        Me.Btn_Save.Appearance = Appearance8
        Me.Btn_Save.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_Save.Location = New System.Drawing.Point(436, 55)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(135, 28)
        Me.Btn_Save.TabIndex = 75
        Me.Btn_Save.Text = "Save"
        '
        'Btn_Add_Permission
        '
        Me.Btn_Add_Permission.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.Image = Global.ZenneTec.My.Resources.Resources.eb_AddNew
        Me.Btn_Add_Permission.Appearance = Appearance10
        Me.Btn_Add_Permission.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_Add_Permission.Location = New System.Drawing.Point(295, 55)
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
        Me.Label3.Location = New System.Drawing.Point(174, 16)
        Me.Label3.Name = "Label3"
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.Size = New System.Drawing.Size(256, 20)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Modules Permissions Control"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 59)
        Me.Label1.Name = "Label1"
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.Size = New System.Drawing.Size(52, 20)
        Me.Label1.TabIndex = 98
        Me.Label1.Text = "User:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 442)
        Me.Label2.Name = "Label2"
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.Size = New System.Drawing.Size(442, 13)
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "To remove permissions select the desired rows from the left margin and press the " &
    "Delete key."
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 422)
        Me.Label4.Name = "Label4"
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.Size = New System.Drawing.Size(494, 13)
        Me.Label4.TabIndex = 100
        Me.Label4.Text = "Permissions to access Financial Reports are managed through the Reports Permissio" &
    "ns Control window."
        '
        'USERSBindingSource
        '
        Me.USERSBindingSource.DataMember = "USERS"
        Me.USERSBindingSource.DataSource = Me.DsPermissionsModules
        '
        'USERSTableAdapter
        '
        Me.USERSTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.UpdateOrder = ZenneTec.DsPermissionsModulesTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'FModulesPermissionCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 461)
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
        Me.Name = "FModulesPermissionCtrl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Modules Permissions Control"
        CType(Me.CMBO_USERS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_PERMISSION_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MODULES_PERMISSION_CTROLBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsPermissionsModules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.USERSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DGV_PERMISSION_CTRL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CMBO_USERS As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Btn_Save As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Add_Permission As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents MODULES_PERMISSION_CTROLBindingSource1 As BindingSource
    Friend WithEvents DsPermissionsModules As DsPermissionsModules
    Friend WithEvents USERSBindingSource As BindingSource
    Friend WithEvents USERSTableAdapter As DsPermissionsModulesTableAdapters.USERSTableAdapter
    Friend WithEvents TableAdapterManager As DsPermissionsModulesTableAdapters.TableAdapterManager
    Friend WithEvents Label4 As Label
End Class
