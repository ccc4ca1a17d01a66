''' <summary>
''' About box of the program: its name, version, company and description from the assembly.
''' </summary>
Public NotInheritable Class FAboutBox
    Inherits System.Windows.Forms.Form

    Private ReadOnly LabelInfo As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(12)}
    Private ReadOnly OKButton As New Button With {.Text = "&OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.Text = "About " & My.Application.Info.Title
        Me.ClientSize = New Size(360, 180)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AcceptButton = OKButton
        Me.Controls.Add(LabelInfo)
        Me.Controls.Add(OKButton)
    End Sub

    Private Sub FAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LabelInfo.Text = My.Application.Info.ProductName & vbCrLf &
                         "Version " & BMScommon.TorsatraSharedData.MainAppVersion.ToString & vbCrLf &
                         My.Application.Info.Copyright & vbCrLf &
                         My.Application.Info.CompanyName & vbCrLf & vbCrLf &
                         My.Application.Info.Description
    End Sub

End Class
