' Lets an administrator see and edit which users may open which reports. The permissions live in
' an XML file that is loaded into a typed dataset table and shown in a grid through a binding
' source filtered by database and user. Choosing a database runs Starting, which reloads that
' database's users and rereads the file; choosing a user then narrows the filter. New permissions
' are added either as grid rows, whose defaults are set just before insert, or by copying one
' user's rows to another, which writes the file straight away. Save writes the file and also a
' timestamped backup.
Imports System.ComponentModel
Imports BravoBex.FinBoard
Imports TorroRo

Public Class FReportPermissionCtrl
    Dim oFinBoardHelper As FinBoardHelper
    ''' <summary>
    ''' Built by Starting for the selected catalog with the SYSADM login, and used by the users
    ''' table adapter.
    ''' </summary>
    Private CstringSysadm_ReportPermission As String

    Private Sub FPermissionCtrl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oFinBoardHelper = New FinBoardHelper()
            ' The setting is a comma-separated list, and each piece becomes a combo item
            ' untrimmed; the line below preselects the first piece trimmed, so "A, B" lists "A"
            ' and " B".
            CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(","c)
            CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(","c)(0).Trim
            ' UpdateGridRowCountLabelAction is handed over as the callback that refreshes the
            ' row-count title.
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_PERMISSION_CTRL, True, AddressOf UpdateGridRowCountLabelAction)
        Catch ex As Exception
            MsgBox($"Error loading permissions.{ vbCrLf }{ ex.Message }", vbInformation, "TORSATRA365")
        End Try
    End Sub

    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        ' Every database change reloads users and permissions from scratch.
        Starting()
    End Sub

    Private Sub DGV_PERMISSION_CTRL_BeforeRowInsert(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs) Handles DGV_PERMISSION_CTRL.BeforeRowInsert
        Try
            ' With reports shared across databases, new rows are stamped "All" instead of the
            ' current database.
            If AppSettings.FinBoardSettings.FinBoardShareReporstAndAccGroupsAcrossDb = True Then
                DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("DATABASE").DefaultCellValue = "All"
            Else
                DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("DATABASE").DefaultCellValue = CMBO_DATABASES.Value
            End If
            ' New rows belong to the selected user; with "All Users" selected, that literal text
            ' becomes the default.
            DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("USER_ID").DefaultCellValue = CMBO_USERS.Value
        Catch ex As Exception
            MsgBox($"Error while inserting permission.{ vbCrLf }{ ex.Message }", vbInformation, "TORSATRA365")
        End Try
    End Sub

    Private Sub CMBO_USERS_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_USERS.ValueChanged
        Dim databasefilter As String
        ' In a RowFilter, LIKE '*' matches only non-null values, so IS NULL is added to keep rows
        ' with no database; the parentheses keep the later "and" applying to both parts.
        If AppSettings.FinBoardSettings.FinBoardShareReporstAndAccGroupsAcrossDb = True Then
            databasefilter = "(DATABASE LIKE '*' or DATABASE IS NULL)"
        Else
            databasefilter = "(DATABASE LIKE '" & CMBO_DATABASES.Value & "')"
        End If

        Dim userId As String
        ' "All Users" is the pseudo entry added by Starting; it maps to the '*' wildcard, and
        ' report cells are locked because rows cannot be edited for all users at once.
        If CMBO_USERS.Value = "All Users" Then
            userId = "*"
            DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("REPORT_ID").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Else
            userId = CMBO_USERS.Value
            DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("REPORT_ID").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        End If
        ' For database FIN and user USER1 this yields "(DATABASE LIKE 'FIN') and USER_ID
        ' Like'USER1'".
        REPORTS_PERMISSION_CTROLBindingSource.Filter = databasefilter & " and USER_ID Like'" & userId & "'"
        UpdateGridRowCountLabelAction()
    End Sub

    Private Sub DGV_PERMISSION_CTRL_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_PERMISSION_CTRL.AfterRowFilterChanged
        UpdateGridRowCountLabelAction()
    End Sub

    ''' <summary>
    ''' Before the report list opens, each report is marked green and bold, and flagged, when the
    ''' selected user already holds it. Each row costs a full scan of the permissions table.
    ''' </summary>
    Private Sub CmboReports_BeforeDropDown(sender As Object, e As CancelEventArgs) Handles CmboReports.BeforeDropDown
        Try
            For Each row In CmboReports.Rows
                If IsReportIdAssignedToUser(row.Cells("ReportId").Value.ToString(), CMBO_USERS.Value) Then
                    row.Appearance.ForeColor = System.Drawing.Color.DarkGreen
                    row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    row.Cells("IsAlreadyAssignedToCurrentUser").Value = True
                Else
                    row.Appearance.ForeColor = System.Drawing.Color.Black
                    row.Cells("IsAlreadyAssignedToCurrentUser").Value = False
                    row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                End If
            Next
        Catch ex As Exception
            MsgBox($"Error while verifying assigned reports {vbCrLf}{ex.Message}", vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: default reports are verified first, then users come from the chosen
    ''' database, and only then is the permissions file read into the cleared table.
    ''' </summary>
    Private Sub Starting()
        Try
            oFinBoardHelper.VERIFY_DEFAULT_REPORTS_AND_PERMISSIONS()
            DsPermissions.REPORTS_PERMISSION_CTROL.Clear()
            CstringSysadm_ReportPermission = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=15"
            USERSTableAdapter.Connection.ConnectionString = CstringSysadm_ReportPermission
            USERSTableAdapter.Fill(DsPermissions.USERS)
            CMBO_USERS.Items.Clear()
            CMBO_USERS_COPY_TO.Items.Clear()
            ' Only the main user combo gets "All Users"; the copy-to combo lists real users only.
            CMBO_USERS.Items.Add("All Users")
            If DsPermissions.USERS.Count > 0 Then
                For i = 0 To DsPermissions.USERS.Count - 1
                    CMBO_USERS.Items.Add(DsPermissions.USERS.Item(i).USER_ID)
                    CMBO_USERS_COPY_TO.Items.Add(DsPermissions.USERS.Item(i).USER_ID)
                Next
            End If

            CMBO_USERS.Value = "All Users"

            ' The table was cleared above, so reading the file replaces its contents rather than
            ' appending duplicates.
            DsPermissions.REPORTS_PERMISSION_CTROL.ReadXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)
            Dim databasefilter As String
            If AppSettings.FinBoardSettings.FinBoardShareReporstAndAccGroupsAcrossDb = True Then
                databasefilter = "DATABASE LIKE '*' or DATABASE IS NULL"
            Else
                ' Outside shared mode, the BS, IS and TB rows are always shown whatever their
                ' database. This filter replaces any user filter, so after a database change the
                ' grid shows every user.
                databasefilter = "DATABASE LIKE '" & CMBO_DATABASES.Value & "' OR REPORT_ID ='BS' OR REPORT_ID ='IS' OR REPORT_ID = 'TB'"
            End If
            REPORTS_PERMISSION_CTROLBindingSource.Filter = databasefilter
            ' The report definitions are sorted by title before being bound.
            TorsatraFinancialReportBindingSource.DataSource = oTorsatraFinancialReportList.ReportDefinitions.OrderBy(Function(x) x.Title).ToList
        Catch ex As Exception
            MsgBox($"Error while changing databases{vbCrLf}{ex.Message}", vbInformation, "TORSATRA365")
        End Try
    End Sub

    Private Sub UpdateGridRowCountLabelAction()
        InfraWinHelper.GetDgvRowCount_Common(LblTitle, "Reports Permissions Control", Me.DGV_PERMISSION_CTRL, False, False, False)
    End Sub

    ''' <summary>
    ''' Copies every row of the source user, across all databases, to the target user, skipping
    ''' report IDs the target already holds. If the source has A and B and the target has B, one row
    ''' is added and the count is 1.
    ''' </summary>
    Private Sub CopyPermissions(fromUserID As String, toUserID As String)
        Try
            Dim PermissionsCopied As Integer = 0
            ' New rows are gathered here and added after the loop, because adding to the table
            ' while enumerating its Rows would break the enumeration.
            Dim newRows As New List(Of DsPermissions.REPORTS_PERMISSION_CTROLRow)

            For Each R As DsPermissions.REPORTS_PERMISSION_CTROLRow In DsPermissions.REPORTS_PERMISSION_CTROL.Rows
                ' The source user is matched without regard to case.
                If String.Equals(R("USER_ID").ToString, fromUserID, StringComparison.CurrentCultureIgnoreCase) Then
                    Dim reportId As String = R("REPORT_ID").ToString()
                    Dim alreadyExists As Boolean = DsPermissions.REPORTS_PERMISSION_CTROL.Rows.Cast(Of DataRow).FirstOrDefault(Function(existingRow) existingRow("USER_ID").ToString() = toUserID AndAlso existingRow("REPORT_ID").ToString() = reportId) IsNot Nothing
                    If Not alreadyExists Then
                        Dim rRecord As DsPermissions.REPORTS_PERMISSION_CTROLRow = CType(DsPermissions.REPORTS_PERMISSION_CTROL.NewRow(), DsPermissions.REPORTS_PERMISSION_CTROLRow)
                        rRecord.DATABASE = R.DATABASE
                        rRecord.REPORT_ID = R.REPORT_ID
                        rRecord.USER_ID = toUserID
                        newRows.Add(rRecord)
                        PermissionsCopied += 1
                    End If
                End If
            Next

            If PermissionsCopied > 0 Then
                For Each newRow As DataRow In newRows
                    DsPermissions.REPORTS_PERMISSION_CTROL.Rows.Add(newRow)
                Next

                ' A copy is saved at once and makes no backup file, unlike Btn_Save_Click.
                DsPermissions.REPORTS_PERMISSION_CTROL.WriteXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)
                MsgBox("A total of " & PermissionsCopied & " reports permissions were copied from " & fromUserID & " to " & toUserID & " and saved successfully.", vbInformation, "TORSATRA365")
            Else
                MsgBox("No permissions were copied.", vbInformation, "TORSATRA365")
            End If

        Catch ex As Exception
            MsgBox($"Error while copying permissions {vbCrLf}{ex.Message}", vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' The button does two jobs depending on ChkEnableCopy: it copies between users, or it adds a
    ''' blank grid row.
    ''' </summary>
    Private Sub Btn_Add_Copy_Permission_Click(sender As Object, e As EventArgs) Handles Btn_Add_Copy_Permission.Click
        Try
            If IsNothing(CMBO_USERS.Value) Then
                MsgBox("Please select a user first.", vbInformation, "TORSATRA365")
            ElseIf CMBO_USERS.Value = "All Users" Then
                MsgBox("Please select a specific user.", vbInformation, "TORSATRA365")
                CMBO_USERS.Focus()
            Else
                If ChkEnableCopy.Checked Then
                    If IsNothing(CMBO_USERS_COPY_TO.Value) Then
                        MsgBox("Please select a user to copy permissions to.", vbInformation, "TORSATRA365")
                        CMBO_USERS_COPY_TO.Focus()
                    ElseIf CMBO_USERS_COPY_TO.Value.ToString.ToUpper = "SYSADM" Then
                        MsgBox("Permissions can't be copied to SYSADM.", vbInformation, "TORSATRA365")
                        CMBO_USERS_COPY_TO.Focus()
                    Else
                        CopyPermissions(CMBO_USERS.Value, CMBO_USERS_COPY_TO.Value)
                    End If
                Else
                    ' Adding through the grid raises BeforeRowInsert, which fills in the database
                    ' and user defaults.
                    DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).AddNew()
                End If
            End If
        Catch ex As Exception
            MsgBox($"Error while copying permissions.{vbCrLf}{ex.Message}", vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub Btn_Save_Click(sender As Object, e As EventArgs) Handles Btn_Save.Click
        Try
            ' Validate and EndEdit push pending cell edits into the table first; without them the
            ' last edited value would be missing from the file.
            Me.Validate()
            REPORTS_PERMISSION_CTROLBindingSource.EndEdit()
            DsPermissions.REPORTS_PERMISSION_CTROL.WriteXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)
            ' The second write keeps a timestamped copy next to the main file.
            DsPermissions.REPORTS_PERMISSION_CTROL.WriteXml(BuildBackupFileNameWithPathAndTimeStamp(oREPORT_PERMISSIONS_FILE_WITH_PATH))
            MsgBox("Report permissions saved...", vbInformation, "TORSATRA")
        Catch ex As Exception
            ' A row left without a report is recognised by the exception text, and the user gets a
            ' friendlier message.
            If ex.Message.Contains("'REPORT_ID' does not allow nulls") Then
                MsgBox("Please add a report and try again.", vbInformation, "TORSATRA365")
            Else
                MsgBox($"Error while saving permissions {vbCrLf}{ex.Message}", vbCritical, "TORSATRA365")
            End If
        End Try
    End Sub

    Private Sub Btn_Export_Rpt_List_Click(sender As Object, e As EventArgs) Handles Btn_Export_Rpt_List.Click
        InfraWinHelper.ExcelExporterCommon(DGV_PERMISSION_CTRL, "", False)
    End Sub

    ''' <summary>
    ''' Copy mode moves the grid down 36 and shrinks it by 36, so its bottom stays at 484 (100+384 =
    ''' 136+348). This frees room for the target-user controls.
    ''' </summary>
    Private Sub ChkEnableCopy_CheckedChanged(sender As Object, e As EventArgs) Handles ChkEnableCopy.CheckedChanged
        If ChkEnableCopy.Checked Then
            DGV_PERMISSION_CTRL.Height = 348
            DGV_PERMISSION_CTRL.Location = New Point(13, 136)
            LblUserFrom.Visible = True
            LblUser.Visible = False
            Btn_Add_Copy_Permission.Text = "Copy Permissions"
            Btn_Add_Copy_Permission.Appearance.Image = My.Resources.eb_Copy
        Else
            DGV_PERMISSION_CTRL.Height = 384
            DGV_PERMISSION_CTRL.Location = New Point(13, 100)
            LblUserFrom.Visible = False
            LblUser.Visible = True
            Btn_Add_Copy_Permission.Text = "Add Permission"
            Btn_Add_Copy_Permission.Appearance.Image = My.Resources.eb_AddNew
        End If
    End Sub

    ''' <summary>
    ''' Scans every permission row whatever the grid filter, comparing report and user without
    ''' regard to case, and returns on the first match.
    ''' </summary>
    Private Function IsReportIdAssignedToUser(reportId As String, userId As String) As Boolean
        For Each permission As DsPermissions.REPORTS_PERMISSION_CTROLRow In DsPermissions.REPORTS_PERMISSION_CTROL.Rows
            If String.Equals(permission("REPORT_ID").ToString(), reportId, StringComparison.CurrentCultureIgnoreCase) AndAlso
           String.Equals(permission("USER_ID").ToString(), userId, StringComparison.CurrentCultureIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
