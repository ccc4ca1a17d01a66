' Shows a local HTML page in a WebView2 control and fills in its title, version, help link, footer
' message and an assistant link by running JavaScript in the page. The Load handler starts the
' browser core. Its completion handler disables dev tools and navigates to the file. Each
' completed navigation then pushes the public field values into the page. Every script goes
' through ExecuteScriptAsyncOnWebView2, which waits until the core is ready and a page has loaded.
' The form opens minimized and is maximized when it is activated.
Imports System.Runtime.InteropServices
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Imports BMScommon

Public Class FWebBrowser


    ''' <summary>
    ''' Set when the core finishes initializing and never reset; together with InitialPageLoaded it
    ''' controls when scripts may run.
    ''' </summary>
    Private IsWebView2Initialized As Boolean = False
    Private InitialPageLoaded As Boolean = False

    ''' <summary>
    ''' Turned into a Uri only once the core is ready; if it is blank, no page is loaded and any
    ''' script waits until it times out.
    ''' </summary>
    Public oLocalHtmlFileCompletePath As String
    ''' <summary>
    ''' These three values are written into page elements after every navigation; blank values are
    ''' skipped.
    ''' </summary>
    Public oMainAppFriendlyNameForTitle As String = ""
    Public oMainAppCurrentVersion As String = ""
    Public oLinkForOnLineHelp As String = ""


    Public Sub New(LocalHtmlFileCompletePath As String)
        Me.InitializeComponent()
        Me.oLocalHtmlFileCompletePath = LocalHtmlFileCompletePath
        Me.WindowState = FormWindowState.Minimized
    End Sub


    Public Sub New()
        Me.InitializeComponent()

        Me.WindowState = FormWindowState.Minimized
    End Sub


    Private Async Sub FWebBrowser_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load


        ' Passing Nothing uses the default environment; completion raises
        ' CoreWebView2InitializationCompleted, where navigation begins.
        Await WebView2.EnsureCoreWebView2Async(Nothing)


    End Sub

    Private Sub FWebBrowser_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.WindowState = FormWindowState.Maximized
    End Sub



    Private Sub WebView2_CoreWebView2InitializationCompleted(ByVal sender As Object, ByVal e As CoreWebView2InitializationCompletedEventArgs) Handles WebView2.CoreWebView2InitializationCompleted
        Try
            IsWebView2Initialized = True
            WebView2.CoreWebView2.Settings.AreDevToolsEnabled = False

            If Not String.IsNullOrWhiteSpace(oLocalHtmlFileCompletePath) Then
                WebView2.Source = New Uri(oLocalHtmlFileCompletePath)
            End If

        Catch ex As Exception
            MsgBox("Error while initiating front page " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Async Sub WebView2_NavigationCompleted(ByVal sender As Object, ByVal e As CoreWebView2NavigationCompletedEventArgs) Handles WebView2.NavigationCompleted
        ' This also fires on later navigations, so the values are injected again on each page.
        InitialPageLoaded = True


        If Not String.IsNullOrWhiteSpace(oMainAppFriendlyNameForTitle) Then
            ' The value sits inside single quotes, so EscapeForScript keeps a quote or newline in
            ' it from ending the string literal.
            Dim scriptMainAppTitle As String = "document.getElementById('mainAppTitle').textContent ='" & EscapeForScript(oMainAppFriendlyNameForTitle.Trim) & "';"
            Await ExecuteScriptAsyncOnWebView2(scriptMainAppTitle)
        End If

        If Not String.IsNullOrWhiteSpace(oMainAppCurrentVersion) Then
            Dim scriptMainAppVersion As String = "document.getElementById('mainAppVersion').textContent ='" & EscapeForScript(oMainAppCurrentVersion.Trim) & "';"
            Await ExecuteScriptAsyncOnWebView2(scriptMainAppVersion)
        End If

        If Not String.IsNullOrWhiteSpace(oLinkForOnLineHelp) Then
            Dim scriptoLinkForOnLineHelp As String = "document.getElementById('myOnlineHelp').href ='" & EscapeForScript(oLinkForOnLineHelp.Trim) & "';"
            Await ExecuteScriptAsyncOnWebView2(scriptoLinkForOnLineHelp)
        End If

        'Link toward torsatraAssistant with data to prefill requesting aaplication, user and company
        Dim dataHrefMyLink As String = "https://assistant.example/AssistantNoFrame?RequestingApplication=" & Uri.EscapeDataString("" & oMainAppFriendlyNameForTitle) & "&User=" & Uri.EscapeDataString("" & TorsatraSharedData.CurrentUser) & "&Company=" & Uri.EscapeDataString("" & TorsatraSharedData.CompanyName)

        ' The link is URL-escaped for the query string and then script-escaped for the JS literal;
        ' the "" & prefix turns Nothing into an empty string.
        Dim dataHrefscriptOrganisation As String = String.Format("document.getElementById('torsatraAssistantLink').setAttribute('data-href', '{0}');", EscapeForScript(dataHrefMyLink))
        Await ExecuteScriptAsyncOnWebView2(dataHrefscriptOrganisation)

    End Sub

    Public Async Function ExecuteScriptAsyncOnWebView2(oScript As String) As Task(Of String)

        Dim attempt As Integer = 0
wait_again:
        ' Each pass waits 100 ms; on the 51st pass attempt exceeds 50 and the function returns "",
        ' so callers give up after about 5.1 seconds.
        If Not IsWebView2Initialized Or Not InitialPageLoaded Then

            Await Task.Delay(100)

            attempt += 1

            If attempt > 50 Then Return ""
            GoTo wait_again
        Else

            Try

                Dim result As String = Await WebView2.ExecuteScriptAsync(oScript)
                ' ExecuteScriptAsync returns the script's result as JSON text, which is prefixed
                ' here.
                Return "Script result: Ok " & result.ToString

            Catch ex As Exception

                MsgBox("Error while publishing msg on front page " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
                ' "Failed" marks a script error, while "" marks a timeout.
                Return "Failed"

            End Try

        End If

    End Function

    Public Sub WebView2AddInnerHTMLDirectlyToFooterMsgDiv(MyText As String)

        'Transform multiline in simple line break
        MyText = MyText.Replace(Environment.NewLine, " <br>")
        Dim javaMsgOnFooter As String = "document.getElementById('footerMsg').innerHTML ='" & EscapeForScript(MyText.Trim) & "';"
        ' This call is not awaited, so the method returns before the script runs, and errors
        ' surface only in the message box.
        ExecuteScriptAsyncOnWebView2(javaMsgOnFooter)

    End Sub

    Private Shared Function EscapeForScript(value As String) As String
        If value Is Nothing Then Return value
        ' Backslashes are doubled first so the ones added for quotes are not doubled too; for
        ' example, it's becomes it\'s.
        Return value.Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function


End Class
