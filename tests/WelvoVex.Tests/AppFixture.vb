Imports BMScommon

''' <summary>
''' Sets the program up once per test run as Module1.Main does before it opens FPrincipal: its
''' folders and settings, the file paths it keeps, and SYSADM logged in. The shared state class
''' takes its folder once per process, so every test class shares this fixture.
''' </summary>
Public Class AppFixture
    Public Sub New()
        TorsatraSharedData.InitializeFoldersAndConfigDb("BDI", Path.Combine(Path.GetTempPath(), "WelvoVexTests_" & Guid.NewGuid().ToString("N")))
        AppSettings = New BravoBex.Settings_Bdi.AppSettingsCollections(TorsatraSharedData.MainAppFolder)
        AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder = TorsatraSharedData.MainAppFolder
        AppSettings.MainAppSettings.ConfigEncryptedFilePath = TorsatraSharedData.ConfigFilesFolder & "\config3.xml"
        oCONFIG_FILE_WITH_PATH = TorsatraSharedData.ConfigFilesFolder & "\config.xml"
        oMODULES_PERMISSIONS_FILE_WITH_PATH = TorsatraSharedData.ObfuscatedFolder & "\ModPermission.frc"
        oREPORT_PERMISSIONS_FILE_WITH_PATH = TorsatraSharedData.ObfuscatedFolder & "\RepPermission.frc"
        oAUDITS_FILE_WITH_PATH = TorsatraSharedData.ObfuscatedFolder & "\F7A3-E011.xct"
        oTRACE_TREE_POST_PROC_QUERY_DEF_FILE_WITH_PATH = TorsatraSharedData.ObfuscatedFolder & "\TraceTreePostProc.xml"
        oDGV_LT_FIELD_DEF_FILE_WITHPATH = TorsatraSharedData.ConfigFilesFolder & "\LT Grid Field Def.xml"
        oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH = TorsatraSharedData.MainAppFolder & "\Report Files"
        USUARIO = "SYSADM"
        oDATABASE_NAMES_ARRAY = {"DEMO"}
        oMAIN_DATABASE_NAME = "DEMO"
        oChiv = New Chiv(New MainAppInfo With {.AppName = "BDI", .AppVersion = "0.0.0.0", .VisualInfoAllApps = New VisualInfoAllApps})
        ' The WebView2 stand-in registered as the README's start steps do: Mono keeps HKEY_LOCAL_MACHINE in files under
        ' $MONO_REGISTRY_PATH/LocalMachine and reads the variable at the process's first registry access.
        Dim oKey = Path.Combine(TorsatraSharedData.MainAppFolder, "registry/LocalMachine/software/wow6432node/microsoft/edgeupdate/clients/{f3017226-fe2a-4295-8bdf-00c3a9a7e4c5}")
        Directory.CreateDirectory(oKey)
        File.WriteAllText(Path.Combine(oKey, "values.xml"), "<values><value name=""pv"" type=""string"">1.0.2903.40</value></values>")
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(TorsatraSharedData.MainAppFolder, "registry"))
    End Sub
End Class

<CollectionDefinition("App")>
Public Class AppCollection
    Implements ICollectionFixture(Of AppFixture)
End Class

''' <summary>
''' Runs the message loop and closes every message box that the program shows meanwhile (also
''' from a worker thread), keeping its text, so that a test sees what a user would have been told.
''' </summary>
Public Class MessageBoxWatcher
    Implements IDisposable

    Public ReadOnly Property Messages As New List(Of String)
    Private ReadOnly Closed As New HashSet(Of Form)
    Private WithEvents Ticker As New Timer With {.Interval = 100}

    Public Sub New()
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        For Each oBox In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Closed.Add(f)).ToList()
            Messages.Add(CStr(oBox.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(oBox)))
            If oBox.InvokeRequired Then oBox.BeginInvoke(New MethodInvoker(AddressOf oBox.Close)) Else oBox.Close()
        Next
    End Sub

    ''' <summary>Runs the message loop for the given time, or until the condition holds.</summary>
    Public Sub Pump(Optional milliseconds As Integer = 600, Optional untilCondition As Func(Of Boolean) = Nothing)
        Dim oUntil = Now.AddMilliseconds(milliseconds)
        While Now < oUntil AndAlso (untilCondition Is Nothing OrElse Not untilCondition())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class
