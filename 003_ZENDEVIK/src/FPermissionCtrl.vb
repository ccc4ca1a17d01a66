' Lets the user edit the application's permission list in a grid, where each row links a user id
' to a module, and saves the list to the encrypted settings file. Load binds the grid to
' AppSettings.Permissions and builds a module drop-down from the AppModule enum. STARTING then
' fills the user combo from the USERS table. Choosing a user filters the grid, and new rows take
' that user as their UserId. A row that repeats a user and module pair is refused when it is
' committed, and the whole list is checked again before saving.
Imports VelviDex.Settings
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Public Class FPermissionCtrl
    Private Sub FPermissionCtrl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oChiv.TE("Open Permissions Ctrol")
            ' Binding through PermissionBindingSource lets EndEdit in Btn_Save_Click push pending
            ' grid edits into AppSettings.Permissions.
            PermissionBindingSource.DataSource = AppSettings.Permissions
            DGV_PERMISSION_CTRL.DataSource = PermissionBindingSource
            DGV_PERMISSION_CTRL.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1
            ' Clearing first rebuilds "ModuleList" from scratch instead of adding to any list the
            ' layout already holds.
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Clear()
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists.Add("ModuleList")
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("ModuleList").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextAndPicture
            DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("ModuleList").SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
            ' Each item stores the enum value as its data and the description as its text, so a
            ' Module cell keeps the value but shows the description, sorted by that text.
            For Each value As Object In System.Enum.GetValues(GetType(AppModule))
                DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("ModuleList").ValueListItems.Add(value, GetDescription(value))
            Next
            DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("Module").ValueList = DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("ModuleList")
            ' DropDownList lets a Module cell take only values from this list.
            DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("Module").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            ' STARTING runs last because it sets CMBO_USERS.Value, which raises ValueChanged and
            ' filters the UserId column that the grid setup above has already bound.
            STARTING()
        Catch ex As Exception
            MsgBox("Error while opening Permissions Control module. " & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub DGV_PERMISSION_CTRL_BeforeRowInsert(sender As Object, _
                                                    e As Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs) _
                                                                                                    Handles DGV_PERMISSION_CTRL.BeforeRowInsert
        Try
            ' The default is set before the row exists, so a row started by
            ' Btn_Add_Permission_Click gets the user selected in the combo. That handler refuses
            ' an empty selection and "All Users", so the default is a real user id.
            DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).Columns("UserId").DefaultCellValue = CMBO_USERS.Value
        Catch ex As Exception
            MsgBox("Error while inserting permissions" & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, "QUASATOR")
        End Try
    End Sub
    Private Sub CMBO_USERS_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_USERS.ValueChanged
        Dim User As String
        If CMBO_USERS.Value = "All Users" Then
            User = "*"
        Else
            User = CMBO_USERS.Value
        End If

        ' "All Users" becomes "*" so the Like filter matches every UserId. The grid filters the
        ' rows itself, as the permissions list does not support a binding source filter.
        DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).ColumnFilters("UserId").FilterConditions.Clear()
        DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).ColumnFilters("UserId").FilterConditions.Add(FilterComparisionOperator.Like, User)
    End Sub
    Private Sub DGV_PERMISSION_CTRL_BeforeRowUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) _
                                                                                       Handles DGV_PERMISSION_CTRL.BeforeRowUpdate
        Try
            ' The check compares this row with the other permissions, and the message names this
            ' row's user and module.
            Dim Current = AppSettings.Permissions.FirstOrDefault(Function(x) x Is e.Row.ListObject)
            ' Rows are matched by reference, and the key is Module joined to UserId. For example,
            ' if user U1 already has module M, a second row for U1 and M gives the same key, so
            ' the update is cancelled and the row is not committed.
            If Current IsNot Nothing AndAlso AppSettings.Permissions.Any(Function(x) x IsNot Current AndAlso (x.Module & x.UserId) = (Current.Module & Current.UserId)) Then

                MsgBox("User " & e.Row.Cells("UserId").Value & " already has a permission defined for module " & e.Row.Cells("Module").Text & _
                        Chr(13) & Chr(10) & "Please verify and try again...", MsgBoxStyle.Critical, "QUASATOR")
                e.Cancel = True
            End If
        Catch ex As Exception
            MsgBox("Error while updating permissions " & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub STARTING()
        Try
            ' Clearing before Fill stops a repeated call from listing each user twice.
            DsPermissions.Clear()
            USERSTableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql
            USERSTableAdapter.Fill(DsPermissions.USERS)
            CMBO_USERS.Items.Clear()
            ' "All Users" goes first and becomes the starting value, so the grid opens unfiltered
            ' through the "*" match.
            CMBO_USERS.Items.Add("All Users")
            If DsPermissions.USERS.Count > 0 Then
                For i = 0 To DsPermissions.USERS.Count - 1
                    CMBO_USERS.Items.Add(DsPermissions.USERS(i).USER_ID)
                Next
            End If
            CMBO_USERS.Value = "All Users"
        Catch ex As Exception
            MsgBox("Error while starting permissions control " & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Sub
    Private Function AreThereRepitedPermissions() As Boolean
        Try
            ' ToDictionary throws on the second equal Module & UserId key, and the Catch turns
            ' that into True. The dictionary is never used, and any other exception also counts as
            ' duplicates.
            Dim DuplicateKeys = AppSettings.Permissions.ToDictionary(Function(x) x.Module & x.UserId, Function(y) y.Module)
            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    Private Sub Btn_Add_Permission_Click(sender As Object, e As EventArgs) Handles Btn_Add_Permission.Click
        Try
            If IsNothing(CMBO_USERS.Value) Then
                MsgBox("Please select a user first...", MsgBoxStyle.Information, "Paperless")
                Exit Sub
            Else
                If CMBO_USERS.Value = "All Users" Then
                    MsgBox("Please select a specific user...", MsgBoxStyle.Information, "Paperless")
                    Exit Sub
                End If
            End If
            ' AddNew raises BeforeRowInsert, which fills in UserId from the combo.
            DGV_PERMISSION_CTRL.DisplayLayout.Bands(0).AddNew
        Catch ex As Exception
            MsgBox("Error while adding permissions. " & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, "Paperless")
        End Try
    End Sub

    Private Sub Btn_Save_Click(sender As Object, e As EventArgs) Handles Btn_Save.Click
        Try
            ' Validate and EndEdit commit the row being edited, which runs the BeforeRowUpdate
            ' check, so the list-wide check below also sees that row.
            Me.Validate()
            PermissionBindingSource.EndEdit()
            If AreThereRepitedPermissions() Then
                MsgBox("There are some duplicate permissions. " & Chr(13) & Chr(10) & _
                       "Please verify and try again." & Chr(13) & Chr(10) & _
                       "Changes were not saved.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            Else
                ' Saving happens only when no duplicate key was found, so a failed check leaves
                ' the file unchanged.
                AppSettings.SaveToEncryptedFile(True)
            End If
        Catch ex As Exception
            MsgBox("Error while saving permissions. " & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
End Class
