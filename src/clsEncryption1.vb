''' <summary>
''' Keyed encryption of the installation key (BF.EncryptData1 with key GA): TripleDES from the
''' framework, its key the MD5 of the key text, the result one ANSI character per byte.
''' </summary>
Public Class clsEncryption1

    Public Function EncryptData1(ByVal InputString As String, ByVal KeyString As String) As String
        Dim Bytes(Len(InputString) - 1) As Byte
        For i As Integer = 0 To Bytes.Length - 1
            Bytes(i) = CByte(Asc(InputString.Chars(i)) And 255)
        Next
        Using Hash As New System.Security.Cryptography.MD5CryptoServiceProvider(), Cipher As New System.Security.Cryptography.TripleDESCryptoServiceProvider()
            Cipher.Key = Hash.ComputeHash(System.Text.Encoding.UTF8.GetBytes(KeyString))
            Cipher.IV = New Byte(7) {}
            Dim Encrypted() As Byte = Cipher.CreateEncryptor().TransformFinalBlock(Bytes, 0, Bytes.Length)
            Dim sb As New System.Text.StringBuilder(Encrypted.Length)
            For Each b As Byte In Encrypted
                sb.Append(Chr(b))
            Next
            Return sb.ToString()
        End Using
    End Function

End Class

''' <summary>The second cipher of the program: created beside clsEncryption1, nothing calls it.</summary>
Public Class clsEncryption2
End Class
