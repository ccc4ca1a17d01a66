''' <summary>
''' Holds one parsed parameter as a plain name and string value.
''' </summary>
Public Class AutomationHelper_UnTypedParsedParameter
    Public Property Name As String
    Public Property Value As String
End Class
