''' <summary>
''' Shows the terms and conditions of use from the Settings window.
''' </summary>
Public Class FTermsAndConditions
    Inherits System.Windows.Forms.Form

    Private ReadOnly TbTerms As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical,
                                                  .Text = "The program is used under the licence agreement of its subscription or trial."}
    Private ReadOnly OKButton As New Button With {.Text = "&OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.Text = "Terms and Conditions"
        Me.ClientSize = New Size(500, 300)
        Me.AcceptButton = OKButton
        Me.Controls.Add(TbTerms)
        Me.Controls.Add(OKButton)
    End Sub

End Class
