' Lets an operator edit mappings between network logins and Visual user ids, held in oSSO, and
' save them. On load the grid is bound to oSSO.SSOMappings, so oSSO must be assigned before the
' form is shown. STARTING then fills the user combo from the database named in oAddOnSharedData.
' Saving first commits pending grid edits and checks every mapping, stopping at the first problem
' without saving, and only then calls oSSO.Save.
Imports BMScommon.SingleSignOn
Imports BMScommon
Imports System.Xml.Linq
Imports System.Data.SqlClient
Public Class FSingleSignOns

	Public Property oAddOnSharedData As BMScommon.AddOnSharedData = New AddOnSharedData With {.SqlServerName = "dbhost.example\INSTANCE", .SqlDatabasesArray = {"DEMO700"}, .SysadmPassword = "<sysadm-password>", .CurrentUser = "SYSADM"}
	Public oSSO As BMScommon.SingleSignOn.SSO
	Private Sub FPermissionCtrl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Try
			' If oSSO is still Nothing here, the exception is caught below and shown as a startup
			' error.
			SSOMappingBindingSource.DataSource = oSSO.SSOMappings
			STARTING()
			InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_SINGLE_SIGNON, True)

		Catch ex As Exception
			MsgBox("Error while starting permissions control " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	Private Sub DGV_PERMISSION_CTRL_BeforeRowInsert(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs) Handles DGV_SINGLE_SIGNON.BeforeRowInsert
	End Sub

	Private Sub CMBO_USERS_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_USERS.ValueChanged
	End Sub
	Private Property CstringSysadmFSingleSignOns As String
	''' <summary>
	''' Fills the user combo with login names from SYSUSERAUTH. Names starting with DB_, the listed
	''' system accounts, and names ending in # are left out, and the rest are sorted.
	''' </summary>
	Private Sub STARTING()
		Try

			Dim DT_USERS As DataTable = New DataTable
			' The CDATA section keeps the multi-line SQL text as written, and E.Value returns it
			' as a plain string. In the LIKE pattern, [_] matches a literal underscore, because a
			' bare _ would match any single character.
			Dim E As XElement = <s></s>
			E.Add(New XCData("
SELECT        NAME AS USER_ID
FROM            SYSUSERAUTH AS A
WHERE        (UPPER(NAME) NOT LIKE 'DB[_]%') AND (UPPER(NAME) NOT IN ('SYSADM', 'SYSREP', 'SYSSQL', 'EIS', 'SYS', 'DBO', 'GUEST', 'PUBLIC', 'SYSTEM', 'DBSNMP')) AND
                          (NOT (UPPER(NAME) LIKE '%#'))
ORDER BY USER_ID
 "))
			Dim strQuery As String = E.Value

			Dim myCMD As New SqlCommand
			myCMD.CommandText = strQuery


			' Only the first entry of SqlDatabasesArray is used as the catalog.
			CstringSysadmFSingleSignOns = "Data Source=" & Me.oAddOnSharedData.SqlServerName & ";Initial Catalog=" & Me.oAddOnSharedData.SqlDatabasesArray(0) & ";Persist Security Info=True;User ID=SYSADM;Password=" & Me.oAddOnSharedData.SysadmPassword & ";Connect Timeout=90"
			Call BMScommon.SqlScriptsExecutor.GenericTableFillerSql(DT_USERS, myCMD, CstringSysadmFSingleSignOns, True)
			myCMD = Nothing
			CMBO_USERS.Items.Clear()
			' SYSADM is added by hand because the query excludes it.
			CMBO_USERS.Items.Add("SYSADM")
			If DT_USERS.Rows.Count > 0 Then
				For X = 0 To DT_USERS.Rows.Count - 1
					CMBO_USERS.Items.Add(DT_USERS.Rows.Item(X).Item("USER_ID").ToString)
				Next
			End If
			CMBO_USERS.Value = "All Users"
		Catch ex As Exception
			MsgBox("Error while starting permissions control " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	Private Sub Btn_Add_Permission_Click(sender As Object, e As EventArgs) Handles Btn_Add_Permission.Click
		Try
			' Adds a new row to band 0. Because the grid is bound, the row becomes a new mapping
			' in oSSO.SSOMappings.
			Me.DGV_SINGLE_SIGNON.DisplayLayout.Bands(0).AddNew()
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub


	Private Sub Btn_Save_Click(sender As Object, e As EventArgs) Handles Btn_Save.Click
		Try
			' Validate and CommitRow push any row still being edited into the bound mappings, so
			' the checks below see its values.
			Me.Validate()
			DGV_SINGLE_SIGNON.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow)

			Dim networLogins As New List(Of String)


			' With logins "jdoe" and then "JDOE", the second one is reported as duplicated, and
			' nothing is saved.
			For Each mapping As SSOMapping In oSSO.SSOMappings
				If String.IsNullOrWhiteSpace(mapping.VisualUserId) Then
					MsgBox("There is at least one null/empty Visual User Id." & vbNewLine &
						   "Please correct it and try again.", MsgBoxStyle.Critical, "TORSATRA365")
					Exit Sub
				End If
				If String.IsNullOrWhiteSpace(mapping.NetworkLogin) Then
					MsgBox("There is at least one null/empty Network Login." & vbNewLine &
						   "Please correct it and try again.", MsgBoxStyle.Critical, "TORSATRA365")
					Exit Sub
				End If
				' Logins are compared without regard to letter case, so logins differing only in
				' letter case count as duplicates.
				If networLogins.Exists(Function(l) String.Equals(l, mapping.NetworkLogin, StringComparison.OrdinalIgnoreCase)) Then
					MsgBox("Network Login " & mapping.NetworkLogin & " is duplicated." & vbNewLine &
						   "Please remove one entry and try again.", MsgBoxStyle.Critical, "TORSATRA365")
					Exit Sub
				Else
					networLogins.Add(mapping.NetworkLogin)
				End If
			Next


			' Save's Boolean result decides which message is shown.
			If oSSO.Save Then
				MsgBox("Single Sign-on definitions saved.", MsgBoxStyle.Information, "TORSATRA365")
			Else
				MsgBox("There was a problem while saving Single Sign-on definitions.", MsgBoxStyle.Critical, "TORSATRA365")
			End If


		Catch ex As Exception
			MsgBox("Error while saving Sign Ons. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	Private Sub BtnShowCurrentLogin_Click(sender As Object, e As EventArgs) Handles BtnShowCurrentLogin.Click
		' Shows Environment.UserName, the login of the account running this process.
		MsgBox("The current network login is: " & vbNewLine & Environment.UserName, MsgBoxStyle.Information, "TORSATRA365")
	End Sub
End Class
