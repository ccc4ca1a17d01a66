Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports BMScommon

''' <summary>
''' What Module1.Main sets up before the main window, once per test process: the program's
''' folders and files, its settings (pointing at the SQL Server stand-in, started here on a free
''' port as the README's command does), the user SYSADM and the telemetry object.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Private ReadOnly oServer As Process
    Public ReadOnly Port As Integer

    Public Sub New()
        Dim oListener As New TcpListener(IPAddress.Loopback, 0)
        oListener.Start()
        Port = CType(oListener.LocalEndpoint, IPEndPoint).Port
        oListener.Stop()
        Dim oFolder As String = Path.Combine(Path.GetTempPath(), "ZenneTecTests_" & Guid.NewGuid().ToString("N"))
        oServer = Process.Start(New ProcessStartInfo("dotnet", """" & ServerDll() & """ --port " & Port & " --data """ & oFolder & "_sql""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        oServer.StandardOutput.ReadLine()

        TorsatraSharedData.InitializeFoldersAndConfigDb("EBD", oFolder)
        ZenneTec.Module1.SET_FILE_PATHS()
        ZenneTec.Module1.AppSettings = New BravoBex.Settings_eBoard.AppSettingsCollections(oFolder)
        ZenneTec.Module1.AppSettings.MainAppSettings.SqlServerName = "127.0.0.1," & Port
        ZenneTec.Module1.AppSettings.MainAppSettings.SqlDatabaseNamesArray = "ERPDB"
        ZenneTec.Module1.AppSettings.MainAppSettingsNotInGrid.SysadmPassword = "SYSADM"
        ZenneTec.Module1.USUARIO = "SYSADM"
        ZenneTec.Module1.oChiv = New Chiv("EBD", "0", "", "")
        TorroRo.InfraWinHelper.oChiv = ZenneTec.Module1.oChiv
    End Sub

    ''' <summary>
    ''' stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll, found from the test's own folder upwards.
    ''' </summary>
    Private Shared Function ServerDll() As String
        Dim oDir As New DirectoryInfo(Path.GetDirectoryName(GetType(ProgramFixture).Assembly.Location))
        Do While oDir IsNot Nothing
            Dim oDll As String = Path.Combine(oDir.FullName, "stubs", "SqlServer", "bin", "Debug", "net10.0", "SqlServer.dll")
            If File.Exists(oDll) Then Return oDll
            oDir = oDir.Parent
        Loop
        Throw New FileNotFoundException("Build stubs/SqlServer first: its SqlServer.dll was not found.")
    End Function

    Public Function ConnectionString(oDatabase As String) As String
        Return "Data Source=127.0.0.1," & Port & ";Initial Catalog=" & oDatabase & ";User ID=SYSADM;Password=SYSADM"
    End Function

    ''' <summary>
    ''' Runs statements on a database of the stand-in (created empty with the ERP tables on first use).
    ''' </summary>
    Public Sub RunSql(oDatabase As String, ParamArray oStatements As String())
        Using oConnection As New SqlClient.SqlConnection(ConnectionString(oDatabase))
            oConnection.Open()
            For Each oStatement In oStatements
                Using oCommand As New SqlClient.SqlCommand(oStatement, oConnection)
                    oCommand.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Runs the job; the message boxes it shows are answered (with Cancel/No) and the named dialogs
    ''' it opens are cancelled. Returns the texts of the message boxes.
    ''' </summary>
    Public Shared Function AnswerMessageBoxes(ByVal oJob As Action, ParamArray oDialogsToCancel As String()) As List(Of String)
        Dim oFirst As Integer = oMessages.Count
        oCancelling = oDialogsToCancel
        Try
            oJob()
            Application.DoEvents()
        Finally
            oCancelling = {}
        End Try
        SyncLock oMessages
            Return oMessages.Skip(oFirst).ToList()
        End SyncLock
    End Function

    ''' <summary>
    ''' Clicks the ribbon tool of the form as the user does, then runs the message loop until
    ''' the condition holds (the form's refresh runs on workers).
    ''' </summary>
    Public Shared Function ClickTool(oForm As Form, sKey As String, oDone As Func(Of Boolean)) As List(Of String)
        Return AnswerMessageBoxes(Sub()
                                      oForm.Controls.Find("Ribbon", True).Cast(Of MenuStrip).Single().Items.Cast(Of ToolStripMenuItem).SelectMany(Function(t) t.DropDownItems.Cast(Of ToolStripItem)).First(Function(i) i.Name = sKey).PerformClick()
                                      Dim oUntil = Now.AddSeconds(20)
                                      Do Until oDone() OrElse Now > oUntil
                                          Application.DoEvents()
                                          Threading.Thread.Sleep(20)
                                      Loop
                                  End Sub)
    End Function

    ''' <summary>
    ''' The same, answering the message boxes with the given button (e.g. Yes) instead of Cancel.
    ''' </summary>
    Public Shared Function AnswerMessageBoxes(ByVal oButton As DialogResult, ByVal oJob As Action) As List(Of String)
        oAnswer = oButton
        Try
            Return AnswerMessageBoxes(oJob)
        Finally
            oAnswer = DialogResult.Cancel
        End Try
    End Function

    Private Shared ReadOnly oMessages As New List(Of String)
    Private Shared oCancelling As String() = {}
    Private Shared oAnswer As DialogResult = DialogResult.Cancel

    ''' <summary>
    ''' Answers message boxes on any thread (the program's workers show some of their own) for the
    ''' whole test run: each gets Cancel (or the answer asked for) through its own thread's message queue.
    ''' </summary>
    Private Shared ReadOnly oAnswering As New Threading.Timer(Sub()
                                                                   Dim oForms As Form()
                                                                   Try
                                                                       oForms = Application.OpenForms.Cast(Of Form).ToArray()
                                                                   Catch ex As InvalidOperationException
                                                                       Exit Sub
                                                                   End Try
                                                                   For Each f In oForms
                                                                       If f.Tag IsNot Nothing OrElse Not f.IsHandleCreated Then Continue For
                                                                       If f.GetType().Name = "MessageBoxForm" Then
                                                                           SyncLock oMessages
                                                                               oMessages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                                                                           End SyncLock
                                                                       ElseIf Not (f.Modal AndAlso oCancelling.Contains(f.GetType().Name)) Then
                                                                           Continue For
                                                                       End If
                                                                       f.Tag = "answered"
                                                                       f.BeginInvoke(Sub() f.DialogResult = If(f.GetType().Name = "MessageBoxForm", oAnswer, DialogResult.Cancel))
                                                                   Next
                                                               End Sub, Nothing, 200, 200)

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not oServer.HasExited Then oServer.Kill()
        oServer.WaitForExit(5000)
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
