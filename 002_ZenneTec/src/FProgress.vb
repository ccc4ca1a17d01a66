''' <summary>
''' Shows a progress dialog with a spinning indicator, a message label and a percentage bar, and
''' raises Cancel when the user presses the cancel button.
''' </summary>
Public Class FProgress
    Public Event Cancel()
    Dim bClose As Boolean

    Private Sub FProgress_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub FProgress_Load(sender As Object, e As EventArgs) Handles Me.Load
        lcProgress.Color = Color.White
        lcProgress.OuterCircleRadius = 40
        lcProgress.InnerCircleRadius = 30
        lcProgress.NumberSpoke = 25
        lcProgress.Active = True
    End Sub

    Private Sub Btn_Cancel_Click(sender As Object, e As EventArgs) Handles Btn_Cancel.Click
        bClose = True
        ' Subscribers decide how to stop the work; this handler does not close the form itself.
        RaiseEvent Cancel()
    End Sub

    Public Sub SHOW_PROGRESS(oMSG As String, oPERCENTAJE_COMPLETE As Integer)
        ' Errors are swallowed, so the label can update even if setting the bar value throws.
        Try
            LBL1.Text = oMSG
            UltraProgressBar1.Value = oPERCENTAJE_COMPLETE

            ' Passing 0 hides the bar, so SHOW_PROGRESS(msg, 0) shows only the message.
            If oPERCENTAJE_COMPLETE = 0 Then
                UltraProgressBar1.Visible = False
            Else
                UltraProgressBar1.Visible = True
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
