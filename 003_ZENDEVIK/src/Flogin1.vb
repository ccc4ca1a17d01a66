Imports BMScommon

''' <summary>
''' The login that Main shows before the licence checks: it signs the user in to the ERP database
''' with the user's own credentials, or as SYSADM for a user mapped by single sign-on, and leaves
''' the user in USUARIO and the password in oPSW.
''' </summary>
Public Class Flogin1
    Private Sub Flogin1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = False
        LabelCurrentVersion.Text = "Version " & TorsatraSharedData.MainAppVersion.ToString()
        UsernameTextBox.Text = My.Settings.LastLogin

        ' A user mapped by single sign-on is signed in without typing, once the form is shown.
        If AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO Then
            OK1.Enabled = False
            OK1.Text = "Using Single Sign-On"
            UsernameTextBox.Enabled = False
            UsernameTextBox.Text = USUARIO
            PasswordTextBox.Visible = False
            PasswordLabel.Visible = False
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK1.Click
        START_APP()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel1.Click
        oFloginCancelled = True
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        START_APP()
    End Sub

    Private Sub START_APP()
        Try
            USUARIO = UsernameTextBox.Text
            oPSW = PasswordTextBox.Text

            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.Oracle Then
                Using oConnection As New Oracle.ManagedDataAccess.Client.OracleConnection(AppSettings.ConnectionStringSysadmOracle)
                    oConnection.Open()
                End Using
            Else
                Dim oPassword As String = If(AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO, AppSettings.MainAppSettingsNotInGrid.SysadmPassword, oPSW)
                Dim oUser As String = If(AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO, "SYSADM", USUARIO)
                Dim oBuilder As New SqlClient.SqlConnectionStringBuilder With {
                    .DataSource = AppSettings.MainAppSettings.SqlServerName,
                    .InitialCatalog = AppSettings.MainAppSettings.SqlDatabaseName,
                    .UserID = oUser,
                    .Password = oPassword,
                    .ConnectTimeout = 10
                }
                Using oConnection As New SqlClient.SqlConnection(oBuilder.ConnectionString)
                    oConnection.Open()
                End Using
            End If

            My.Settings.LastLogin = USUARIO
            My.Settings.Save()
            Me.Close()
        Catch ex As Exception
            MsgBox("Error while starting TORSATRA-QUASATOR " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            ' A wrong user or password may be typed again; any other failure ends the program.
            If Not ex.Message.Contains("Login failed") Then
                EXIT_APPLICATION("There was a problem while starting the app. Please check the settings or try deleting the config file.")
            End If
        End Try
    End Sub

End Class
