' Lets an administrator assign program modules to users, keeping the assignments in a dataset
' table that is read from and written to an XML file rather than the database. On load the grid is
' formatted and STARTING builds a SYSADM connection from the application settings. STARTING then
' fills the user table for the user combo, loads the XML rows and attaches the module drop-down.
' Picking a user filters the bound rows, and new rows inherit that user. Save writes the table
' back to the file and also writes a time-stamped copy.
Imports TorroRo

Public Class FModulesPermissionCtrl

    ''' <summary>
    ''' Built in STARTING from the server name, the first entry of the comma-separated database list
    ''' and the SYSADM login; it is used only to fill the user table.
    ''' </summary>
    Private CstringSysadm_ModulesPermission As String

    Private Sub FPermissionCtrl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            ' STARTING catches and reports its own errors, so this handler mainly reports failures
            ' from the grid formatting call.
            Call InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_PERMISSION_CTRL, True)
            Call STARTING()

        Catch ex As Exception
            MsgBox(("Error while starting permissions control " & vbCrLf & ex.Message), MsgBoxStyle.Critical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    Private Sub DGV_PERMISSION_CTRL_BeforeRowInsert(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs) Handles DGV_PERMISSION_CTRL.BeforeRowInsert

        Try
            ' Setting the column default just before insertion stamps the new row with the user
            ' chosen in the combo; Btn_Add_Permission_Click refuses to add a row while the combo
            ' is empty or set to "All Users".
            Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("USER_ID").DefaultCellValue = Me.CMBO_USERS.Value

        Catch ex As Exception
            MsgBox(("Error adding permission. " & vbCrLf & ex.Message), MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub CMBO_USERS_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_USERS.ValueChanged
        Dim EInVal As String

        ' "All Users" maps to the Like wildcard, so the filter becomes USER_ID Like'*' and shows
        ' every row; picking USER1 gives USER_ID Like'USER1' and shows only that user's rows.
        If CMBO_USERS.Value = "All Users" Then
            EInVal = "*"
        Else
            EInVal = CStr(CMBO_USERS.Value)
        End If

        Me.MODULES_PERMISSION_CTROLBindingSource1.Filter = "USER_ID Like'" & EInVal & "'"

    End Sub

    Private Sub STARTING()

        Try
            CstringSysadm_ModulesPermission = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";" &
               "Initial Catalog=" & AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(","c)(0).Trim() & ";" &
               "Persist Security Info=True;" &
               "User ID=SYSADM;" &
               "Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";" &
               "Connect Timeout=15"

            ' Clearing the dataset first keeps users and permission rows from being duplicated if
            ' STARTING runs again.
            Me.DsPermissionsModules.Clear()

            ' On first run the empty table is written out, so the ReadXml further down finds a
            ' file to read.
            If My.Computer.FileSystem.FileExists(oMODULES_PERMISSIONS_FILE_WITH_PATH) = False Then
                Me.DsPermissionsModules.MODULES_PERMISSION_CTROL.WriteXml(oMODULES_PERMISSIONS_FILE_WITH_PATH)
            End If

            Me.USERSTableAdapter.Connection.ConnectionString = CstringSysadm_ModulesPermission
            Me.USERSTableAdapter.Fill(Me.DsPermissionsModules.USERS)
            ' The list is rebuilt with "All Users" first, followed by each USER_ID in fill order.
            ' Selecting "All Users" afterwards changes the value, which runs the filter handler.
            CMBO_USERS.Items.Clear()
            CMBO_USERS.Items.Add("All Users")
            If Me.DsPermissionsModules.USERS.Count > 0 Then

                For I As Integer = 0 To Me.DsPermissionsModules.USERS.Count - 1
                    CMBO_USERS.Items.Add(Me.DsPermissionsModules.USERS(I).USER_ID)
                Next

            End If
            CMBO_USERS.Value = "All Users"

            ' Permission rows come only from the XML file, not from the SQL connection used for
            ' the users.
            Me.DsPermissionsModules.MODULES_PERMISSION_CTROL.ReadXml(oMODULES_PERMISSIONS_FILE_WITH_PATH)

            'Module List
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Clear()
            ' The first argument of each item is the value stored in the MODULE column, and the
            ' second is the text shown; choosing "Gross Profit (Read-Only)" stores "Gross Profit".
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Add("MODULES_LIST")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("Administrator", "Administrator (act as SYSADM)")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("Report Builder", "Report Builder")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("Gross Profit", "Gross Profit (Read-Only)")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("Gross Profit-DM", "Gross Profit (Including Data-Mining)")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("General Ledger", "General Ledger")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("PO Accrual", "PO Accrual")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("Cash Analysis", "Cash Analysis")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("AP Audits", "AP Audits")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("AR Audits", "AR Audits")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("Mfg Audits", "Mfg Audits")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("Audits Editor", "Audits Editor")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("Dashboards-View", "Dashboards (View Only)")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("Dashboards-Edit", "Dashboards (View/Edit)")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("MonthEnd-Admin", "MonthEnd (Administrator)")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("MonthEnd-User", "MonthEnd (Regular User)")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Add("Logic Extender", "Logic Extender")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextAndPicture
            DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("MODULE").ValueList = DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST")
            ' The DropDownList style limits MODULE to the MODULES_LIST entries, so no free text
            ' can be typed.
            DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("MODULE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

        Catch ex As Exception
            MsgBox(("Error while starting permissions control " & vbCrLf & ex.Message), MsgBoxStyle.Critical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    Private Sub Btn_Add_Permission_Click(sender As Object, e As EventArgs) Handles Btn_Add_Permission.Click

        Try
            ' A new row is added only for a specific user, because its USER_ID default comes from
            ' the combo in the BeforeRowInsert handler.
            If IsNothing(Me.CMBO_USERS.Value) = True Then
                MsgBox("Please select a user first...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            ElseIf Me.CMBO_USERS.Value = "All Users" Then
                MsgBox("Please select a specific user...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            Else
                DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).AddNew()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub Btn_Save_Click(sender As Object, e As EventArgs) Handles Btn_Save.Click

        Try
            ' Validate commits any pending grid edit to the bound table before the table is
            ' written.
            Me.Validate()
            Me.DsPermissionsModules.MODULES_PERMISSION_CTROL.WriteXml(oMODULES_PERMISSIONS_FILE_WITH_PATH)
            ' A second copy goes to the path that BuildBackupFileNameWithPathAndTimeStamp derives
            ' from the main file name; the confirmation message appears only if both writes
            ' succeed.
            Me.DsPermissionsModules.MODULES_PERMISSION_CTROL.WriteXml(BuildBackupFileNameWithPathAndTimeStamp(oMODULES_PERMISSIONS_FILE_WITH_PATH))
            MsgBox("Permissions saved...", MsgBoxStyle.Information, "TORSATRA365")

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
