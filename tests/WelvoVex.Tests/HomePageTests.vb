''' <summary>
''' The home page: with the WebView2 stand-in registered where TorroRo.Webview2Helper looks, the main
''' window's "Install Webview2" and "Show Home Window" open Webview2\TorsatraAppDefaultPage.html.
''' </summary>
<Collection("App")>
Public Class HomePageTests

    <Fact>
    Public Sub ShowHomeWindow_AfterInstallWebview2_ShowsTheHomePageWithTitleVersionHelpAndFooter()
        ' The WebView2 stand-in is registered by AppFixture.
        Dim oFolder = Environment.CurrentDirectory
        Try
            ' The program is started from its output folder, where the build puts Webview2\.
            Environment.CurrentDirectory = Path.GetDirectoryName(GetType(HomePageTests).Assembly.Location)

            Using oWatcher As New MessageBoxWatcher, oMain As New MainWindowWithoutLoad
                oMain.Show()
                oWatcher.Pump(300)
                ClickTool(oMain, "Install Webview2")
                ClickTool(oMain, "Show Home Window")
                Dim oPage = oMain.MdiChildren.OfType(Of TorroRo.FWebBrowser).Single().Controls.Find("WebView2", True).Single().Controls.OfType(Of TextBox).Single()
                oWatcher.Pump(5000, Function() oPage.Text.Contains("Net Framework"))

                Assert.Equal({"TORSATRA-Inventory Reconciliation", "Current Ver: " & BMScommon.TorsatraSharedData.MainAppVersion.ToString(), "Online help",
                              "This app will soon require Net Framework 4.8, which is not currently installed on this machine. Please install it to ensure that the app continues to work properly."},
                             oPage.Text.Split({vbCrLf}, StringSplitOptions.None))
                Assert.Empty(oWatcher.Messages)
                oMain.Close()
            End Using
        Finally
            IsWebview2AvaibleForThisApp = False
            Environment.CurrentDirectory = oFolder
        End Try
    End Sub

    ''' <summary>Clicks the menu item of the tool in the main window's toolbar (Admin menu), as the user does.</summary>
    Private Shared Sub ClickTool(oForm As Form, sKey As String)
        Dim oItems = oForm.Controls.Find("ToolBarTORSATRA", True).Cast(Of MenuStrip).SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)).ToList()
        Do Until oItems.Count = 0 OrElse oItems.Any(Function(i) i.Name = sKey)
            oItems = oItems.OfType(Of ToolStripMenuItem).SelectMany(Function(i) i.DropDownItems.Cast(Of ToolStripItem)).ToList()
        Loop
        oItems.First(Function(i) i.Name = sKey).PerformClick()
    End Sub

    ''' <summary>The main window shown without its Load, which starts the update check over the network.</summary>
    Private Class MainWindowWithoutLoad
        Inherits FPrincipal

        Protected Overrides Sub OnLoad(e As EventArgs)
        End Sub
    End Class
End Class
