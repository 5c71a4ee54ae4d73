''' <summary>
''' Keyed encryption of the installation key (BF.EncryptData1 with key GA): TripleDES from the
''' framework, its key the MD5 of the key text, the result one ANSI character per byte.
''' </summary>
Public Class clsEncryption1

    Public Function EncryptData1(ByVal InputString As String, ByVal KeyString As String) As String
        Dim Bytes() As Byte = clsCompression2.AnsiBytes(InputString)
        Using Hash As New System.Security.Cryptography.MD5CryptoServiceProvider(), Cipher As New System.Security.Cryptography.TripleDESCryptoServiceProvider()
            Cipher.Key = Hash.ComputeHash(System.Text.Encoding.UTF8.GetBytes(KeyString))
            Cipher.IV = New Byte(7) {}
            Return clsCompression2.AnsiString(Cipher.CreateEncryptor().TransformFinalBlock(Bytes, 0, Bytes.Length))
        End Using
    End Function

End Class

''' <summary>The second cipher of the program: created beside clsEncryption1, nothing calls it.</summary>
Public Class clsEncryption2
End Class
