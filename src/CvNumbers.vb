''' <summary>
''' Numbers to and from strings of one character per byte, little-endian (MKI$/CVI, MKL$/CVL,
''' MKS$/CVS, MKD$/CVD): the form the setup, calibration and image-trailer files store them in.
''' Chr/Asc keep each byte as one ANSI character, as FilePut/FileGet write and read it.
''' </summary>
Public Class CvNumbers

    Private Shared Function BytesToString(ByVal Bytes() As Byte) As String
        Dim sb As New System.Text.StringBuilder(Bytes.Length)
        For Each b As Byte In Bytes
            sb.Append(Chr(b))
        Next
        Return sb.ToString()
    End Function

    Private Shared Function StringToBytes(ByVal InputString As String, ByVal Size As Integer) As Byte()
        Dim Bytes(Size - 1) As Byte
        For i As Integer = 0 To Math.Min(Size, Len(InputString)) - 1
            Bytes(i) = CByte(Asc(InputString.Chars(i)) And 255)
        Next
        Return Bytes
    End Function

    Public Shared Function MKI(ByVal Value As Short) As String
        Return BytesToString(BitConverter.GetBytes(Value))
    End Function

    Public Shared Function CVI(ByVal InputString As String) As Short
        Return BitConverter.ToInt16(StringToBytes(InputString, 2), 0)
    End Function

    Public Shared Function MKL(ByVal Value As Integer) As String
        Return BytesToString(BitConverter.GetBytes(Value))
    End Function

    Public Shared Function CVL(ByVal InputString As String) As Integer
        Return BitConverter.ToInt32(StringToBytes(InputString, 4), 0)
    End Function

    Public Shared Function MKS(ByVal Value As Single) As String
        Return BytesToString(BitConverter.GetBytes(Value))
    End Function

    Public Shared Function CVS(ByVal InputString As String) As Single
        Return BitConverter.ToSingle(StringToBytes(InputString, 4), 0)
    End Function

    Public Shared Function MKD(ByVal Value As Double) As String
        Return BytesToString(BitConverter.GetBytes(Value))
    End Function

    Public Shared Function CVD(ByVal InputString As String) As Double
        Return BitConverter.ToDouble(StringToBytes(InputString, 8), 0)
    End Function

End Class
