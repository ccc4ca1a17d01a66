''' <summary>
''' Holds a text message paired with an integer percentage value.
''' </summary>
Public Class ProgressMsgWithPercentage
    Public Msg As String
    Public Percentage As Integer
End Class
