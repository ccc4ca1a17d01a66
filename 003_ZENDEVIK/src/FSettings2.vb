' Settings form that binds the shared AppSettings view model to an embedded settings control, and
' gates saving and licence activation on a live database check. Each action button calls
' TestConnectionToDatabases, which sends control to the Oracle or SQL Server test according to the
' chosen platform. Those tests report back only through the ConnectionToDbOk flag, which they set
' to False on any failure and never set to True. Save, subscription and trial handlers therefore
' reset the flag to True just before testing and read it right after. Settings are written to the
' encrypted file only once that check passes.
Imports BravoBex
Imports VelviDex
Imports Infragistics.Win

Public Class FSettings2

    Private Sub FormSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The oChiv call is skipped when oChiv is Nothing, so the form still opens without it.
            If Not IsNothing(oChiv) Then
                oChiv.TE("Open Settings")
            End If

            ' The view model must be assigned before ShowInitialSettings so the control shows the
            ' current AppSettings values rather than an empty state.
            UcAppSettings1.ViewModel = AppSettings
            UcAppSettings1.ShowInitialSettings()
            ' InstanceName is appended to the designer caption, not put in place of it.
            Me.Text = Me.Text & InstanceName

        Catch ex As Exception
            MsgBox("Error while Opening Settings " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub

    ''' <summary>
    ''' Shared result of the last connection test. It starts as True and is only ever lowered by the
    ''' test methods, so a caller that reads it must first set it back to True.
    ''' </summary>
    Private Property ConnectionToDbOk As Boolean = True

    ''' <summary>
    ''' Checks that each required Oracle value is present, then runs a one-row query as the SYSADM
    ''' user. A filled result counts as success. Any missing field, empty result or exception sets
    ''' ConnectionToDbOk to False.
    ''' </summary>
    Private Sub TEST_CONNECTION_ORACLE()
        Try

            If IsNothing(AppSettings.MainAppSettings.OracleServerNameOrIp) OrElse AppSettings.MainAppSettings.OracleServerNameOrIp.Length = 0 Then
                MsgBox("The Oracle Server Name or IP is missing", MsgBoxStyle.Information, "TORSATRA365")
                ConnectionToDbOk = False
                Exit Sub
            End If

            ' The port goes through ToString because it is checked as text, the same way as the
            ' other fields.
            If IsNothing(AppSettings.MainAppSettings.OraclePort) OrElse AppSettings.MainAppSettings.OraclePort.ToString.Length = 0 Then
                MsgBox("The Oracle Port is missing", MsgBoxStyle.Information, "TORSATRA365")
                ConnectionToDbOk = False
                Exit Sub
            End If

            If IsNothing(AppSettings.MainAppSettings.OracleDatabaseName) OrElse AppSettings.MainAppSettings.OracleDatabaseName.Length = 0 Then
                MsgBox("The Oracle Service or DB Name is missing", MsgBoxStyle.Information, "TORSATRA365")
                ConnectionToDbOk = False
                Exit Sub
            End If

            If IsNothing(AppSettings.MainAppSettingsNotInGrid.SysadmPassword) OrElse AppSettings.MainAppSettingsNotInGrid.SysadmPassword.Length = 0 Then
                MsgBox("The SYSADM password is missing ", MsgBoxStyle.Information, "TORSATRA365")
                ConnectionToDbOk = False
                Exit Sub
            End If


            ' The data source has the form host:port/name. For example, server "db1", port 1521
            ' and name "ORCL" give "DATA SOURCE=db1:1521/ORCL".
            Dim connstring As String = "DATA SOURCE=" & AppSettings.MainAppSettings.OracleServerNameOrIp & ":" & AppSettings.MainAppSettings.OraclePort & "/" & AppSettings.MainAppSettings.OracleDatabaseName & ";PASSWORD=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";PERSIST SECURITY INFO=True;USER ID=SYSADM"
            Dim oTable As New DataTable
            Dim sSql As New XElement("s")
            ' The query is wrapped in CDATA so it can span several lines without escaping.
            ' sSql.Value then returns the plain SQL text.
            sSql.Add(New XCData("

SELECT        DBVERSION
FROM            SYSADM.APPLICATION_GLOBAL

 "))

            Dim oSQL As String = sSql.Value
            Dim oADPT As Oracle.ManagedDataAccess.Client.OracleDataAdapter
            Dim oCmd As Oracle.ManagedDataAccess.Client.OracleCommand
            Dim oconn As Oracle.ManagedDataAccess.Client.OracleConnection = New Oracle.ManagedDataAccess.Client.OracleConnection(connstring)
            With oconn
                oCmd = .CreateCommand()
                ' BindByName makes Oracle match parameters by name rather than by position. This
                ' query has no parameters.
                oCmd.BindByName = True
                oCmd.CommandText = oSQL
                oCmd.CommandType = CommandType.Text
                oADPT = New Oracle.ManagedDataAccess.Client.OracleDataAdapter(oCmd)
                ' Fill opens the closed connection itself. A connection or query failure throws
                ' here and ends in the Catch block, which lowers the flag.
                oADPT.Fill(oTable)
                .Close()
                .Dispose()
            End With

            ' The first row's DBVERSION is shown as proof that the schema was reached. An empty
            ' table is treated as a failed connection.
            If oTable.Rows.Count > 0 Then
                MsgBox("Successfully connected to Oracle Database:" & vbCrLf &
                                  "Database Name: " & AppSettings.MainAppSettings.OracleDatabaseName & vbCrLf &
                                  "Visual Version: " & oTable.Rows(0)("DBVERSION").ToString(),
                           MsgBoxStyle.Information, "TORSATRA365")
            Else
                MsgBox("Cannot connect to Oracle database.",
                           MsgBoxStyle.Information, "TORSATRA365")
                ConnectionToDbOk = False
            End If

            oTable = Nothing

        Catch ex As Exception
            ConnectionToDbOk = False
            MsgBox("Error while testing connection to Oracle database " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Does the same checks and query as the Oracle test but for SQL Server. The table name has no
    ''' schema prefix, so it resolves against the login's default schema.
    ''' </summary>
    Private Sub TEST_CONNECTION_SQL()
        Try

            If IsNothing(AppSettings.MainAppSettings.SqlServerName) OrElse AppSettings.MainAppSettings.SqlServerName.Length = 0 Then
                MsgBox("The SQL Server Name missing", MsgBoxStyle.Information, "TORSATRA365")
                ConnectionToDbOk = False
                Exit Sub
            End If

            If IsNothing(AppSettings.MainAppSettings.SqlDatabaseName) OrElse AppSettings.MainAppSettings.SqlDatabaseName.Length = 0 Then
                MsgBox("The Database Name is missing", MsgBoxStyle.Information, "TORSATRA365")
                ConnectionToDbOk = False
                Exit Sub
            End If

            If IsNothing(AppSettings.MainAppSettingsNotInGrid.SysadmPassword) OrElse AppSettings.MainAppSettingsNotInGrid.SysadmPassword.Length = 0 Then
                MsgBox("The SYSADM password is missing ", MsgBoxStyle.Information, "TORSATRA365")
                ConnectionToDbOk = False
                Exit Sub
            End If

            ' Connect Timeout=8 limits the wait for an unreachable server to 8 seconds before Fill
            ' throws.
            Dim connstring As String = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & AppSettings.MainAppSettings.SqlDatabaseName &
                ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=8"
            Dim oTable As New DataTable
            Dim sSql As New XElement("s")
            sSql.Add(New XCData("

SELECT        DBVERSION
FROM            APPLICATION_GLOBAL

 "))

            Dim oSQL As String = sSql.Value
            Dim oADPT As SqlClient.SqlDataAdapter
            Dim oCmd As SqlClient.SqlCommand
            Dim oconn As SqlClient.SqlConnection = New SqlClient.SqlConnection(connstring)
            With oconn
                oCmd = .CreateCommand()
                oCmd.CommandText = oSQL
                oCmd.CommandType = CommandType.Text
                oADPT = New SqlClient.SqlDataAdapter(oCmd)
                oADPT.Fill(oTable)
                .Close()
                .Dispose()
            End With

            If oTable.Rows.Count > 0 Then
                MsgBox("Successfully connected to SQL Database:" & vbCrLf &
                                  "Database Name: " & AppSettings.MainAppSettings.SqlDatabaseName & vbCrLf &
                                  "Visual Version: " & oTable.Rows(0)("DBVERSION").ToString(),
                           MsgBoxStyle.Information, "TORSATRA365")
            Else
                MsgBox("Cannot connect to Oracle database.",
                           MsgBoxStyle.Information, "TORSATRA365")
                ConnectionToDbOk = False
            End If

            oTable = Nothing

        Catch ex As Exception
            ConnectionToDbOk = False
            MsgBox("Error while testing connection to SQL database " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Saves only after a fresh connection test passes. On failure the form stays open so the
    ''' values can be corrected.
    ''' </summary>
    Private Sub Btn_Save_Click(sender As Object, e As EventArgs) Handles Btn_Save.Click
        Try
            ConnectionToDbOk = True
            TestConnectionToDatabases()
            If Not ConnectionToDbOk Then
                MsgBox("This app can't connect to a Visual database. Settings will not be saved. ", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            'CLOSE SILENTLY
            AppSettings.SaveToEncryptedFile(True)
            Me.Close()

        Catch ex As Exception
            MsgBox("Error while saving settings. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' This handler does not reset ConnectionToDbOk, so it only shows the test messages. The flag
    ''' it leaves behind is overwritten by the next gated action.
    ''' </summary>
    Private Sub BtnTestConnection_Click(sender As Object, e As EventArgs) Handles BtnTestConnection.Click

        TestConnectionToDatabases()

    End Sub

    Private Sub TestConnectionToDatabases()

        ' Any platform value other than Oracle goes to the SQL Server test.
        If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.Oracle Then
            Call TEST_CONNECTION_ORACLE()
        Else
            Call TEST_CONNECTION_SQL()
        End If

    End Sub

    ''' <summary>
    ''' The order here is: test the connection, save without closing, and only then check the key.
    ''' An invalid key is therefore rejected after the settings have already been written.
    ''' </summary>
    Private Sub BtnTestSubscriptionService_Click(sender As Object, e As EventArgs) Handles BtnTestSubscriptionService.Click
        Try
            ConnectionToDbOk = True
            TestConnectionToDatabases()
            If Not ConnectionToDbOk Then
                MsgBox("This app can't connect to a Visual database. Settings will not be saved. ", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            AppSettings.SaveToEncryptedFile(False)

            ' The subscription id must be at least 10 characters long, so a 9-character id is
            ' rejected before any cloud call.
            If IsNothing(AppSettings.MainAppSettingsNotInGrid.SubscriptionId) OrElse AppSettings.MainAppSettingsNotInGrid.SubscriptionId.Length < 10 Then
                MsgBox("The key is not valid.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' "S" marks this as a subscription activation. The trial path passes "T" to the same
            ' call.
            Call Activation_Step_02_GetRentalActivationKeyFromCloud(AppSettings.MainAppSettingsNotInGrid.SubscriptionId, True, "S")

        Catch ex As Exception
            MsgBox("Error while validating License Id " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the subscription path, the key is checked first, so an empty trial key stops the
    ''' handler before any connection test or save. This handler has no Try block, so exceptions
    ''' from the save or the activation call are not caught here.
    ''' </summary>
    Private Sub BtnValidateTrialKey_Click(sender As Object, e As EventArgs) Handles BtnValidateTrialKey.Click
        If String.IsNullOrEmpty(AppSettings.MainAppSettingsNotInGrid.TrialKey) Then
            MsgBox("The Trial key entered is not valid.", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If

        ConnectionToDbOk = True
        TestConnectionToDatabases()
        If Not ConnectionToDbOk Then
            MsgBox("This app can't connect to a Visual database. Settings will not be saved. ", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If

        AppSettings.SaveToEncryptedFile(False)

        Call Activation_Step_02_GetRentalActivationKeyFromCloud(AppSettings.MainAppSettingsNotInGrid.TrialKey, True, "T")
    End Sub

    Private Sub Btn_TermsAndCond_Click(sender As Object, e As EventArgs) Handles Btn_TermsAndCond.Click
        ' Shown as a modal dialog, so the settings form waits until it is closed.
        FTermsAndConditions.ShowDialog()
    End Sub

    Private Sub LblSemanticKernelTest2024_Click(sender As Object, e As EventArgs) Handles LblSemanticKernelTest2024.Click
    End Sub
End Class
