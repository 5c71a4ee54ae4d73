''' <summary>
''' Packs the items of the program's setup and data files (HF.EncodeData2 before MyPut) and
''' unpacks them (HF.DecodeData2 after MyGet): deflate, one ANSI character per byte.
''' </summary>
Public Class clsCompression2

    Public Function EncodeData2(ByVal InputString As String) As String
        Dim Output As New System.IO.MemoryStream()
        Using Packer As New System.IO.Compression.DeflateStream(Output, System.IO.Compression.CompressionMode.Compress)
            Dim Bytes() As Byte = AnsiBytes(InputString)
            Packer.Write(Bytes, 0, Bytes.Length)
        End Using
        Return AnsiString(Output.ToArray())
    End Function

    Public Function DecodeData2(ByVal InputString As String) As String
        Dim Output As New System.IO.MemoryStream()
        Using Unpacker As New System.IO.Compression.DeflateStream(New System.IO.MemoryStream(AnsiBytes(InputString)), System.IO.Compression.CompressionMode.Decompress)
            Unpacker.CopyTo(Output)
        End Using
        Return AnsiString(Output.ToArray())
    End Function

    Private Shared Function AnsiBytes(ByVal InputString As String) As Byte()
        Dim Bytes(Len(InputString) - 1) As Byte
        For i As Integer = 0 To Bytes.Length - 1
            Bytes(i) = CByte(Asc(InputString.Chars(i)) And 255)
        Next
        Return Bytes
    End Function

    Private Shared Function AnsiString(ByVal Bytes() As Byte) As String
        Dim sb As New System.Text.StringBuilder(Bytes.Length)
        For Each b As Byte In Bytes
            sb.Append(Chr(b))
        Next
        Return sb.ToString()
    End Function

End Class
