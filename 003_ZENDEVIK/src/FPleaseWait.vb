''' <summary>
''' Form whose load handler forces an immediate repaint so its contents appear.
''' </summary>
Public Class FPleaseWait
    Private Sub FPleaseWait_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Refresh()
    End Sub
End Class
