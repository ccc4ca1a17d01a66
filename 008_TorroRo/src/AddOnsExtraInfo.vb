''' <summary>
''' Describes one discovered add-on: its display texts, source file, assembly identity and optional
''' icon.
''' </summary>
Public Class AddOnsExtraInfo
    Public Property Title As String
    Public Property Description As String
    Public Property PathToFile As String
    Public Property AssemblyName As String
    Public Property Version As System.Version
    Public Property Icon As System.Drawing.Image
End Class
