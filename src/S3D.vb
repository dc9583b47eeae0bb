''' <summary>
''' Turns Base64 Triple DES ciphertext back into text. The constructor fixes the key and IV by
''' hashing a string with SHA-1 and resizing the hash, so D only recovers text encrypted under the
''' same passphrase and derivation.
''' </summary>
Public NotInheritable Class S3D

    '############### S3D - Triple DES Encryptor / Decryptor Class ###############

    Private TripleDes As System.Security.Cryptography.TripleDESCryptoServiceProvider


    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()

        Dim sha1 As New System.Security.Cryptography.SHA1CryptoServiceProvider
        Dim keyBytes As Byte() = System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash As Byte() = sha1.ComputeHash(keyBytes)
        ' SHA-1 yields 20 bytes: the default 24-byte key keeps all of them plus 4 zero bytes,
        ' while the 8-byte IV keeps the first 8.
        ReDim Preserve hash(length - 1)
        Return hash

    End Function


    Sub New(ByVal key As String)

        TripleDes = New System.Security.Cryptography.TripleDESCryptoServiceProvider
        TripleDes.Key = TruncateHash(key, (TripleDes.KeySize \ 8))
        TripleDes.IV = TruncateHash("", (TripleDes.BlockSize \ 8))

    End Sub


    Public Function D(ByVal encryptedtext As String) As String

        Dim encryptedBytes As Byte() = Convert.FromBase64String(encryptedtext)
        Dim ms As New System.IO.MemoryStream
        Dim cs As New System.Security.Cryptography.CryptoStream(ms, TripleDes.CreateDecryptor, Security.Cryptography.CryptoStreamMode.Write)
        cs.Write(encryptedBytes, 0, encryptedBytes.Length)
        ' Padding is checked and removed here, so a wrong key or damaged data fails at this call.
        cs.FlushFinalBlock()
        Return System.Text.Encoding.Unicode.GetString(ms.ToArray)

    End Function

End Class
