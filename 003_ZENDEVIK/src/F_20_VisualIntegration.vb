' Shows the stored visual integration setting and automation folder, then builds a cmd command
' line from the selected module and the action checkboxes. The command echoes one line of
' tilde-separated key=value fields and redirects it into a file inside the displayed folder. Any
' change to the module or to an action checkbox rebuilds the text, which can then be copied to the
' clipboard.
Imports Infragistics.Win.UltraWinEditors

Public Class F_20_VisualIntegration
    Private Sub F_20_VisualIntegration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ChkEnableVisualIntegration.Checked = AppSettings.MainAppSettings.EnableVisualIntegration
        ' A blank or whitespace-only folder setting falls back to the user's Documents folder, and
        ' the automation subfolder is appended in both cases.
        If String.IsNullOrWhiteSpace(AppSettings.MainAppSettings.VisualIntegrationFolder) Then
            LabAutomationFolder.Text = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\TorsatraAppsAutomation"
        Else
            LabAutomationFolder.Text = AppSettings.MainAppSettings.VisualIntegrationFolder & "\TorsatraAppsAutomation"
        End If
    End Sub

    Private Sub LabAutomationFolder_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LabAutomationFolder.LinkClicked
        Process.Start(LabAutomationFolder.Text)
    End Sub

    Private Sub GenerateCmdLineScript()
        Dim Actions As String = ""
        Dim ActionClipToClip As String = ""
        Dim ActionPrint As String = ""
        Dim CmdLine As String
        If ChkView.Checked Then
            Actions &= "View "
        End If
        If ChkCopyToClipboard.Checked Then
            ActionClipToClip = "CopyToClipboard "
        End If
        If ChkPrint.Checked Then
            ActionPrint = "Print "
        End If
        ' With View and Print checked, this yields "Actions=View Print  ~ Ran_From=…". cmd expands
        ' %COMPUTERNAME% only when the command runs.
        CmdLine = "cmd /C Echo Module=" & ComboModules.Value & " ~ Actions=" & Actions & ActionClipToClip & ActionPrint & " ~ Ran_From=%COMPUTERNAME%  ~ VisualData=   > """ & LabAutomationFolder.Text & "\TorsatraAppAutomation.torsatra"""
        TbCommandLine.Text = CmdLine
    End Sub
    ''' <summary>
    ''' One shared handler, so the module combo and all three checkboxes rebuild the text.
    ''' </summary>
    Private Sub ChkViewQuote_CheckedChanged(sender As Object, e As EventArgs) Handles ChkView.CheckedChanged, ComboModules.ValueChanged, ChkCopyToClipboard.CheckedChanged, ChkPrint.CheckedChanged
        GenerateCmdLineScript()
    End Sub

    Private Sub BtnCopyToClipboard_Click(sender As Object, e As EventArgs) Handles BtnCopyToClipboard.Click
        Clipboard.SetText(TbCommandLine.Text)
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("https://vendor-help.example/help/Paperless/integration_with_visual___automation.html")
    End Sub
End Class
