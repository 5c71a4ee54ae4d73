' Converts between System.Drawing bitmaps and three per-channel byte matrices indexed (x, y),
' recolors bitmaps in place through GDI+ color matrices, and maps gamma values to and from a byte
' scale; it also declares Win32-style interop structures. The matrix routines form a round trip:
' DaBitmapAMatriciColore fills arrays the caller allocates, and DaMatriciColoreABitmap sizes its
' result from those arrays' upper bounds. The two recoloring routines share the module-level
' message fields to report an error, then end the whole program.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Partial Public Module Automorf1

#Region "Structures"

    Public Structure RECT
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
    End Structure

    ''' <summary>
    ''' Sequential layout with a 128-character fixed string keeps field order and size as the native
    ''' version-info record expects.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128), VBFixedString(128)> Dim szCSDVersion As String
    End Structure

    Private Structure LARGE_INTEGER
        Dim lowpart As Integer
        Dim highpart As Integer
    End Structure

    Public Structure POINTAPI
        Dim x As Integer
        Dim y As Integer
    End Structure

    Public Structure BITMAPFILEHEADER
        Dim bfType As Short
        Dim bfSize As Integer
        Dim bfReserved1 As Short
        Dim bfReserved2 As Short
        Dim bfOffBits As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure BITMAPINFOHEADER
        Public biSize As Integer
        Public biWidth As Integer
        Public biHeight As Integer
        Public biPlanes As Short
        Public biBitCount As Short
        Public biCompression As Integer
        Public biSizeImage As Integer
        Public biXPelsPerMeter As Integer
        Public biYPelsPerMeter As Integer
        Public biClrUsed As Integer
        Public biClrImportant As Integer
    End Structure

    ''' <summary>
    ''' Holds an image's dimensions, class and bit depth as 16-bit values, plus a RECT extent.
    ''' </summary>
    Public Structure IPDOCINFO
        Dim Width As Short
        Dim Height As Short
        Dim Class_Renamed As Short
        Dim Bpp As Short
        Dim Extent As RECT
    End Structure

    Public Enum MSApp
        Word
        Excel
        Access
        Outlook
    End Enum

#End Region

#Region "Variables"

    ''' <summary>
    ''' Written by the error handlers below just before they display it.
    ''' </summary>
    Public TestoMessaggio As String
    Public rit As Short, R As Integer

#End Region

#Region "Conversione da matrici colore a bitmap"

    ''' <summary>
    ''' Width and height come from UBound, not the element count. An array made with ReDim M(W, H)
    ''' gives a W by H bitmap, so the arrays from a W by H image round-trip to the same size. The
    ''' extra last row and column are not read.
    ''' </summary>
    Public Function DaMatriciColoreABitmap(MatriceRed(,) As Byte, MatriceGreen(,) As Byte, MatriceBlue(,) As Byte) As Bitmap
        'Ricostruisce un'immagine colore dalle matrici colore compatibilmente con la declassificazione effettutata
        Dim x As Integer, y As Integer, Larghezza As Integer, Altezza As Integer, ImmaginePartenza As Bitmap, ColorePixel As Color
        Larghezza = UBound(MatriceRed, 1) ' Set the image dimensions.
        Altezza = UBound(MatriceRed, 2)
        ImmaginePartenza = New Bitmap(Larghezza, Altezza, Drawing.Imaging.PixelFormat.Format24bppRgb)
        For x = 0 To (Larghezza - 1) ' Set the pixel colors one row at a time.
            For y = 0 To (Altezza - 1)
                ColorePixel = Drawing.Color.FromArgb(MatriceRed(x, y), MatriceGreen(x, y), MatriceBlue(x, y))
                ImmaginePartenza.SetPixel(x, y, ColorePixel)
            Next y
        Next x
        Return ImmaginePartenza
    End Function

#End Region

#Region "Conversione da Bitmap colore a matrici colore"

    ''' <summary>
    ''' The arrays must already span at least Width by Height. They are filled at (x, y) and never
    ''' resized, so a smaller array raises an index error.
    ''' </summary>
    Public Sub DaBitmapAMatriciColore(ByVal InputBitmap As Bitmap, ByRef MatriceRed(,) As Byte, ByRef MatriceGreen(,) As Byte, ByRef MatriceBlue(,) As Byte)
        'I valori di R G B vengono collocati negli elementi delle matrici col identico ordine con cui vengono recuperati
        Dim x As Integer, y As Integer, Larghezza As Integer, Altezza As Integer, ColorePixel As Color
        Larghezza = InputBitmap.Width 'Acquisizione dimensione del bitmap
        Altezza = InputBitmap.Height
        For x = 0 To (Larghezza - 1)
            For y = 0 To (Altezza - 1)
                ColorePixel = InputBitmap.GetPixel(x, y)
                MatriceRed(x, y) = ColorePixel.R
                MatriceGreen(x, y) = ColorePixel.G
                MatriceBlue(x, y) = ColorePixel.B
            Next y
        Next x
    End Sub

#End Region

#Region "Modificazione attributi immagine (Brightness - ContrastMultiplier - GammaSingle)"

    ''' <summary>
    ''' Scales a percentage to a factor: 50 gives 0.5 and 100 gives 1.0.
    ''' </summary>
    Private Function DaPercentualeASingle(ByVal VarByte As Byte) As Single
        'Brightness va corretta al valore 0.5 (125(254d) dopo l'operazione
        Dim Var1 As Single = CSng(VarByte / 100)
        Return Var1
    End Function

    ''' <summary>
    ''' Paints the bitmap onto itself through a color matrix. The returned object is the one passed
    ''' in, now changed.
    ''' </summary>
    Private Function MyChangeImageAttributes(ByVal InputBitmap As Bitmap, ByVal Brightness As Single, ByVal Contrast As Single, ByVal Gamma As Single) As Bitmap
        On Error GoTo Errore
        Dim grBitmap As Bitmap
        grBitmap = InputBitmap
        Dim Attributi As ImageAttributes
        Dim MatriceColore As ColorMatrix
        Dim ValoreBrightness As Single
        'In all cases, you can organize the colorArr array into a ColorMatrix object and use
        'ImageAttributes.SetColorMatrix to apply that color matrix to the image.
        ValoreBrightness = Brightness - 1
        ' GDI+ multiplies each pixel's [r g b a 1] row by this matrix. The diagonal Contrast
        ' scales R, G and B. The last row adds Brightness-1 to each channel on a 0 to 1 scale.
        ' Brightness 1.2 adds 0.2, about 51 out of 255, and Brightness 1 adds nothing.
        Dim colorArr As Single()() = New Single(4)() {New Single() {Contrast, 0, 0, 0, 0}, New Single() {0, Contrast, 0, 0, 0}, New Single() {0, 0, Contrast, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {ValoreBrightness, ValoreBrightness, ValoreBrightness, 0, 1}}
        MatriceColore = New ColorMatrix(colorArr)
        Attributi = New ImageAttributes
        Attributi.SetColorMatrix(MatriceColore, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)
        ' Gamma is applied only when it differs from 1, since 1 leaves tones unchanged.
        If Gamma <> 1 Then Attributi.SetGamma(Gamma, ColorAdjustType.Bitmap)
        Dim GraphObjB As Graphics = Graphics.FromImage(InputBitmap)
        GraphObjB.DrawImage(InputBitmap,
                   New Rectangle(0, 0, grBitmap.Width, grBitmap.Height),
                   0, 0, InputBitmap.Width, InputBitmap.Height, GraphicsUnit.Pixel, Attributi)
        GraphObjB.Dispose()
        Attributi.Dispose()
        ' Returning here keeps the normal path from falling into the error label.
        Return grBitmap
Errore:
        ' The handler tags the error text with the routine name and uppercases it. After
        ' displaying it, End stops the application, so callers never see a failure returned.
        TestoMessaggio = ErrorToString(Err.Number) & " (ChangeImageAttributes)"
        TestoMessaggio = UCase(TestoMessaggio)
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End
    End Function

    Private Function MyChangeColorImageAttributes(ByVal InputBitmap As Bitmap, ByVal RedLoc As Single, ByVal GreenLoc As Single, ByVal BlueLoc As Single) As Bitmap
        'L'input è un valore Single 
        'Quindi stiamo lavorando in percentuale e con variabili single    
        On Error GoTo Errore
        Dim grBitmap As Bitmap
        grBitmap = InputBitmap
        ' Each diagonal entry scales one channel on its own. RedLoc 0.5 turns red 200 into 100,
        ' and alpha passes through unchanged.
        Dim myMatrix As ColorMatrix = New ColorMatrix(New Single()() _
                                        {New Single() {RedLoc, 0, 0, 0, 0},
                                         New Single() {0, GreenLoc, 0, 0, 0},
                                         New Single() {0, 0, BlueLoc, 0, 0},
                                         New Single() {0, 0, 0, 1, 0},
                                         New Single() {0, 0, 0, 0, 1}})
        Dim Attributes As ImageAttributes = New ImageAttributes
        Dim GraphObj2 As Graphics = Graphics.FromImage(grBitmap)
        Attributes.SetColorMatrix(myMatrix)
        GraphObj2.DrawImage(grBitmap,
                   New Rectangle(0, 0, grBitmap.Width, grBitmap.Height),
                   0, 0, grBitmap.Width, grBitmap.Height, GraphicsUnit.Pixel, Attributes)
        GraphObj2.Dispose()
        Attributes.Dispose()
        Return grBitmap
Errore:
        TestoMessaggio = ErrorToString(Err.Number) & " (ChangeImageColors)"
        TestoMessaggio = UCase(TestoMessaggio)
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End
    End Function

#End Region

#Region "Gamma conversion"
    ''' <summary>
    ''' Maps a gamma factor onto 0 to 255. Below 1 it is linear: 0.5 gives 50. Above 1 it is
    ''' gentler: 2.0 gives 2/0.02+50 = 150. Exactly 1 gives 100. Inputs under 0 or above about 4.1
    ''' fall outside 0 to 255, so CByte throws an overflow.
    ''' </summary>
    Public Function ConversioneGammaDaSingleAByte(ByVal SingleInput As Single) As Byte
        Dim Var1 As Double, VarByte As Integer
        Select Case SingleInput
            Case Is < 1
                Var1 = CSng(SingleInput / 0.01)
            Case Is > 1
                Var1 = SingleInput / 0.02 + 50
            Case Else
                Var1 = 100
        End Select
        VarByte = CInt(Var1)
        Return CByte(VarByte)
    End Function

    ''' <summary>
    ''' Inverts the mapping above: 50 gives 0.5, 150 gives 150*0.02-1 = 2.0, and 100 gives 1. The
    ''' full byte range maps to 0 through 4.1.
    ''' </summary>
    Public Function ConversioneGammaDaByteASingle(ByVal ByteInput As Byte) As Single
        Dim Var2 As Single, Var3 As Double
        Select Case ByteInput
            Case Is < 100
                Var3 = ByteInput * 0.01
            Case Is > 100
                Var3 = ByteInput * 0.02 - 1
            Case Else
                Var3 = 1
        End Select
        Var2 = CSng(Var3)
        Return Var2
    End Function

#End Region

End Module
