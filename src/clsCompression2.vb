''' <summary>
''' Packs the items of the program's setup and data files (HF.EncodeData2 before MyPut) and
''' unpacks them (HF.DecodeData2 after MyGet): each ANSI character as two upper-case hex digits,
''' so that the codes ModKey draws from three packings keep their digits and letters.
''' </summary>
Public Class clsCompression2

    Public Function EncodeData2(ByVal InputString As String) As String
        Return BitConverter.ToString(AnsiBytes(InputString)).Replace("-", "")
    End Function

    Public Function DecodeData2(ByVal InputString As String) As String
        Dim Bytes(Len(InputString) \ 2 - 1) As Byte
        For i As Integer = 0 To Bytes.Length - 1
            Bytes(i) = Convert.ToByte(InputString.Substring(2 * i, 2), 16)
        Next
        Return AnsiString(Bytes)
    End Function

    Friend Shared Function AnsiBytes(ByVal InputString As String) As Byte()
        Dim Bytes(Len(InputString) - 1) As Byte
        For i As Integer = 0 To Bytes.Length - 1
            Bytes(i) = CByte(Asc(InputString.Chars(i)) And 255)
        Next
        Return Bytes
    End Function

    Friend Shared Function AnsiString(ByVal Bytes() As Byte) As String
        Dim sb As New System.Text.StringBuilder(Bytes.Length)
        For Each b As Byte In Bytes
            sb.Append(Chr(b))
        Next
        Return sb.ToString()
    End Function

End Class
