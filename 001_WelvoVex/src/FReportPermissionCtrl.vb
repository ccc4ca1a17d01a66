' Edits which users may run which report files, for one database or for all databases, and keeps
' them in an XML permissions file. Choosing a database runs STARTING. It loads that database's
' active users and the files in the report folder, reads the file into ReportsPermissions, and
' copies into ReportsPermissionsValidated only rows whose report file and user are both known. The
' grid edits the validated rows through a binding source filtered by database and user. Saving
' rebuilds ReportsPermissions from those rows, keeps rows of users not active here, and writes the
' file plus a timestamped backup.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports WelvoVex.Module1
Public Class FReportPermissionCtrl
    ''' <summary>
    ''' Full paths of the report files in the report folder; IsReportValid matches stored ReportPath
    ''' values against them exactly, with case-sensitive string comparison.
    ''' </summary>
    Private ReportFilesList As List(Of String)
    ''' <summary>
    ''' User IDs active in the selected database; they decide both which stored rows are shown and
    ''' which rows Btn_Save_Click replaces.
    ''' </summary>
    Private ActiveUsers As List(Of String)

    Private Sub FPermissionCtrl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.ReportFilesList = New List(Of String)
            Me.ActiveUsers = New List(Of String)
            Me.CMBO_DATABASES.DataSource = Module1.oDATABASE_NAMES_ARRAY
            ' Selects the first database; an empty array throws here and ends in the error
            ' message. Loading itself happens in STARTING, reached through the ValueChanged
            ' handler.
            Me.CMBO_DATABASES.Text = Module1.oDATABASE_NAMES_ARRAY(0)
        Catch ex As Exception
            MsgBox("Error while opening report module." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        Me.STARTING()
    End Sub

    ''' <summary>
    ''' Sets the defaults for a row about to be added, so a new permission gets the chosen database,
    ''' or All when the box is checked, and the chosen user without typing them.
    ''' </summary>
    Private Sub DGV_PERMISSION_CTRL_BeforeRowInsert(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs) Handles DGV_PERMISSION_CTRL.BeforeRowInsert
        Try
            If Me.ChkAllDatabases.Checked = True Then
                Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("Database").DefaultCellValue = "All"
            Else
                Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("Database").DefaultCellValue = Me.CMBO_DATABASES.Value
            End If
            Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("UserId").DefaultCellValue = Me.CMBO_USERS.Value
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CMBO_USERS_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_USERS.ValueChanged
        Me.ApplyFilterToReportsGrid()
    End Sub

    Private Sub ChkAllDatabases_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAllDatabases.CheckedChanged
        Me.ApplyFilterToReportsGrid()

        ' The Database column is hidden while All is checked, since every new row then gets All as
        ' its database.
        If Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns.Exists("Database") Then
            Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("Database").Hidden = Me.ChkAllDatabases.Checked
        End If
    End Sub

    Private Sub DGV_PERMISSION_CTRL_AfterCellListCloseUp(sender As Object, e As CellEventArgs) Handles DGV_PERMISSION_CTRL.AfterCellListCloseUp
        Try
            If e.Cell.Column.Key <> "ReportName" Then Exit Sub
            ' Closing the list without picking an item leaves the index at -1, and ReportPath is
            ' left unchanged.
            If e.Cell.ValueListResolved.SelectedItemIndex < 0 Then Exit Sub
            ' Copies the chosen item's data value, the full file path set in
            ' PopulateReportsDropDown, into ReportPath so IsReportValid can match it later.
            e.Cell.Row.Cells("ReportPath").Value = e.Cell.Row.Cells("ReportName").ValueListResolved.GetValue(e.Cell.ValueListResolved.SelectedItemIndex)
        Catch ex As Exception
            MsgBox("Error while selecting report " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub STARTING()
        Try
            ' Cleared first so that reading the file again for another database does not add its
            ' rows twice.
            Me.DsPermissions.ReportsPermissions.Clear()
            ' The connection string follows the selected database, and GetActiveUsers uses it just
            ' below.
            Module1.oCONEXSTRING_SYSADM = "Data Source=" & Module1.oSERVER_NAME & ";Initial Catalog=" & Me.CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & Module1.oSYSADM_PSW & ";Connect Timeout=20"
            Me.CMBO_USERS.Items.Clear()
            Me.CMBO_USERS.Items.Add("All Users")
            ' No active users comes back as Nothing; the file is still read, so a save keeps its entries.
            Me.ActiveUsers = If(Module1.GetActiveUsers(Module1.oCONEXSTRING_SYSADM), New List(Of String))
            For Each Usr As String In Me.ActiveUsers
                Me.CMBO_USERS.Items.Add(Usr)
            Next
            Me.CMBO_USERS.Value = "All Users"
            ' Order matters: ReportFilesList and ActiveUsers must be filled before
            ' BuildListOfValidReports checks rows against them.
            Me.PopulateReportsDropDown()

            If System.IO.File.Exists(Module1.oREPORT_PERMISSIONS_FILE_WITH_PATH) Then
                Me.DsPermissions.ReportsPermissions.ReadXml(Module1.oREPORT_PERMISSIONS_FILE_WITH_PATH)
            End If

            Me.BuildListOfValidReports()
        Catch ex As Exception
            MsgBox("Error while loading report list." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub PopulateReportsDropDown()
        Try
            ' Clearing before adding keeps a single REPORTS_LIST when this runs again for each
            ' database choice.
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Clear()
            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Add("REPORTS_LIST")
            Me.ReportFilesList.Clear()
            Me.ReportFilesList = Module1.GetListOfReportFilesInReportFolder
            For Each oReportfile As String In Me.ReportFilesList
                Dim valItem1 As New ValueListItem
                valItem1.DataValue = oReportfile
                ' Users see the file name without its extension, so a file named Sales.rpt shows
                ' as Sales, while the stored value stays the full path.
                valItem1.DisplayText = System.IO.Path.GetFileNameWithoutExtension(oReportfile)
                Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("REPORTS_LIST").ValueListItems.Add(valItem1)
            Next

            Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("REPORTS_LIST").DisplayStyle = ValueListDisplayStyle.DisplayText
            Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("ReportName").ValueList = Me.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("REPORTS_LIST")
            ' DropDownValidate lets the cell accept only entries from the list.
            Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("ReportName").Style = ColumnStyle.DropDownValidate

        Catch ex As Exception
            MsgBox("Error while loading repots list" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub BuildListOfValidReports()
        Try
            ' Cleared before the empty check, so a database with no stored rows shows an empty
            ' grid.
            Me.DsPermissions.ReportsPermissionsValidated.Clear()
            If Me.DsPermissions.ReportsPermissions.Count = 0 Then Exit Sub

            For i As Integer = 0 To Me.DsPermissions.ReportsPermissions.Count - 1
                ' A row is shown only when its report file is still in the folder and its user is
                ' active here; other rows stay only in ReportsPermissions.
                If Me.IsReportValid(Me.DsPermissions.ReportsPermissions(i).ReportPath) AndAlso Me.IsUserValid(Me.DsPermissions.ReportsPermissions(i).UserId) Then
                    Dim myNewRow As WelvoVex.DsPermissions.ReportsPermissionsValidatedRow = CType(Me.DsPermissions.ReportsPermissionsValidated.NewRow, DsPermissions.ReportsPermissionsValidatedRow)
                    myNewRow.Database = Me.DsPermissions.ReportsPermissions(i).Database
                    myNewRow.ReportName = Me.DsPermissions.ReportsPermissions(i).ReportName
                    myNewRow.ReportPath = Me.DsPermissions.ReportsPermissions(i).ReportPath
                    myNewRow.UserId = Me.DsPermissions.ReportsPermissions(i).UserId
                    Me.DsPermissions.ReportsPermissionsValidated.Rows.Add(myNewRow)
                End If
            Next
        Catch ex As Exception
            MsgBox("Error while building list of valid reports " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub ApplyFilterToReportsGrid()
        Try
            Dim FilterCriteria As String = ""
            If Me.ChkAllDatabases.Checked Then
                ' Matches every row, including rows with no database value, so entries for All and
                ' for each database all appear.
                FilterCriteria = "(Database LIKE '*' or Database IS NULL)"
            Else
                ' Single quotes are doubled to fit the DataView filter syntax.
                FilterCriteria = "(Database LIKE '" & Replace(CStr(Me.CMBO_DATABASES.Value), "'", "''") & "')"
            End If

            Dim SelectedUser As String
            If Me.CMBO_USERS.Value = "All Users" Then
                SelectedUser = "*"
            Else
                SelectedUser = Replace(CStr(Me.CMBO_USERS.Value), "'", "''")
            End If
            ' Example: database Sales and user AB'C give (Database LIKE 'Sales') and UserId
            ' Like'AB''C'. With All Users the user part becomes Like'*', which matches any user.
            Me.ReportsPermissionsValidatedBindingSource.Filter = FilterCriteria & " and UserId Like'" & SelectedUser & "'"
        Catch ex As Exception
            MsgBox("Error while filtering report list " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Function IsReportValid(ReportPath As String) As Boolean
        If Me.ReportFilesList.Contains(ReportPath) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function IsUserValid(UserId As String) As Boolean
        If Me.ActiveUsers.Contains(UserId) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub Btn_Add_Permission_Click(sender As Object, e As EventArgs) Handles Btn_Add_Permission.Click
        Try
            ' A new row takes its UserId from this combo in BeforeRowInsert, so a real user must
            ' be chosen, or All Users would be stored as the user.
            If IsNothing(CMBO_USERS.Value) Then
                MsgBox("Please select a user first...", MsgBoxStyle.Information)
                Exit Sub
            End If
            If Me.CMBO_USERS.Value = "All Users" Then
                MsgBox("Please select a specific user...", MsgBoxStyle.Information)
                Exit Sub
            End If

            Me.DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).AddNew()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Btn_Save_Click(sender As Object, e As EventArgs) Handles Btn_Save.Click
        Try
            ' Validate commits a cell still being edited, so its value reaches the validated table
            ' before the copy.
            Me.Validate()
            ' The file is rebuilt from the validated rows. Entries whose user is not active in the
            ' selected database are not shown and stay as read, since the user may be active in
            ' another database; entries of a shown user whose report file is no longer in the
            ' report folder are dropped from the file on save.
            For Each row As DataRow In Me.DsPermissions.ReportsPermissions.Select()
                ' Select() returns a separate array of rows, so removing rows inside this loop
                ' does not disturb the iteration.
                If Me.IsUserValid(row("UserId")) Then Me.DsPermissions.ReportsPermissions.Rows.Remove(row)
            Next
            For Each row As DataRow In Me.DsPermissions.ReportsPermissionsValidated
                Dim myReportPermissionRow As DataRow = Me.DsPermissions.ReportsPermissions.NewRow
                ' Copying ItemArray relies on both tables having the same columns in the same
                ' order.
                myReportPermissionRow.ItemArray = row.ItemArray()
                Me.DsPermissions.ReportsPermissions.Rows.Add(myReportPermissionRow)
            Next
            'Save the report permissions file
            Me.DsPermissions.ReportsPermissions.WriteXml(Module1.oREPORT_PERMISSIONS_FILE_WITH_PATH)
            ' A second copy goes to a timestamped backup name built from the main file's path.
            Me.DsPermissions.ReportsPermissions.WriteXml(Module1.BuildBackupFileNameWithPathAndTimeStamp(Module1.oREPORT_PERMISSIONS_FILE_WITH_PATH))

            MsgBox("Report permissions saved...", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Error while saving repots permissions" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
