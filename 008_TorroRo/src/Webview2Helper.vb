''' <summary>
''' Reports whether the runtime is present by reading a version value from the machine-wide
''' EdgeUpdate registry key, and can offer to start a bundled installer. Starting the installer does
''' not change the result: the method still returns False.
''' </summary>
Public Class Webview2Helper
    Public Function IsWebview2Avaible(ShowPromptToInstall As Boolean) As Boolean
        Try
            ' GetValue returns the supplied default, Nothing, when the key or the "pv" value is
            ' absent. That case counts as not installed.
            Dim evCheck = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\Microsoft\EdgeUpdate\Clients\{F3017226-FE2A-4295-8BDF-00C3A9A7E4C5}", "pv", Nothing)
            If evCheck Is Nothing Then
                If ShowPromptToInstall Then
                    If (MessageBox.Show("A Microsoft component called 'Webview2 Runtime' is no currently available and therefore some functionality within this app will not be available." & vbCrLf &
                                        "Would you like to install it?" & vbCrLf &
                                        "New functionality will be available the next time you launch this app.", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes) Then

                        Dim processStartInfo = New ProcessStartInfo
                        ' CodeBase is a URI, so it is turned into a local path before taking its
                        ' folder. The installer must sit beside the executing assembly.
                        Dim assemblyPath = IO.Path.GetDirectoryName(New Uri(Reflection.Assembly.GetExecutingAssembly().CodeBase).LocalPath)
                        processStartInfo.FileName = assemblyPath & "\MicrosoftEdgeWebview2Setup.exe"
                        ' Process.Start does not wait for the setup to finish. If the file is
                        ' missing, the exception lands in the Catch below.
                        Process.Start(processStartInfo)
                    End If
                End If
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox("Error while checking Webview2 Runtime." & vbCrLf &
                    ex.Message, vbCritical, "TORSATRA365")

            Return False
        End Try
    End Function
End Class
