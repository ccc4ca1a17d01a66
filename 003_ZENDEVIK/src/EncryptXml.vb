' Encrypts whole text files in place with AES and reads them back as plaintext. EncryptXMLFile and
' WriteFile send text through Encrypt and AES_Encrypt, which turn a fixed password into a key and
' IV and store the ciphertext as Base64. ReadFile reverses this through DecryptText and
' AES_Decrypt. Both directions must use the same password, salt, iteration count and mode, or
' decryption fails.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class EncryptXml

    Public Shared Sub EncryptXMLFile(Path As String)
        ' The same file is overwritten with its encrypted form, so running this twice encrypts the
        ' ciphertext again and ReadFile would then return Base64 instead of the original text.
        WriteFile(File.ReadAllText(Path), Path)
    End Sub

    Public Shared Sub WriteFile(Text As String, Path As String)
        ' This password string must match the one ReadFile uses.
        Dim CryptPassword = Encrypt(Text, "XML_FILE_PASSWORD_PLACEHOLDER")
        File.WriteAllText(Path, CryptPassword)
    End Sub

    Public Shared Function ReadFile(Path As String) As String
        Return DecryptText(File.ReadAllText(Path), "XML_FILE_PASSWORD_PLACEHOLDER")
    End Function

    Private Shared Function Encrypt(Input As String, Pass As String) As String

        Dim clearBytes() As Byte = Encoding.UTF8.GetBytes(Input)
        Dim passBytes() As Byte = Encoding.UTF8.GetBytes(Pass)

        ' Hashing gives the key derivation a fixed 32-byte input, whatever the password's length.
        passBytes = SHA256.Create.ComputeHash(passBytes)

        Return Convert.ToBase64String(AES_Encrypt(clearBytes, passBytes))

    End Function

    Private Shared Function AES_Encrypt(bytesToBeEncrypted() As Byte, passwordBytes() As Byte) As Byte()
        Dim encryptedBytes() As Byte = Nothing
        Dim saltBytes() As Byte = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}

        Dim ms As New MemoryStream
        Dim AES As New RijndaelManaged
        AES.KeySize = 256
        AES.BlockSize = 128
        Dim key As New Rfc2898DeriveBytes(passwordBytes, saltBytes, 1000)
        ' The key is KeySize/8 = 32 bytes. The IV is the next BlockSize/8 = 16 bytes from the same
        ' derivation, so the same password always yields the same key and IV.
        AES.Key = key.GetBytes(AES.KeySize / 8)
        AES.IV = key.GetBytes(AES.BlockSize / 8)
        AES.Mode = CipherMode.CBC
        Dim cs As New CryptoStream(ms, AES.CreateEncryptor, CryptoStreamMode.Write)
        cs.Write(bytesToBeEncrypted, 0, bytesToBeEncrypted.Length)
        ' Closing flushes the final padded block into ms. With the default PKCS7 padding, 20 input
        ' bytes become 32 bytes of ciphertext.
        cs.Close()
        encryptedBytes = ms.ToArray

        Return encryptedBytes
    End Function

    Private Shared Function DecryptText(input As String, password As String) As String

        ' Get the bytes of the string
        Dim bytesToBeDecrypted As Byte() = Convert.FromBase64String(input)
        Dim passwordBytes As Byte() = Encoding.UTF8.GetBytes(password)

        ' the decrypted text
        Dim decrypted As String

        Dim tmp = SHA256.Create()
        passwordBytes = tmp.ComputeHash(passwordBytes)

        Dim bytesDecrypted As Byte() = AES_Decrypt(bytesToBeDecrypted, passwordBytes)

        decrypted = Encoding.UTF8.GetString(bytesDecrypted)

        Return decrypted

    End Function

    Private Shared Function AES_Decrypt(bytesToBeDecrypted() As Byte, passwordBytes() As Byte) As Byte()

        Dim decryptedBytes As Byte() = Nothing
        Dim saltBytes() As Byte = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}

        Dim ms As New MemoryStream()
        Dim AES As New RijndaelManaged()
        AES.KeySize = 256
        AES.BlockSize = 128

        Dim key As New Rfc2898DeriveBytes(passwordBytes, saltBytes, 1000)
        AES.Key = key.GetBytes(AES.KeySize / 8)
        AES.IV = key.GetBytes(AES.BlockSize / 8)

        AES.Mode = CipherMode.CBC

        Dim cs As New CryptoStream(ms, AES.CreateDecryptor(), CryptoStreamMode.Write)
        cs.Write(bytesToBeDecrypted, 0, bytesToBeDecrypted.Length)
        ' On close the padding is checked and removed, so a wrong password or altered file throws
        ' here.
        cs.Close()
        decryptedBytes = ms.ToArray()

        Return decryptedBytes

    End Function

End Class
