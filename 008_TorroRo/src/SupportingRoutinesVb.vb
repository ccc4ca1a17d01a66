Imports System.IO
Imports System.Security.Cryptography

Public Class SupportingRoutinesVb

    Public Shared Function Decrypt_Common(ByVal strText As String, ByVal sDecrKey As String) As String
        Dim Key() As Byte = {0, 0, 0, 0, 0, 0, 0, 0}
        Dim byIn() As Byte
        Dim byKey() As Byte
        Try
            ReDim byIn(strText.Length)
            ' The key is the UTF-8 bytes of the first 8 characters; anything but exactly 8 bytes
            ' makes the decryptor throw.
            byKey = System.Text.Encoding.UTF8.GetBytes(Left(sDecrKey, 8))
            Dim des As New DESCryptoServiceProvider

            ' Invalid Base64 throws here and lands in the Catch.
            byIn = Convert.FromBase64String(strText)
            Dim ms As New MemoryStream
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, Key), CryptoStreamMode.Write)
            cs.Write(byIn, 0, byIn.Length)
            ' Decrypts the final block and strips padding; without it the output is cut short.
            cs.FlushFinalBlock()
            Decrypt_Common = System.Text.Encoding.UTF8.GetString(ms.ToArray())
        Catch ex As Exception
            ' Failures return as text starting "Error 29 ", not as exceptions.
            Decrypt_Common = "Error 29 " & ex.Message
        End Try
    End Function

End Class
