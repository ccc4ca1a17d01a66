<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FSingleSignOns
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("SSOMapping", -1)
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VisualUserId")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NetworkLogin")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FSingleSignOns))
        Me.CMBO_USERS = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DGV_SINGLE_SIGNON = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.SSOMappingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Btn_Save = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Add_Permission = New Infragistics.Win.Misc.UltraButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BtnShowCurrentLogin = New Infragistics.Win.Misc.UltraButton()
        CType(Me.CMBO_USERS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_SINGLE_SIGNON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSOMappingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CMBO_USERS
        '
        Me.CMBO_USERS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_USERS.DisplayMember = "USER_ID"
        Me.CMBO_USERS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_USERS.LimitToList = True
        Me.CMBO_USERS.Location = New System.Drawing.Point(68, 55)
        Me.CMBO_USERS.Name = "CMBO_USERS"
        Me.CMBO_USERS.ShowOverflowIndicator = True
        Me.CMBO_USERS.Size = New System.Drawing.Size(70, 28)
        Me.CMBO_USERS.TabIndex = 4
        Me.CMBO_USERS.ValueMember = "USER_ID"
        Me.CMBO_USERS.Visible = False
        '
        'DGV_SINGLE_SIGNON
        '
        Me.DGV_SINGLE_SIGNON.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_SINGLE_SIGNON.DataSource = Me.SSOMappingBindingSource
        Me.DGV_SINGLE_SIGNON.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn7.EditorComponent = Me.CMBO_USERS
        UltraGridColumn7.Header.Caption = "Visual User Id"
        UltraGridColumn7.Header.Editor = Nothing
        UltraGridColumn7.Header.VisiblePosition = 0
        UltraGridColumn7.Width = 281
        UltraGridColumn8.Header.Caption = "Network Login"
        UltraGridColumn8.Header.Editor = Nothing
        UltraGridColumn8.Header.VisiblePosition = 1
        UltraGridColumn8.Width = 290
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn7, UltraGridColumn8})
        Me.DGV_SINGLE_SIGNON.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_SINGLE_SIGNON.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        Me.DGV_SINGLE_SIGNON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_SINGLE_SIGNON.Location = New System.Drawing.Point(14, 89)
        Me.DGV_SINGLE_SIGNON.Name = "DGV_SINGLE_SIGNON"
        Me.DGV_SINGLE_SIGNON.Size = New System.Drawing.Size(592, 365)
        Me.DGV_SINGLE_SIGNON.TabIndex = 2
        Me.DGV_SINGLE_SIGNON.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'SSOMappingBindingSource
        '
        Me.SSOMappingBindingSource.DataSource = GetType(BMScommon.SingleSignOn.SSOMapping)
        '
        'Btn_Save
        '
        Me.Btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = My.Resources.Resources.Save64
        Me.Btn_Save.Appearance = Appearance1
        Me.Btn_Save.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_Save.Location = New System.Drawing.Point(471, 55)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(135, 28)
        Me.Btn_Save.TabIndex = 75
        Me.Btn_Save.Text = "Save"
        '
        'Btn_Add_Permission
        '
        Me.Btn_Add_Permission.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = My.Resources.Resources.axApplicationUser
        Me.Btn_Add_Permission.Appearance = Appearance2
        Me.Btn_Add_Permission.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_Add_Permission.Location = New System.Drawing.Point(330, 55)
        Me.Btn_Add_Permission.Name = "Btn_Add_Permission"
        Me.Btn_Add_Permission.Size = New System.Drawing.Size(135, 28)
        Me.Btn_Add_Permission.TabIndex = 73
        Me.Btn_Add_Permission.Text = "Add Single SignOn"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.22642!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(174, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(225, 20)
        InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Single SignOn Definitions"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 20)
        InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 98
        Me.Label1.Text = "User:"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 486)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(512, 13)
        InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "To remove a Single Sign-On definition select the desired rows from the left margi" &
    "n and press the Delete key."
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.LoadStyleFromAppStylist = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 465)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(304, 13)
        InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 100
        Me.Label4.Text = "The Network Login is the one used to sign in to each computer"
        '
        'BtnShowCurrentLogin
        '
        Me.BtnShowCurrentLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = My.Resources.Resources.Help2
        Me.BtnShowCurrentLogin.Appearance = Appearance3
        Me.BtnShowCurrentLogin.ImageSize = New System.Drawing.Size(20, 20)
        Me.BtnShowCurrentLogin.Location = New System.Drawing.Point(189, 55)
        Me.BtnShowCurrentLogin.Name = "BtnShowCurrentLogin"
        Me.BtnShowCurrentLogin.Size = New System.Drawing.Size(135, 28)
        Me.BtnShowCurrentLogin.TabIndex = 101
        Me.BtnShowCurrentLogin.Text = "Show Current Login"
        '
        'FSingleSignOns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(618, 512)
        Me.Controls.Add(Me.BtnShowCurrentLogin)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Btn_Save)
        Me.Controls.Add(Me.Btn_Add_Permission)
        Me.Controls.Add(Me.CMBO_USERS)
        Me.Controls.Add(Me.DGV_SINGLE_SIGNON)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FSingleSignOns"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.Text = "Single SingOn"
        CType(Me.CMBO_USERS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_SINGLE_SIGNON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSOMappingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DGV_SINGLE_SIGNON As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CMBO_USERS As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Btn_Save As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Add_Permission As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents Label4 As Label
    Friend WithEvents SSOMappingBindingSource As BindingSource
    Friend WithEvents BtnShowCurrentLogin As Infragistics.Win.Misc.UltraButton
End Class
