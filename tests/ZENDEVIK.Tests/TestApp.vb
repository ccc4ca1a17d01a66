Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports BMScommon
Imports Xunit

' The program keeps its state in shared members (folders, settings, the open forms), so the tests
' run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's state as Module1.Main leaves it once the login and licence checks are passed
''' (folders, config database, templates, settings, user), set up once per test process, with the
''' ERP database stand-in (stubs/SqlServer) on a free port.
''' </summary>
Friend Module TestApp

    Private oReady As Boolean
    Private oServer As Process

    Public Sub Init()
        If oReady Then Return
        TorsatraSharedData.InitializeFoldersAndConfigDb("QUASATOR", Path.Combine(Path.GetTempPath(), "ZendevikTests_" & Guid.NewGuid().ToString("N")))
        GetType(FPrincipal).Assembly.GetType("ZENDEVIK.Module1").GetMethod("CreatePaperlessDocumentsLastSentTableInConfigDb", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        Dim iPort = StartErpDatabase()

        AppSettings = New VelviDex.Settings.AppSettingsCollections(TorsatraSharedData.MainAppFolder)
        AppSettings.MainAppSettings.ConfigEncryptedFilePath = TorsatraSharedData.ConfigFilesFolder & "\config2.xml"
        AppSettings.MainAppSettingsNotInGrid.ConfigNotEncryptedFilePath = TorsatraSharedData.ConfigFilesFolder & "\config2NotEncrypted.xml"
        AppSettings.MainAppSettings.SqlServerName = "127.0.0.1," & iPort
        AppSettings.MainAppSettings.SqlDatabaseName = "ERP"
        AppSettings.ConnectionStringSysadmSql = "Data Source=127.0.0.1," & iPort & ";Initial Catalog=ERP;User ID=SYSADM;Password=SYSADM"
        USUARIO = "SYSADM"
        oChiv = New Chiv("QUASATOR", "1.0", "Tests", "0")
        oLOG_FILE_WITH_PATH = TorsatraSharedData.ObfuscatedFolder & "\App Log QUASATOR.torsatra"
        oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD = TorsatraSharedData.RdlFilesFolder & "\Dashboard Reports"
        oRDL_FILES_FOLDER_PATH_ORACLE_TEMPLATES = TorsatraSharedData.RdlFilesFolder & "\Oracle Templates"
        GetType(FPrincipal).Assembly.GetType("ZENDEVIK.Module1").GetMethod("VERIFY_AND_CORRECT_FOLDERS_AND_TEMPLATES_IF_MISSING", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        oReady = True
    End Sub

    ''' <summary>
    ''' Runs a statement on the stand-in's ERP database.
    ''' </summary>
    Public Sub Sql(sStatement As String)
        Using oConnection As New SqlClient.SqlConnection(AppSettings.ConnectionStringSysadmSql)
            oConnection.Open()
            Call New SqlClient.SqlCommand(sStatement, oConnection).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Runs the action, answering each message box it shows with its Cancel (or only) button, or
    ''' with the answer given, and returns the messages. Mono's message box form keeps its text in
    ''' the field msgbox_text.
    ''' </summary>
    Public Function MessagesShownBy(action As Action, Optional answer As DialogResult = DialogResult.None) As List(Of String)
        Dim oMessages As New List(Of String)
        Using oTimer As New Timer With {.Interval = 100}
            AddHandler oTimer.Tick, Sub()
                                        For Each oForm As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                            oMessages.Add(CStr(oForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oForm)))
                                            If answer = DialogResult.None Then oForm.Close() Else oForm.DialogResult = answer
                                        Next
                                    End Sub
            oTimer.Start()
            action()
        End Using
        Return oMessages
    End Function

    ''' <summary>
    ''' The program asks for a running Outlook before it mails; a process of that name stands for it.
    ''' </summary>
    Public Function StartOutlook() As Process
        Dim sOutlook = Path.Combine(TorsatraSharedData.MainAppFolder, "Outlook")
        File.Copy("/bin/sleep", sOutlook, True)
        Return Process.Start(sOutlook, "60")
    End Function

    ''' <summary>
    ''' Calls a private member of a form, as its buttons do.
    ''' </summary>
    Public Function CallPrivate(oTarget As Object, sName As String, ParamArray args() As Object) As Object
        Return oTarget.GetType().GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oTarget, args)
    End Function

    Private Function StartErpDatabase() As Integer
        Dim oListener As New TcpListener(IPAddress.Loopback, 0)
        oListener.Start()
        Dim iPort = CType(oListener.LocalEndpoint, IPEndPoint).Port
        oListener.Stop()
        Dim oDir = New DirectoryInfo(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location))
        Dim sDll = ""
        While oDir IsNot Nothing AndAlso Not File.Exists(sDll)
            sDll = Path.Combine(oDir.FullName, "stubs", "SqlServer", "bin", "Debug", "net10.0", "SqlServer.dll")
            oDir = oDir.Parent
        End While
        oServer = Process.Start(New ProcessStartInfo("dotnet", """" & sDll & """ --port " & iPort & " --data """ & Path.Combine(TorsatraSharedData.MainAppFolder, "erp") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .RedirectStandardInput = True})
        Dim sLine = oServer.StandardOutput.ReadLine()
        If sLine Is Nothing OrElse Not sLine.Contains("listening") Then Throw New InvalidOperationException("The SQL Server stand-in did not start: " & sLine)
        AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf StopErpDatabase
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf StopErpDatabase
        Return iPort
    End Function

    Private Sub StopErpDatabase(sender As Object, e As EventArgs)
        If Not oServer.HasExited Then oServer.Kill()
    End Sub

End Module
