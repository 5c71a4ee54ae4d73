Option Compare Text

#Const CODE_ANALYSIS = True

Imports System.Drawing
Imports System.Drawing.Imaging
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Diagnostics.CodeAnalysis
Imports System.IO
Imports System.Runtime.CompilerServices


Partial Public Module Automorf1

#Disable Warning IDE0079 ' Rimuovi soppressione non necessaria
#Disable Warning IDE0060 ' Rimuovere il parametro inutilizzato
#Disable Warning CA1806 ' non ignorare i risultati del metodo
#Disable Warning CA1822 ' Mark members as static
#Disable Warning CA1823 ' Avoid unused private fields
#Disable Warning CA2211 ' I campi non costanti non devono essere visibili
#Disable Warning IDE1006 ' Stili di denominazione
#Disable Warning CA1416 ' Convalida compatibilità tra piattaforme
#Disable Warning BC42105 ' La funzione non restituisce un valore su tutti i percorsi del codice


    'Eliminate disturbo nella mask
    Private Sub EliminaDotMultipli(ByVal LatoQuadrato As Integer, ByVal LymphocyteRangeMinLoc As Single, ByVal WidthLoc As Integer, ByVal HeightLoc As Integer, ByRef ArrayLoc(,) As Byte)

        ' Removes small isolated blobs of 1s. For each 1 pixel, the square ring at distance
        ' LatoQuadrato is checked. Only when the whole ring is 0 are the 1s inside counted. If
        ' that count times PixelX*PixelY is at or below LymphocyteRangeMinLoc, the inner square is
        ' zeroed. The array must be indexable from 1 to WidthLoc and from 1 to HeightLoc; row and
        ' column 0 are never read. Changes are made in place, so later pixels see earlier
        ' clearing.
        Dim i, j, k, h As Integer
        Dim ValorePixel, FlagOneBordo, FlagMoreOneBordo As Byte
        Dim Dimensione2, Lato As Integer
        ' The inner square holds (2*LatoQuadrato-1)^2 pixels. This Byte counter can hold that only
        ' while LatoQuadrato is 8 or less (15 by 15 = 225); a larger square can exceed 255 and
        ' throw.
        Dim ContaPixelBordo As Byte
        Dim AreaLoc As Single
        Dim Lato1 As Integer

        Lato1 = LatoQuadrato - 1
        AreaLoc = PixelX * PixelY

        FlagOneBordo = 0
        FlagMoreOneBordo = 0

        For i = 1 + LatoQuadrato To WidthLoc - LatoQuadrato
            For j = 1 + LatoQuadrato To HeightLoc - LatoQuadrato

                ValorePixel = ArrayLoc(i, j)
                If ValorePixel = 1 Then

                    FlagOneBordo = 0            'Questo vuol dire c'è almeno uno 0 sul bordo del quadrato
                    FlagMoreOneBordo = 0        'Questo vuol dire c'è almeno un numero maggiore di 1 sul bordo del quadrato

                    'Altezza j-LatoQuadrato
                    Lato = j - LatoQuadrato
                    ' These four loops scan the ring sides. FlagOneBordo records a ring pixel
                    ' equal to 1, and FlagMoreOneBordo records one above 1. Corners are read
                    ' twice, which does not change the flags.
                    For h = i - LatoQuadrato To i + LatoQuadrato
                        If ArrayLoc(h, Lato) = 1 Then
                            FlagOneBordo = 1
                        End If
                        If ArrayLoc(h, Lato) > 1 Then
                            FlagMoreOneBordo = 1
                        End If
                    Next h

                    'Altezza j+LatoQuadrato
                    Lato = j + LatoQuadrato
                    For h = i - LatoQuadrato To i + LatoQuadrato
                        If ArrayLoc(h, Lato) = 1 Then
                            FlagOneBordo = 1
                        End If
                        If ArrayLoc(h, Lato) > 1 Then
                            FlagMoreOneBordo = 1
                        End If
                    Next h

                    'Larghezza i-LatoQuadrato
                    Dimensione2 = i - LatoQuadrato
                    For k = j - LatoQuadrato To j + LatoQuadrato
                        If ArrayLoc(Dimensione2, k) = 1 Then
                            FlagOneBordo = 1
                        End If
                        If ArrayLoc(Dimensione2, k) > 1 Then
                            FlagMoreOneBordo = 1
                        End If
                    Next k

                    'Larghezza i+LatoQuadrato
                    Dimensione2 = i + LatoQuadrato
                    For k = j - LatoQuadrato To j + LatoQuadrato
                        If ArrayLoc(Dimensione2, k) = 1 Then
                            FlagOneBordo = 1
                        End If
                        If ArrayLoc(Dimensione2, k) > 1 Then
                            FlagMoreOneBordo = 1
                        End If
                    Next k
                    If FlagOneBordo = 0 And FlagMoreOneBordo = 0 Then
                        ContaPixelBordo = 0
                        'Larghezza i
                        For h = i - Lato1 To i + Lato1
                            For k = j - Lato1 To j + Lato1
                                If ArrayLoc(h, k) = 1 Then
                                    ContaPixelBordo = ContaPixelBordo + 1
                                End If
                            Next k
                        Next h
                        ' Example: LatoQuadrato 2 gives a 3 by 3 inner square, and 5 pixels at 0.5
                        ' by 0.5 make 1.25. Values above 1 inside the square are zeroed along with
                        ' the 1s.
                        If ContaPixelBordo * AreaLoc <= LymphocyteRangeMinLoc Then
                            'Larghezza i
                            For h = i - Lato1 To i + Lato1
                                For k = j - Lato1 To j + Lato1
                                    ArrayLoc(h, k) = 0
                                Next k
                            Next h
                        End If
                    End If
                End If
            Next j
        Next i

    End Sub

    'Convert Hex Value to Char Unicode
    Public Function HexToChar(ByVal InputHexString As String) As String

        ' Parse throws on empty or non-hex text. ConvertFromUtf32 throws for values above 10FFFF
        ' hex or in the surrogate range, and nothing here catches either. "41" returns "A". Values
        ' above FFFF return a two-char surrogate pair.
        Dim Zi As Integer = Integer.Parse(InputHexString, System.Globalization.NumberStyles.HexNumber)

        Return Char.ConvertFromUtf32(Zi)
    End Function

    <SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")>
    Public Function CheckPixelFormatBitmapGlobal(ByVal InputFile As String) As Byte

        'This function takes a string containing the file name and returns with
        'a variable containing the color depth of the image.

        Dim OutputFlag As Byte = 1
        ' Returns 1 to 14 for the listed pixel formats, 255 for any other format, and 254 when
        ' loading fails. The bitmap is disposed before mapping so the file is not left locked.
        Dim BmpTemp As Bitmap
        Dim FormatoPixel As PixelFormat

        On Error GoTo L0           'START ERROR MANAGEMENT

        BmpTemp = Bitmap.FromFile(IO.Path.GetFullPath(InputFile))
        OutputFlag = 0
        FormatoPixel = BmpTemp.PixelFormat
        BmpTemp.Dispose()
        Application.DoEvents()

        Select Case FormatoPixel
            Case PixelFormat.Format1bppIndexed
                CheckPixelFormatBitmapGlobal = 1
            Case PixelFormat.Format4bppIndexed
                CheckPixelFormatBitmapGlobal = 2
            Case PixelFormat.Format8bppIndexed
                CheckPixelFormatBitmapGlobal = 3
            Case PixelFormat.Format16bppArgb1555
                CheckPixelFormatBitmapGlobal = 4
            Case PixelFormat.Format16bppGrayScale
                CheckPixelFormatBitmapGlobal = 5
            Case PixelFormat.Format16bppRgb555
                CheckPixelFormatBitmapGlobal = 6
            Case PixelFormat.Format16bppRgb565
                CheckPixelFormatBitmapGlobal = 7
            Case PixelFormat.Format24bppRgb
                CheckPixelFormatBitmapGlobal = 8
            Case PixelFormat.Format32bppArgb
                CheckPixelFormatBitmapGlobal = 9
            Case PixelFormat.Format32bppPArgb
                CheckPixelFormatBitmapGlobal = 10
            Case PixelFormat.Format32bppRgb
                CheckPixelFormatBitmapGlobal = 11
            Case PixelFormat.Format48bppRgb
                CheckPixelFormatBitmapGlobal = 12
            Case PixelFormat.Format64bppArgb
                CheckPixelFormatBitmapGlobal = 13
            Case PixelFormat.Format64bppPArgb
                CheckPixelFormatBitmapGlobal = 14
            Case Else
                CheckPixelFormatBitmapGlobal = 255
        End Select

        Exit Function
L0:
        ' An error before assignment leaves BmpTemp as Nothing, hence this check.
        If BmpTemp IsNot Nothing Then BmpTemp.Dispose()
        Application.DoEvents()
        CheckPixelFormatBitmapGlobal = 254
    End Function

    ''' <summary>
    ''' Width and height are compared exactly. DPI is compared after CInt, which rounds halves to
    ''' even, so 72.4 matches 72 but 72.5 does not match 73. A size mismatch alone still returns 0.
    ''' A DPI mismatch returns 3, or 4 when the size also differs.
    ''' </summary>
    Public Function CheckImageDetailsGlobal(ByVal InputFile As String, ByVal FlagCalibrazioneAttivaLoc As Byte) As Byte

        'FlagCalibrazioneAttivaLoc must be an index, from 1 to 6

        'This function takes a string containing the file name (first input) and
        'checks if image has specific settings
        'Result:
        '0 = image DPI resolution inside range
        '3 = image DPI resolution outside range
        '4 = image DPI resolution, height and width outside range
        '254 = image not loaded

        Dim ImageWidth, ImageHeight As Integer
        Dim ImageHorizontalResolution, ImageVerticalResolution As Single

        Dim BmpGenericoThumb As Bitmap
        Dim IsOutsideWidthRange As Boolean = False
        Dim IsOutsideHeightRange As Boolean = False
        Dim ReturnLocIndex As Byte = 0

        On Error GoTo L0           'START ERROR MANAGEMENT

        ' The return value doubles as a marker. Setting it to 2 before loading lets the handler
        ' return 254 for a load failure. Any error after loading leaves 0 or 1, and the function
        ' ends with 255.
        CheckImageDetailsGlobal = 2
        BmpGenericoThumb = Bitmap.FromFile(IO.Path.GetFullPath(InputFile))
        CheckImageDetailsGlobal = 0

        ImageWidth = BmpGenericoThumb.Width
        ImageHeight = BmpGenericoThumb.Height

        ImageHorizontalResolution = RisoluzioneDpi(BmpGenericoThumb, InputFile, False)
        ImageVerticalResolution = RisoluzioneDpi(BmpGenericoThumb, InputFile, True)

        ' Values are copied into locals before disposing, which releases the lock GDI+ keeps on a
        ' file opened with FromFile.
        BmpGenericoThumb.Dispose()
        Application.DoEvents()

        CheckImageDetailsGlobal = 0

        'Check Width
        If ImageWidth <> ImageWidthCalibration(FlagCalibrazioneAttivaLoc) Then
            CheckImageDetailsGlobal = 1
        End If

        'Check Height
        If ImageHeight <> ImageHeightCalibration(FlagCalibrazioneAttivaLoc) Then
            CheckImageDetailsGlobal = 1
        End If
        If CheckImageDetailsGlobal = 1 Then
            ' IsOutsideWidthRange is set by a width or a height mismatch. IsOutsideHeightRange,
            ' below, is set by a DPI mismatch.
            IsOutsideWidthRange = True
        End If

        CheckImageDetailsGlobal = 0

        'Check DPI Resolution
        If CInt(ImageHorizontalResolution) <> CInt((ImageHorizontalDPIResolution(FlagCalibrazioneAttivaLoc))) Then
            CheckImageDetailsGlobal = 1
        End If
        If CInt(ImageVerticalResolution) <> CInt((ImageVerticalDPIResolution(FlagCalibrazioneAttivaLoc))) Then
            CheckImageDetailsGlobal = 1
        End If
        If CheckImageDetailsGlobal = 1 Then
            IsOutsideHeightRange = True
        End If

        If IsOutsideWidthRange = False And IsOutsideHeightRange = False Then
            ReturnLocIndex = 0
            Return ReturnLocIndex
        End If
        If IsOutsideWidthRange = True And IsOutsideHeightRange = False Then
            ReturnLocIndex = 0
            Return ReturnLocIndex
        End If
        If IsOutsideWidthRange = False And IsOutsideHeightRange = True Then
            ReturnLocIndex = 3
            Return ReturnLocIndex
        End If
        If IsOutsideWidthRange = True And IsOutsideHeightRange = True Then
            ReturnLocIndex = 4
            Return ReturnLocIndex
        End If


        Exit Function
L0:

        If CheckImageDetailsGlobal = 2 Then
            ReturnLocIndex = 254
            Return ReturnLocIndex
        End If

        CheckImageDetailsGlobal = 255

    End Function

    Public Sub IsolaRegioniNEW()

        Dim MaxRegioni As UShort = 12000
        Dim RegioneX(MaxRegioni) As Integer        'X coordinate of region first pixel
        Dim RegioneY(MaxRegioni) As Integer        'Y coordinate of region first pixel
        Dim RegioneDimensione(MaxRegioni) As Double  'Lymphocyte dimension
        Dim ContaRegioni As Integer = 0
        Dim NumRegioniOK As Integer = 0
        Dim ContatoreRegioneDimensione As Double
        Dim ColoreMyFlood As Color
        Dim ColoreSfondo As Color = Color.Black
        Dim ColoreRegione As Color = Color.White
        Dim ColoreNuovoSfondo As Color = Color.Red
        Dim ColoreNuovoRegione As Color = Color.LightGray

        Dim MinMax, MaxMax, AspectRatio As Single

        ' PixelX, PixelY and SogliaAttiva are module globals and keep these values after this
        ' routine returns.
        SettaPixelAttivo()
        PixelX = PixelXAttivo
        PixelY = PixelYAttivo
        SogliaAttiva = 2

        Dim ImmagineBitmapIsolaRegioni As Bitmap
        Dim i, j As Integer

        ImmagineBitmapIsolaRegioni = New Bitmap(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale, PixelFormat.Format32bppArgb)
        For i = 0 To LarghezzaImmaginePrincipale - 1
            For j = 0 To AltezzaImmaginePrincipale - 1
                If MatriceImSoglia(i, j) > SogliaAttiva Then
                    ImmagineBitmapIsolaRegioni.SetPixel(i, j, ColoreRegione)
                Else
                    ImmagineBitmapIsolaRegioni.SetPixel(i, j, ColoreSfondo)
                End If
            Next j
        Next i

        'Individua l'inizio delle regioni
        For i = 0 To LarghezzaImmaginePrincipale - 1
            For j = 0 To AltezzaImmaginePrincipale - 1
                ColoreMyFlood = ImmagineBitmapIsolaRegioni.GetPixel(i, j)
                ' Seeds are black pixels, those at or below SogliaAttiva. Filling a region red
                ' takes it out of this test, so each connected black area is counted once. Alpha
                ' is not compared.
                If ColoreMyFlood.R = ColoreSfondo.R And ColoreMyFlood.G = ColoreSfondo.G And ColoreMyFlood.B = ColoreSfondo.B Then
                    ' The arrays hold indices 1 to MaxRegioni. When that limit is reached, the
                    ' jump to L0 skips the size and shape filter, so NumReg becomes the raw count
                    ' of regions found so far.
                    If ContaRegioni = MaxRegioni Then
                        NumRegioniOK = ContaRegioni
                        GoTo L0
                    End If
                    ContaRegioni += 1
                    RegioneX(ContaRegioni) = i
                    RegioneY(ContaRegioni) = j
                    Flood.MyFloodFill(ImmagineBitmapIsolaRegioni, i, j, ColoreNuovoSfondo)
                    ' Area is in calibrated units: fill pixel count times pixel area. For example,
                    ' 400 pixels at 0.5 by 0.5 gives 100, which is then checked against
                    ' AutoLymphocyteRangeMin/Max.
                    RegioneDimensione(ContaRegioni) = ContatorePixelMyFloodFill * PixelX * PixelY
                End If
            Next j
        Next i
        NumRegioniOK = 0

        For R = 1 To ContaRegioni
            ContatoreRegioneDimensione = RegioneDimensione(R)
            If ContatoreRegioneDimensione >= AutoLymphocyteRangeMin And ContatoreRegioneDimensione <= AutoLymphocyteRangeMax Then

                'Colora in modo diverso la regione corrente solo colorata dell'area voluta
                Flood.MyFloodFill(ImmagineBitmapIsolaRegioni, RegioneX(R), RegioneY(R), ColoreNuovoRegione)

                'Determina quanto vale l'aspect ratio (allungamento) di una regione
                AspectRatio = 0
                MinMax = 0
                MaxMax = 0
                DiametriMyFloodFill(MinMax, MaxMax)
                If MinMax = 0 And MaxMax = 0 Then AspectRatio = 0
                If MinMax > 0 Then
                    AspectRatio = MaxMax / MinMax
                Else
                    AspectRatio = 0
                End If
                ' A ratio of 0, meaning no diameter was found, is rejected. Diameters of 12 and 6
                ' give 2.0, which passes the default limit of 2.2.
                If AspectRatio > 0 And AspectRatio <= DefaultFixedAspectRatio Then
                    NumRegioniOK += 1
                    ' Accepted areas are packed into the front of RegioneDimensione in place.
                    ' NumRegioniOK never exceeds R, so a write never overwrites an area that has
                    ' not been read yet.
                    RegioneDimensione(NumRegioniOK) = ContatoreRegioneDimensione
                End If
            End If
        Next R

        'Serve per saltare in uscita dal ciclo Next i e Next j
L0:
        NumReg = NumRegioniOK
        ImmagineBitmapIsolaRegioni.Dispose()

    End Sub

    Public Sub DiametriMyFloodFill(ByRef MinMax As Single, ByRef MaxMax As Single)

        Dim i, j, u, v, k, LocIndex As Integer
        Dim DiamTemp As Single
        Dim AreaPunto As Byte
        Dim SommaX As Double = 0
        Dim SommaY As Double = 0
        Dim XCentroide, YCentroide As Short
        Dim RapportoCalibrazione As Double

        On Error GoTo L0
        ' Non-square pixels use their mean size, so 0.4 and 0.6 give 0.5 per pixel unit.
        If PixelX = PixelY Then
            RapportoCalibrazione = PixelX
        Else
            RapportoCalibrazione = (PixelX + PixelY) / 2
        End If

        i = ContatorePuntiBordoFloodFill
        For u = 1 To i
            j = PuntoBordoXFill(u)
            v = PuntoBordoYFill(u)
            SommaX = SommaX + j
            SommaY = SommaY + v
        Next u

        ' This is the centroid of the boundary points, not of the filled area. With no boundary
        ' points, 0/0 gives NaN and CInt throws, so the handler returns 0 and 0 after its message
        ' box. A coordinate beyond the Short range does the same.
        XCentroide = CInt(SommaX / i)
        YCentroide = CInt(SommaY / i)
        AreaPunto = 0

        MinMax = 999999
        MaxMax = -999999

        'Calcola la mappa dei diametri
        For u = 1 To ContatorePuntiBordoFloodFill - 1         'Azzera il Boundary di Flood Fill
            j = PuntoBordoXFill(u)
            v = PuntoBordoYFill(u)
            For LocIndex = u + 1 To ContatorePuntiBordoFloodFill
                i = PuntoBordoXFill(LocIndex)
                k = PuntoBordoYFill(LocIndex)
                ' Only pairs that differ in both x and y are tried, so horizontal and vertical
                ' chords never count as diameters.
                If j <> i And v <> k Then
                    ' Arguments go as the x pair, then the y pair. The chord must pass exactly
                    ' through the rounded centroid. For example, (2,2) and (6,6) with centroid
                    ' (4,4) qualify, giving sqrt(32), about 5.66, times RapportoCalibrazione.
                    If DiametroAttraversoCentroide(j,i,v,k,XCentroide,YCentroide) = True Then
                        AreaPunto = 1
                        DiamTemp = DistanzaFraDuePunti(j,i,v,k) * RapportoCalibrazione
                        If DiamTemp < MinMax Then MinMax = DiamTemp
                        If DiamTemp > MaxMax Then MaxMax = DiamTemp
                    End If
                End If
            Next LocIndex
        Next u
        ' If no pair qualifies, the 999999 and -999999 starting values would remain. Both are
        ' reset to 0 so the caller computes a ratio of 0 and rejects the region.
        If AreaPunto = 0 Then
            MinMax = 0
            MaxMax = 0
        End If
        Exit Sub       'Serve ad evitare che si entri nel blocco di Error Managment
L0:
        MinMax = 0
        MaxMax = 0
        MsgBox("ASYNCHRONOUS ERROR (FLOOD FILL). PRESS A KEY TO CONTINUE.")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Parameters come as X1, X2, Y1, Y2, not as two points. (0,0) to (3,4) is passed as 0,3,0,4
    ''' and returns 5. Axis-aligned pairs skip the square root.
    ''' </summary>
    Public Function DistanzaFraDuePunti(ByVal X1 As Integer,ByVal X2 As Integer,ByVal Y1 As Integer,ByVal Y2 As Integer) As Single

        Dim DistanzaX, DistanzaY As Single
        Dim ResultTemp As Single

        DistanzaX = 0
        DistanzaY = 0
        DistanzaX = X1 - X2
        DistanzaY = Y1 - Y2

        If X1 = X2 And Y1 = Y2 Then
            ResultTemp = 0
            DistanzaFraDuePunti = ResultTemp
            Exit Function
        End If
        If DistanzaX = 0 And DistanzaY <> 0 Then
            ResultTemp = Abs(DistanzaY)
            DistanzaFraDuePunti = ResultTemp
            Exit Function
        End If
        If DistanzaX <> 0 And DistanzaY = 0 Then
            ResultTemp = Abs(DistanzaX)
            DistanzaFraDuePunti = ResultTemp
            Exit Function
        End If
        ResultTemp = Sqrt(DistanzaX ^ 2 + DistanzaY ^ 2)
        DistanzaFraDuePunti = ResultTemp

    End Function

    'Check if a point is on the line
    Public Function DiametroAttraversoCentroide(ByVal X1 As Integer,ByVal X2 As Integer,ByVal Y1 As Integer,ByVal Y2 As Integer,ByVal X3 As Integer,ByVal Y3 As Integer) As Boolean

        'Math from Wikipedia
        'The equation of a non-vertical line passing through the points <X1,Y1> and <X2,Y2> is:
        'y = mx + k
        'where m is the slope of the line:
        'm = (Y2 - Y1) / (X2 - X1)
        'and k is the y-intercept of the line, the value of y where the line intersects the y-axis. It can be found by substituting both the slope and the coordinates of one of the two points into the equation
        'k = y - mx k = Y1 - mX1
        'Evaluating at <X1,Y1> again we see that the equation of the line can be expressed in the "point-slope" form:
        'y = m(x - X1) + Y1 for all x

        'Rearrange terms:
        'Ax + By + C = 0
        'A = -m
        'B = 1
        'C = m * x - y k = Y1 - mX1
        '-Ax - By - C = 0 Ax + By + C = 0

        Dim A, B, C As Double       'General equation of a line
        ' Returns True only when the distance from <X3,Y3> to the line through the first two
        ' points is exactly zero. With integer inputs Result1 is a whole number, so the equality
        ' test is exact. Two identical points give Result2 = 0, leave the distance at 1, and
        ' return False.
        Dim Result1 As Double
        Dim Result2 As Double
        Dim DistanzaX3fromX1 As Single

        DistanzaX3fromX1 = 1

        'Check if a point is on the line
        'Split the equation in two parts

        'Slope
        A = X2 - X1
        B = -(Y2 - Y1)
        C = Y1 * (X1 - X2) + X1 * (Y2 - Y1)
        'General equation of a line
        Result1 = Abs(B * X3 + A * Y3 + C)
        Result2 = Sqrt(A ^ 2 + B ^ 2)

        If Result2 <> 0 Then DistanzaX3fromX1 = Result1 / Result2
        If DistanzaX3fromX1 = 0 Then
            DiametroAttraversoCentroide = True
        Else
            DiametroAttraversoCentroide = False
        End If

    End Function

    'Procedura che salva un valore di variabile per il debug
    '----------------------------------------------------------
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Sub SalvaVariabilePerDebug(ByVal Zt As String)

        Dim IndexFile As Integer
        IndexFile = FreeFile()

        ' Output mode overwrites the file on each call, so only the last value is kept. The folder
        ' must exist or FileOpen throws.
        FileOpen(IndexFile, "c:\temp\VariabileDebug.txt", OpenMode.Output)
        PrintLine(IndexFile, Zt)
        FileClose(IndexFile)

    End Sub

    ''' <summary>
    ''' Only LoadType 0 resets the file extension and saves the conversion file. The order of calls
    ''' matters. CaricaDefaultDirezionali_1 must run before LymphocyteRangeMin is set from its
    ''' defaults. CaricaDefaultDirezionali_2 must run after the brown settings because it copies
    ''' RGBSumBasic.
    ''' </summary>
    Public Sub CaricaDefaults(ByVal LoadType As Byte)

        'Setup file type
        If LoadType = 0 Then
            ActiveFileExt = DefaultFileExt
            SalvaFileConversione()
        End If

        CaricaDefaultDirezionali_1()

        'NUOVO
        '----------------------------------------
        CaricaDefaultSettingsDriveDatiElaborazioniColore(1)
        SalvaFileSettingsDriveDatiElaborazioniColore()

        LarghezzaImmagineComposizioneNuclei = 1300
        AltezzaImmagineComposizioneNuclei = 2080

        ValorePixelRedSfondoDef = 200
        ValorePixelGreenSfondoDef = 254
        ValorePixelBlueSfondoDef = 200

        'Enhance
        FlagEnhance = 0

        'Image kernel
        FlagKernel = 0
        '-----------------------------------------------------------

        'Images loop processing
        '---------------------------------------------------------------------------------
        'Loop resize factors
        CutOffLarghezzaRidimensionamento = 2048
        PercentageResize = 100            '%
        '-------------------------------------------------------------------------------------

        LarghezzaBordoImmaginiFileNuc = 3

        NumeroNucleiGrandi = 0
        '----------------------------------------------

        SmoothProfilo = 0
        ' Set after SmoothProfilo so it picks up the new value.
        MemoriaCicliSmoothProfilo = SmoothProfilo
        DistanzaMinimaFraPunti = 9

        DistanzaChiusuraCerchio = 12

        'Distanza Z Finestra
        NumPixNuovaFinestra = 250
        NumPixAllargamentoFinestra = 50

        'Numero frames finestra visuale
        NumeroEventiContatore = 100

        'Tipo file di immagine sogliata - TypeFile 5 - Default 7
        TipoFileImmagineSoglia = 5

        'Prefisso immagini circolari PROVVISORIE
        PrefissoImmaginiCircolari = "IC"
        PrefissoRicomposizioneImmaginiNucleari = "IN"

        'Soglia Gray livels
        SogliaMinimaGl = 0
        SogliaMassimaGl = 255

        'Soglia Red
        SogliaMinimaRed = 0
        SogliaMassimaRed = 255

        'Soglia Green
        SogliaMinimaGreen = 0
        SogliaMassimaGreen = 255

        'Soglia Blue
        SogliaMinimaBlue = 0
        SogliaMassimaBlue = 255

        'Dimensione Cerchio
        RaggioCerchio = 5

        NumMaxGruppi = 500

        NumeroMassimoNuclei = 400

        NumMaxNumeriNellaRiga = 11

        MaxPuntiProfilo = 175000

        'Cutoff classe small
        CutOffSmall1 = 0.1
        CutOffSmall2 = 0.5
        CutOffSmall3 = 1

        SeparatoreNumerico = 0
        ' Kept in step with SeparatoreNumerico = 0.
        AutoMorf.MenuItem151.Checked = True     'Comma separator
        AutoMorf.MenuItem152.Checked = False    'Semicolon separator

        FlagTipoAOI = 0      '1 = rettangolo, 0 = casuale

        RaggioLinfocitaRiferimento = 4.25 'Micron
        ' 4.25 squared times Pi is about 56.75 square microns.
        AreaDefaultCellule = RaggioLinfocitaRiferimento * RaggioLinfocitaRiferimento * Pi

        Millisecondi = 1000

        SogliaAttivaIniziale = 110

        NumeroLoopConteggioAutomatico = 1
        NumeroGLLooopConteggioAutomatico = 5

        PointSquareGlob = DefaultPointSquare

        BlankTopX = 0
        BlankTopY = 0
        BlankBottomX = 0
        BlankBottomY = 0

        FlagLarghezzaCropBordo = 0

        FlagGestioneBackgroundPeriferico = 0
        CutOffMinimoGrandezzaZonePeriferiche = DefaultCutOffMinimoGrandezzaZonePeriferiche
        IntensitàDetectionAreeBianche = DefaultIntensitàDetectionAreeBianche
        AmpiezzaAreaBianca = DefaultAmpiezzaAreaBianca

        ZoomSourceAreaSide = DefaultSourceAreaSide
        SetZoomSourceAreaMenuLabels(ZoomSourceAreaSide)

        ZoomFinalAreaSide = DefaultFinalAreaSide
        SetZoomFinalAreaMenuLabels(ZoomFinalAreaSide)

        FlagIlluminazione = 2

        FlagColorMask = 3      'Color cell selection aimed at count

        FlagFitToScreen = 1      'Fit selected image to screen

        FlagReferenceLymphocyteAreaSelection = 1

        LymphocyteRangeMin = DefaultLymphocyteRangeMin
        LymphocyteRangeMax = DefaultLymphocyteRangeMax

        FlagLayerMaskCleaning = 2

        FlagActiveArea = 1

        SogliaSegnalazioneColorataAreaOttimale = 1

        ContatoreTilesElaborati = 0

        'Tiles risultati
        NumeroTiles = 3
        NumeroTilesSort = 6
        ' The second dimension runs from 0 to 99 * 3 * 3 = 891. It depends on NumeroTiles, so
        ' NumeroTiles must be set first.
        ReDim DensitàCellulePositiveTile(2, 99 * NumeroTiles * NumeroTiles)

        'Default color settings - FinalColor
        DefaultRangeSelezionePositivaRed = RangeRedBase
        DefaultRangeSelezionePositivaGreen = RangeGreenBase
        DefaultRangeSelezionePositivaBlue = RangeBlueBase
        DefaultColorFineTuningAA = FineTuningAABase
        DefaultColorFineTuningBB = FineTuningBBBase

        'Color settings
        RangeSelezionePositivaRed = DefaultRangeSelezionePositivaRed
        RangeSelezionePositivaGreen = DefaultRangeSelezionePositivaGreen
        RangeSelezionePositivaBlue = DefaultRangeSelezionePositivaBlue
        ColorFineTuningAA = DefaultColorFineTuningAA
        ColorFineTuningBB = DefaultColorFineTuningBB

        'Brown settings
        FlagCromogeno = 0
        HueMinSetup = HueMinBrownDefaultA
        HueMaxSetup = HueMaxBrownDefaultA
        SatMinSetup = SatMinBrownDefaultA
        SatMaxSetup = SatMaxBrownDefaultA
        LitMinSetup = LitMinBrownDefaultA
        LitMaxSetup = LitMaxBrownDefaultA

        RGBSumBasic = RGBSumBrownDefaultA
        LightnessMaxBasic = LitMaxBrownDefaultA
        HueMinBasic = HueMinBrownDefaultA
        HueMaxBasic = HueMaxBrownDefaultA
        SaturationMaxBasic = SatMaxBrownDefaultA

        ActivePreset = 1

        'Empiric cutoff one of whose cell is darker than others - Reference test Macro06
        CutOffDensitàMassimaCelluleTrovate = DefaultCutOffDensitàMassimaCellule

        'Algorithm selection
        AutomaticDetectionAlgorithm = 2
        CutOffDensitàMassimaElabComposita = DefaultCutOffDensitàMassimaElabComposita
        PercentageElabComposita = DefaultPercentageElabComposita
        StartRangeSelezionePositivaElabComposita = DefaultStartRangeSelezionePositivaElabComposita

        'Input image transform
        BrightnessTransform = 100
        ContrastTransform = 100
        GammaTransform = 100
        RedTransform = 100
        GreenTransform = 100
        BlueTransform = 100

        CaricaDefaultDirezionali_2()

    End Sub

    Public Sub CaricaDefaultDirezionali_1()

        MinValueRangeLymphocyteArea = 20
        MaxValueRangeLymphocyteArea = 320
        DefaultLymphocyteRangeMin = 38
        DefaultLymphocyteRangeMax = 154

    End Sub

    Public Sub CaricaDefaultDirezionali_2()

        CutOffNumMinRegioniTrovateLightness = 5
        CutOffDensitàMinimaCelluleTrovate = 3

        GestPixBrown_CutOffRedEscludiMarroncino = 162
        GestPixBrown_HueMin = 20
        GestPixBrown_CutOffRGBSumBasso = 320

        ' This reads RGBSumBasic, so it relies on CaricaDefaults having set it first.
        DefaultCutOffRGBSum = RGBSumBasic
        CutOffRGBSum = DefaultCutOffRGBSum

        AreaAutoFixedRange = 6.5
        DefaultFixedAspectRatio = 2.2

        AmpliamentoRangeGlobal = 5.5

        'Empiric cutoff one of whose cell is darker than others - Reference test Macro06
        SogliaSegnalazioneColorataAreaOttimaleAuto = 1

    End Sub

    'Set values for active pixel dimensions
    Public Sub SettaPixelAttivo()

        'IN CASO DI TEST COSI PROCEDE
        '---------------------------------------------------------------
        If FlagTestImageFile = True Then

            ' Test images use a fixed size of 3 and skip calibration, downsizing and the zero
            ' guard.
            PixelXAttivo = 3
            PixelYAttivo = 3

            Exit Sub

        End If
        '----------------------------------------------------------------

        Select Case FlagCalibrazioneAttiva
            ' Case 0 returns early and skips downsizing. A value outside 0 to 6 matches no case
            ' and keeps the previous active sizes.
            Case 0
                PixelXAttivo = 1
                PixelYAttivo = 1
                Exit Sub
            Case 1
                PixelXAttivo = PixelXCal1
                PixelYAttivo = PixelYCal1
            Case 2
                PixelXAttivo = PixelXCal2
                PixelYAttivo = PixelYCal2
            Case 3
                PixelXAttivo = PixelXCal3
                PixelYAttivo = PixelYCal3
            Case 4
                PixelXAttivo = PixelXCal4
                PixelYAttivo = PixelYCal4
            Case 5
                PixelXAttivo = PixelXCal5
                PixelYAttivo = PixelYCal5
            Case 6
                PixelXAttivo = PixelXCal6
                PixelYAttivo = PixelYCal6
        End Select

        'Downsizing
        If PercentualeDownsizeGlobal < 100 Then
            ' Below 100%, the pixel size grows by 100 / percent, so 0.25 at 50% becomes 0.5,
            ' because each remaining pixel covers more tissue.
            PixelXAttivo = AumentaDoubleDiUnaPercentuale(PixelXAttivo, PercentualeDownsizeGlobal)
            PixelYAttivo = AumentaDoubleDiUnaPercentuale(PixelYAttivo, PercentualeDownsizeGlobal)
        End If

        ' If either size is 0, both fall back to 1 so that area products do not become 0.
        If PixelXAttivo = 0 Or PixelYAttivo = 0 Then
            PixelXAttivo = 1
            PixelYAttivo = 1
        End If

    End Sub

    Private Function AumentaDoubleDiUnaPercentuale(ByVal DoubleInput As Double, ByVal PercentualeLoc As Single) As Double

        AumentaDoubleDiUnaPercentuale = DoubleInput * (100 / PercentualeLoc)

    End Function

    ''' <summary>
    ''' This shows a plain MsgBox, while the other message routines fill MsgFormMessage and
    ''' ButtonsFormMessage and then call ApriFormMessage.
    ''' </summary>
    Public Sub MsgRestartMyProgramVbNet(ByVal OptionalString As String)

        Dim Ztx As String

        Ztx = "INFORMATION: YOU NEED TO RESTART " & ProgramGlobalString
        ' In VB a Nothing string also equals "", so it gets the short form.
        If OptionalString = "" Then
            Ztx = Ztx & "."
        Else
            Ztx = Ztx & " (" & OptionalString & ")."
        End If

        MsgBox(Ztx,, "OncoImmunoQuantifier")

    End Sub

    Public Sub MsgRestartMyProgramBasic(ByVal OptionalString As String)

        Dim Ztx As String

        Ztx = "INFORMATION: YOU NEED TO RESTART " & ProgramGlobalString & "."
        ' A Nothing string also equals "" here and gets no second paragraph.
        If OptionalString = "" Then
            MsgFormMessage = Ztx
        Else
            MsgFormMessage = Ztx & vbLf & vbLf & OptionalString
        End If
        ButtonsFormMessage = 1
        ApriFormMessage(1)

    End Sub

    Public Sub MsgRestartMyProgramUnlockProcess()

        Dim Ztx As String
        Dim Zty As String

        Ztx = "INFO: YOU NEED TO RESTART " & ProgramGlobalString & " TO UNLOCK A PROCESS."
        Zty = "ALL DATA PROCESSED UNTIL NOW HAVE BEEN SAVED."

        MsgFormMessage = Ztx & vbLf & vbLf & Zty
        ButtonsFormMessage = 1
        ApriFormMessage(1)

    End Sub

    Public Sub MsgActivateCalibration()

        Dim Ztx As String

        Ztx = "WARNING: YOU MUST ACTIVATE AN EXISTING CALIBRATION TO PROCEED"
        Ztx = Ztx & vbLf & vbLf & "(CHECK <Calibration>)"
        Ztx = Ztx & vbLf & vbLf & "IT IS SUGGESTED TO AUTOMATIZE THE CHOICE (Setup " & Freccia & " Default calibration at start-up)"

        MsgFormMessage = Ztx
        ButtonsFormMessage = 1
        ApriFormMessage(1)

    End Sub

    Public Sub MsgWrongFileFormat(ByVal NomeFileLoc As String)

        Dim Ztx As String
        Dim Zty As String

        Ztx = "WARNING: PIXEL FORMAT OF <" & NomeFileLoc & "> IS NOT SUPPORTED/RECOGNIZED"
        Zty = "INFO: A GOOD BIT-DEPTH IS 24-BIT COLOR"

        MsgFormMessage = Ztx & vbLf & vbLf & Zty
        ButtonsFormMessage = 129
        ApriFormMessage(1)

    End Sub

    'Try to fill holes
    'Se lungo i bordi del quadrato viene trovato un vuoto, il suo valore rimane invariato
    'Se viene trovato un background troppo grande rispetto al cutoff viene tutto colorato
    'Go around values at a certain distance from specific point
    Private Sub FillHolesType1(ByVal WidthLoc As Integer, ByVal HeightLoc As Integer, ByRef ArrayLoc(,) As Byte)

        ' Fills holes of 0s in place, in passes with ring distance 1, 2 and 3, smallest first. A 0
        ' pixel qualifies only when its ring is all 1, with no 0 and no value above 1. At distance
        ' 1 only that pixel becomes 1. At distances 2 and 3, the inner square of side 3 or 5 is
        ' set to 1 when at least 15% of it is 0. The same index bounds as EliminaDotMultipli
        ' apply.
        Dim i, j, k, h, IndiceLato As Integer
        Dim ValorePixel, FlagOneBordo, FlagMoreOneBordo As Byte
        Dim ContaPixelVuoto, ContaPixelBordo As UShort
        Dim PercPixelVuoto As UShort
        Dim Distanza As Integer
        Dim DimensioneMaxLati(6) As Integer
        Dim Dimensione4, Dimensione As Integer
        Dim TotalFoundPixels As Integer = 3

        FlagOneBordo = 0                    'Questo vuol dire c'è almeno uno 0 sul bordo del quadrato
        FlagMoreOneBordo = 0                'Questo vuol dire c'è almeno un numero maggiore di 1 sul bordo del quadrato

        DimensioneMaxLati(1) = 1
        DimensioneMaxLati(2) = 2
        DimensioneMaxLati(3) = 3

        ' TotalFoundPixels is the number of passes, and DimensioneMaxLati(1..3) gives the ring
        ' distance for each pass.
        For IndiceLato = 1 To TotalFoundPixels
            Dimensione4 = DimensioneMaxLati(IndiceLato)
            Dimensione = Dimensione4 - 1
            For i = 1 + Dimensione4 To WidthLoc - Dimensione4
                For j = 1 + Dimensione4 To HeightLoc - Dimensione4
                    ValorePixel = ArrayLoc(i, j)
                    If ValorePixel = 0 Then
                        FlagOneBordo = 0            'Questo vuol dire c'è almeno uno 0 sul bordo del quadrato
                        FlagMoreOneBordo = 0        'Questo vuol dire c'è almeno un numero maggiore di 1 sul bordo del quadrato

                        'Altezza j-Dimensione4
                        Distanza = j - Dimensione4
                        For h = i - Dimensione4 To i + Dimensione4
                            If ArrayLoc(h, Distanza) = 0 Then
                                FlagOneBordo = 1
                            End If
                            If ArrayLoc(h, Distanza) > 1 Then
                                FlagMoreOneBordo = 1
                            End If
                        Next h

                        'Altezza j+Dimensione4
                        Distanza = j + Dimensione4
                        For h = i - Dimensione4 To i + Dimensione4
                            If ArrayLoc(h, Distanza) = 0 Then
                                FlagOneBordo = 1
                            End If
                            If ArrayLoc(h, Distanza) > 1 Then
                                FlagMoreOneBordo = 1
                            End If
                        Next h

                        'Larghezza i-Dimensione4
                        Distanza = i - Dimensione4
                        For k = j - Dimensione4 To j + Dimensione4
                            If ArrayLoc(Distanza, k) = 0 Then
                                FlagOneBordo = 1
                            End If
                            If ArrayLoc(Distanza, k) > 1 Then
                                FlagMoreOneBordo = 1
                            End If
                        Next k

                        'Larghezza i+Dimensione4
                        Distanza = i + Dimensione4
                        For k = j - Dimensione4 To j + Dimensione4
                            If ArrayLoc(Distanza, k) = 0 Then
                                FlagOneBordo = 1
                            End If
                            If ArrayLoc(Distanza, k) > 1 Then
                                FlagMoreOneBordo = 1
                            End If
                        Next k
                        If FlagOneBordo = 0 And FlagMoreOneBordo = 0 Then
                            If DimensioneMaxLati(IndiceLato) = 1 Then
                                ArrayLoc(i, j) = 1
                            Else
                                ContaPixelVuoto = 0
                                ContaPixelBordo = 0
                                For h = i - Dimensione To i + Dimensione
                                    For k = j - Dimensione To j + Dimensione
                                        ContaPixelBordo = ContaPixelBordo + 1
                                        If ArrayLoc(h, k) = 0 Then ContaPixelVuoto = ContaPixelVuoto + 1
                                    Next k
                                Next h
                                ' Examples: a 3 by 3 square with 2 zeros gives CInt(22.2) = 22 and
                                ' is filled, while 1 zero gives 11 and is left. A 5 by 5 square
                                ' with 4 zeros gives 16 and is filled, while 3 zeros give 12.
                                PercPixelVuoto = CInt((ContaPixelVuoto * 100) / ContaPixelBordo)
                                If PercPixelVuoto >= 15 Then
                                    For h = i - Dimensione To i + Dimensione
                                        For k = j - Dimensione To j + Dimensione
                                            ArrayLoc(h, k) = 1
                                        Next k
                                    Next h
                                End If
                            End If
                        End If
                    End If
                Next j
            Next i
        Next IndiceLato

    End Sub

End Module
#Enable Warning IDE0079 ' Rimuovi soppressione non necessaria
#Enable Warning IDE0060 ' Rimuovere il parametro inutilizzato
#Enable Warning CA1806 ' non ignorare i risultati del metodo
#Enable Warning CA1822 ' Mark members as static
#Enable Warning CA1823 ' Avoid unused private fields
#Enable Warning CA2211 ' I campi non costanti non devono essere visibili
#Enable Warning IDE1006 ' Stili di denominazione
#Enable Warning CA1416 ' Convalida compatibilità tra piattaforme
#Enable Warning BC42105 ' La funzione non restituisce un valore su tutti i percorsi del codice
