' STAND-IN for Image.HorizontalResolution / VerticalResolution where Mono's image library gives
' 0 dpi: it reads no resolution from a BMP file's header (the renamed images are BMP), and gives
' 0 where a file stores none. Here the BMP header's pixels per metre are read as GDI+ reads them,
' and a file that stores no resolution reads 96 dpi, as under GDI+.
Partial Public Module Automorf1

    Public Function RisoluzioneDpi(ByVal Immagine As Image, ByVal NomeFile As String, ByVal Verticale As Boolean) As Single
        Dim Risoluzione As Single = If(Verticale, Immagine.VerticalResolution, Immagine.HorizontalResolution)
        If Risoluzione > 0 Then Return Risoluzione
        Dim Intestazione(45) As Byte
        Using Flusso As New System.IO.FileStream(System.IO.Path.GetFullPath(NomeFile), System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
            If Flusso.Read(Intestazione, 0, 46) = 46 AndAlso Intestazione(0) = 66 AndAlso Intestazione(1) = 77 Then
                Dim PixelPerMetro As Integer = BitConverter.ToInt32(Intestazione, If(Verticale, 42, 38))
                If PixelPerMetro > 0 Then Return CSng(Math.Round(PixelPerMetro * 0.0254, 2))
            End If
        End Using
        Return 96
    End Function

End Module
