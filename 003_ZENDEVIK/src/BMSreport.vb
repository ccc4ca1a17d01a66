' Renders a local report into the format named by the chosen enum member and writes the resulting
' bytes to the given path. Any file already at that path is replaced.
Imports Microsoft.Reporting.WinForms

Public Class BMSreport

    ''' <summary>
    ''' The member names are turned into text with ToString and handed to the renderer as the format
    ''' name, so their spelling must match a format the renderer accepts.
    ''' </summary>
    Enum rptFormat
        Excel
        pdf
        Image
        HTML4
    End Enum

    Public Sub Export(ByVal report As Microsoft.Reporting.WinForms.LocalReport,
                      ByVal output As rptFormat,
                      ByVal filePath As String)

        Dim Warnings() As Warning = Nothing
        Dim streamIds() As String = Nothing
        Dim RptMimeType As String = Nothing
        Dim RptEncoding As String = Nothing
        Dim RptExtension As String = Nothing
        Dim RptDeviceInfo As String = Nothing

        If output = rptFormat.HTML4 Then
            RptDeviceInfo = "HTML4.0"
        End If

        RptDeviceInfo = "HTML4.0"

        Dim bytes As Byte() = report.Render(output.ToString, Nothing, RptMimeType,
                                            RptEncoding, RptDeviceInfo, streamIds, Warnings)

        ' FileMode.Create overwrites an existing file, so stale output never survives a new
        ' export.
        Using s As New System.IO.FileStream(filePath, IO.FileMode.Create)
            s.Write(bytes, 0, bytes.Length)
            s.Close()

        End Using

        bytes = Nothing

    End Sub

End Class
