Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports BMScommon

''' <summary>The SQL Server stand-in on a free port, as the README's start command does, with the program pointed at it.</summary>
Public Module SqlServerStandIn

    Public Function StartSqlServerStandIn(dataFolderName As String) As Process
        Dim oListener As New TcpListener(IPAddress.Loopback, 0)
        oListener.Start()
        Dim iPort = CType(oListener.LocalEndpoint, IPEndPoint).Port
        oListener.Stop()
        Dim oDir As New DirectoryInfo(Path.GetDirectoryName(GetType(SqlServerStandIn).Assembly.Location))
        Do Until File.Exists(Path.Combine(oDir.FullName, "stubs", "SqlServer", "bin", "Debug", "net10.0", "SqlServer.dll"))
            oDir = oDir.Parent
        Loop
        Dim oServer = Process.Start(New ProcessStartInfo("dotnet", """" & Path.Combine(oDir.FullName, "stubs", "SqlServer", "bin", "Debug", "net10.0", "SqlServer.dll") & """ --port " & iPort & " --data """ & TorsatraSharedData.MainAppFolder & "\" & dataFolderName & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        oServer.StandardOutput.ReadLine()
        oSERVER_NAME = "127.0.0.1," & iPort
        oSYSADM_PSW = "SYSADM"
        Return oServer
    End Function
End Module
