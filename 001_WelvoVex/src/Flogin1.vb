Imports System.Deployment.Application
Imports BMScommon.TorsatraSharedData

Public Class Flogin1
    Private Sub Flogin1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The timer stays off unless the Single Sign-On branch below turns it on, so Tick only
        ' starts a login in that mode.
        Timer1.Enabled = False

        ' The version label is filled only for network-deployed runs; any other run gets the
        ' username and password boxes filled in.
        If ApplicationDeployment.IsNetworkDeployed Then
            LabelCurrentVersion.Text = MainAppVersion.ToString()
        Else
            UsernameTextBox.Text = "SYSADM"
            PasswordTextBox.Text = "<password>"
        End If

        ' In Single Sign-On mode manual entry is locked, the username comes from USUARIO, and
        ' Timer1 starts the login by itself.
        If AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO Then
            Timer1.Enabled = True
            Timer1.Start()
            OK1.Enabled = False
            OK1.Text = "Using Single Sign-On"
            UsernameTextBox.Enabled = False
            UsernameTextBox.Text = USUARIO
            PasswordTextBox.Visible = False
            PasswordLabel.Visible = False

        End If

    End Sub

    Private Sub Flogin1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        My.Settings.Save()
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK1.Click
        START_APP()
    End Sub


    Private Property oCONEXSTRING As String

    ''' <summary>
    ''' Called from the OK button, the Enter key and the timer; loading the AG table doubles as the
    ''' credential check, and success needs at least one row.
    ''' </summary>
    Private Sub START_APP()
        Try


            USUARIO = UsernameTextBox.Text
            oPSW = PasswordTextBox.Text
            ' With Single Sign-On the connection logs in as SYSADM with the stored settings
            ' password, not the typed one, while USUARIO keeps the signed-on name.
            If AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO Then
                oCONEXSTRING = "Data Source=" & oSERVER_NAME & ";Initial Catalog=" & oMAIN_DATABASE_NAME & ";" & _
                                                 "Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=10"
            Else
                oCONEXSTRING = "Data Source=" & oSERVER_NAME & ";Initial Catalog=" & oMAIN_DATABASE_NAME & ";" & _
                                                 "Persist Security Info=True;User ID=" & USUARIO & ";Password=" & oPSW & ";Connect Timeout=10"
            End If


            AGTableAdapter.Connection.ConnectionString = oCONEXSTRING
            AGTableAdapter.Fill(DsConfig.AG)

            ' Only the first AG row is read: its activation key goes through ENCRY into PIR and
            ' its company name is shared; zero rows exits the application.
            If DsConfig.AG.Count > 0 Then
                PIR = ENCRY(DsConfig.AG.Item(0).ACTIVATION_KEY)
                BMScommon.TorsatraSharedData.CompanyName = DsConfig.AG.Item(0).COMPANY_NAME
                My.Settings.Save()
                Me.Close()
            Else
                EXIT_APPLICATION("There was a problem connecting to the Visual database." & vbCrLf & "The application will exit.")
            End If
        Catch ex As Exception
            MsgBox("Error while starting TORSATRA-BDI " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

            ' Only when the host name matches one of these two names, in any letter case, does the
            ' settings dialog open before the exit decision.
            If System.Net.Dns.GetHostName().ToString().ToUpper() = "ASUS" OrElse System.Net.Dns.GetHostName().ToString().ToUpper() = "ALIENWARE" Then
                MsgBox("Opening Settings only for TORSATRA Dev", MsgBoxStyle.Information, "TORSATRA365")
                Dim cfg = New FSettings()
                cfg.ShowDialog()
                cfg.Dispose()
            End If
            ' A message containing "Login failed " keeps the form open for a retry; any other
            ' exception ends the application.
            If Not ex.Message.ToString().Contains("Login failed ") Then
                EXIT_APPLICATION("There was a problem while starting the app. Please check the config file or try deleting it.")
            End If
            ' Single Sign-On faded the form out and disabled OK; after a failed login it shows
            ' again so the user can retry or cancel.
            Me.Opacity = 1
            OK1.Enabled = True
        End Try

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel1.Click
        ' A successful start also closes the form, so this flag is the only thing that marks the
        ' close as a cancel.
        oFloginCancelled = True
        Me.Close()

    End Sub

    Private Sub PasswordTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PasswordTextBox.KeyPress
        ' Character code 13 is Enter, so pressing it in the password box submits; Handled keeps
        ' the text box from processing the key further.
        If Asc(e.KeyChar) = 13 Then
            START_APP()
            e.Handled = True
        End If
    End Sub

    Private Sub BtnShortCut_Click(sender As Object, e As EventArgs) Handles BtnShortCut.Click
        Try
            ' Any exception while creating the shortcut is discarded, so a failure shows nothing.
            CreateShortCut("Shortcut to TORSATRA-BDI", True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PasswordTextBox_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles PasswordTextBox.MouseEnterElement
        Dim info As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo

        ' The tooltip reflects the Caps Lock state at the moment the pointer enters the password
        ' box.
        If My.Computer.Keyboard.CapsLock Then
            info.ToolTipText = "CAPS LOCK is ON"
        Else
            info.ToolTipText = "caps lock is off"
        End If

        UltraToolTipManager1.SetUltraToolTip(PasswordTextBox, info)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick

        ' The form fades from 0.75 to 0 opacity in 76 steps of 10 ms, about 0.76 seconds, on the
        ' UI thread.
        For i = 75 To 0 Step -1
            Me.Opacity = i / 100
            Threading.Thread.Sleep(10)
        Next
        ' The timer is turned off before the login so that a failed attempt is not repeated on the
        ' next tick.
        Timer1.Enabled = False
        START_APP()
    End Sub

End Class
