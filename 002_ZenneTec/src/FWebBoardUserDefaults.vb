' Form that shows the saved web board default page, or the main application's web board IP address
' when none is saved, and saves the settings on Save.
Imports Infragistics.Win.AppStyling
Imports Infragistics.Win

Public Class FWebBoardUserDefaults

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FWebBoardUserDefaults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' IsNullOrEmpty makes an empty saved value fall back to the web board IP address, just
        ' like a missing one.
        If Not String.IsNullOrEmpty(My.Settings.WebBoardPrincipalDefPage) Then
            TbWebBoardPrincipalDefPage.Text = My.Settings.WebBoardPrincipalDefPage
        Else
            TbWebBoardPrincipalDefPage.Text = AppSettings.MainAppSettings.WebBoardIpAddress
        End If
    End Sub

    ''' <summary>
    ''' Only My.Settings is written here, so the settings are saved as they currently stand.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        ' Save user defaults

        My.Settings.Save()

        ' Close this window
        Me.Close()
    End Sub
End Class
