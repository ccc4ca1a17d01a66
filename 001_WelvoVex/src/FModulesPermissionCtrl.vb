''' <summary>
''' Edits per-user module permissions that are kept in an XML file, using a user list loaded from a
''' database. On load, STARTING creates the XML file if it is missing, fills the users table, and
''' lists "All Users" plus each USER_ID in the user combo. It then reads the permissions file and
''' attaches a fixed module dropdown to the MODULE column. Choosing a user filters the grid through
''' the binding source, and new rows default their USER_ID to that user. Saving writes the table to
''' the main file and to a timestamped backup.
''' </summary>
Public Class FModulesPermissionCtrl

    Private Sub FPermissionCtrl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            STARTING()

        Catch ex As Exception
            MsgBox("Error while starting permissions control " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub DGV_PERMISSION_CTRL_BeforeRowInsert(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs) Handles DGV_PERMISSION_CTRL.BeforeRowInsert
        Try

            ' Makes each inserted row belong to the user selected in the combo.
            ' Btn_Add_Permission_Click calls AddNew only after rejecting Nothing and "All Users",
            ' so those values do not reach this default through that button.
            Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("USER_ID").DefaultCellValue = CMBO_USERS.Value

        Catch ex As Exception
            MsgBox("Error adding permission. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    Private Sub CMBO_USERS_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_USERS.ValueChanged
        Dim oBD_EMER_NO As String
        ' A Like filter with "*" matches every USER_ID. Any other value matches exactly unless it
        ' contains Like wildcard characters.
        If CMBO_USERS.Value = "All Users" Then oBD_EMER_NO = "*" Else oBD_EMER_NO = CMBO_USERS.Value
        ' Single quotes are doubled so the filter expression stays valid, e.g. O'Neil becomes
        ' USER_ID Like'O''Neil'.
        MODULES_PERMISSION_CTROLBindingSource1.Filter = "USER_ID Like'" & Replace(oBD_EMER_NO, "'", "''") & "'"
    End Sub

    Private Sub STARTING()


        Try

            Me.DsPermissionsModules.Clear()

            ' Writes the freshly cleared, empty table so that the ReadXml call further down finds
            ' a file on first run.
            If Not My.Computer.FileSystem.FileExists(oMODULES_PERMISSIONS_FILE_WITH_PATH) Then Me.DsPermissionsModules.MODULES_PERMISSION_CTROL.WriteXml(oMODULES_PERMISSIONS_FILE_WITH_PATH)

            ' The adapter connection string is set before Fill.
            USERSTableAdapter.Connection.ConnectionString = oCONEXSTRING_SYSADM
            Me.USERSTableAdapter.Fill(Me.DsPermissionsModules.USERS)


            CMBO_USERS.Items.Clear()
            CMBO_USERS.Items.Add("All Users")
            If Me.DsPermissionsModules.USERS.Count > 0 Then
                For intI As Integer = 0 To Me.DsPermissionsModules.USERS.Count - 1
                    CMBO_USERS.Items.Add(Me.DsPermissionsModules.USERS.Item(intI).USER_ID)
                Next
            End If
            ' Setting this value goes through CMBO_USERS_ValueChanged when it changes, which
            ' applies the "*" filter that shows all rows.
            CMBO_USERS.Value = "All Users"


            ' Clear ran first, so calling STARTING again reloads the file instead of appending its
            ' rows a second time.
            Me.DsPermissionsModules.MODULES_PERMISSION_CTROL.ReadXml(oMODULES_PERMISSIONS_FILE_WITH_PATH)

            ' Empties the collection so that the "MODULES_LIST" list added below is the only one.
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Clear()

            'lista de dropdowns "Modules"
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Add("MODULES_LIST")

            'lista de dropdowns "Modules"
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Item("MODULES_LIST").ValueListItems.Add("Audit", "Audits")
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Item("MODULES_LIST").ValueListItems.Add("Inventory", "Inventory")
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Item("MODULES_LIST").ValueListItems.Add("Label Generator", "Label Generator")
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Item("MODULES_LIST").ValueListItems.Add("Labor Analytics", "Labor Analytics")
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Item("MODULES_LIST").ValueListItems.Add("Part Trace Tree", "Part Trace Tree")
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Item("MODULES_LIST").ValueListItems.Add("Trace Fix", "Part Trace Fix")
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Item("MODULES_LIST").ValueListItems.Add("Physical Count", "Physical Count")
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Item("MODULES_LIST").ValueListItems.Add("Reports", "Reports")
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Item("MODULES_LIST").ValueListItems.Add("WIP", "WIP")
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Item("MODULES_LIST").ValueListItems.Add("Logic Extender", "Logic Extender")

            ' Each item's first argument is the stored value and the second is the shown text. For
            ' example, a cell storing "Trace Fix" displays "Part Trace Fix".
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayText

            Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("MODULE").ValueList = Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST")

            ' DropDownList limits the cell to the listed modules rather than free text.
            Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("MODULE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

        Catch ex As Exception
            MsgBox("Error while starting permissions control " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub


    Private Sub Btn_Add_Permission_Click(sender As Object, e As EventArgs) Handles Btn_Add_Permission.Click
        Try

            If IsNothing(CMBO_USERS.Value) Then
                MsgBox("Please select a user first...")
                Exit Sub
            End If

            If CMBO_USERS.Value = "All Users" Then
                MsgBox("Please select a specific user...", MsgBoxStyle.Information)
                Exit Sub
            End If

            Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).AddNew()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub Btn_Save_Click(sender As Object, e As EventArgs) Handles Btn_Save.Click
        Try
            ' Commits the grid edit in progress before the table is written.
            Me.Validate()
            Me.DsPermissionsModules.MODULES_PERMISSION_CTROL.WriteXml(oMODULES_PERMISSIONS_FILE_WITH_PATH)
            ' The backup is written after the main file, so a failure on the main write skips the
            ' backup and shows the error.
            Me.DsPermissionsModules.MODULES_PERMISSION_CTROL.WriteXml(BuildBackupFileNameWithPathAndTimeStamp(oMODULES_PERMISSIONS_FILE_WITH_PATH))
            MsgBox("Permissions saved...", MsgBoxStyle.Information, "TORSATRA365")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


End Class
