' Finds pixels to exclude from analysis and keeps a per-image file of measured rectangles.
' FiltraZonePeriferiche and FiltraRettangoloeCrop each work on a clone of BitmapSenzaSoglia and
' record excluded pixels in ArrayMaskPixelEliminati. The first finds edge-touching regions by
' flood fill; the second blanks a user rectangle and a border band. CaricaFileAreeLinfocitarie and
' SalvaFileAreeLinfocitarie read and write the global rectangle arrays in the same field order,
' converting coordinates between original and resized width. SelezionaRettangoloDaCancellare
' removes a clicked rectangle after confirmation, recomputes totals with
' OttieniTotaliRettangoliVideataAttiva, then saves or deletes the file.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Bitmap
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Environment

Partial Module Automorf1

    Private Intensità_Detection_Aree_Bianche As Single

    ''' <summary>
    ''' Works in three passes. First it paints candidate pixels tomato on a clone. Then probes from
    ''' the edges flood fill each tomato region they meet in dark green, recording seed and area.
    ''' Finally large regions are refilled fuchsia and become the mask. TipoFiltro 1 picks bright
    ''' near-gray pixels and 2 picks dark near-gray ones; any other value paints nothing, so no
    ''' pixel gets masked.
    ''' </summary>
    Sub FiltraZonePeriferiche(TipoFiltro As Byte)
        On Error GoTo OperationFailed

        Dim ThreshR, ThreshG, ThreshB As Integer
        Dim HueLoc, SatLoc, LumLoc As Double
        Dim I, J, c, e, g, o As Integer
        Dim UnCoreDaMascherare As UInteger = 0
        Dim RossoD As System.Drawing.Color = System.Drawing.Color.Tomato, VerdeD As System.Drawing.Color = System.Drawing.Color.DarkGreen, VioletD As System.Drawing.Color = System.Drawing.Color.Fuchsia
        ' At most eight seeds can be recorded (four axis probes, four corners), so only the first
        ' few slots of these arrays are used.
        Dim NumMaxPixelWhiteRed As UShort = 12000
        Dim ArX(NumMaxPixelWhiteRed) As Integer
        Dim ArY(NumMaxPixelWhiteRed) As Integer
        Dim ArArea(NumMaxPixelWhiteRed) As Double
        Dim DifRG, DifRB, DifGB As Integer
        Dim OffsetH As Integer
        Dim v, p2, LarghezzaBmpClo As Integer
        Dim AsseX, AsseY As Integer
        Dim BitmapNuovo As System.Drawing.Bitmap
        Dim Rect As System.Drawing.Rectangle
        Dim F As PixelFormat
        Dim ColoreBianchiglob As System.Drawing.Color

        LarghezzaBmpClo = BitmapSenzaSoglia.Width
        p2 = BitmapSenzaSoglia.Height
        Rect = New Rectangle(0, 0, LarghezzaBmpClo, p2)
        F = BitmapSenzaSoglia.PixelFormat

        ' Painting happens on the clone, which is disposed at the end, so BitmapSenzaSoglia itself
        ' is never altered.
        BitmapNuovo = BitmapSenzaSoglia.Clone(Rect, F)

        ' The colour matrices are read 1-based while pixels are written 0-based, so matrix entry
        ' (1,1) drives pixel (0,0).
        For e = 1 To LarghezzaBmpClo
            For g = 1 To p2
                ThreshR = MemoriaMatriceOriginaleRed(e, g)
                ThreshG = MemoriaMatriceOriginaleGreen(e, g)
                ThreshB = MemoriaMatriceOriginaleBlue(e, g)
                Call RGBtoHSLnew(ThreshR, ThreshG, ThreshB, HueLoc, SatLoc, LumLoc)
                Select Case TipoFiltro
                    Case 1
                        If LumLoc > 200 Then
                            ' Example: R=230, G=225, B=220 gives differences 5, 10 and 5, sum 20,
                            ' so the pixel is marked when IntensitàDetectionAreeBianche exceeds
                            ' 20.
                            DifRG = Abs(ThreshR - ThreshG)
                            DifRB = Abs(ThreshR - ThreshB)
                            DifGB = Abs(ThreshG - ThreshB)
                            If DifRG + DifRB + DifGB < IntensitàDetectionAreeBianche Then
                                BitmapNuovo.SetPixel(e - 1, g - 1, RossoD)
                            End If
                        End If
                    Case 2
                        If LumLoc < 70 Then
                            DifRG = Abs(ThreshR - ThreshG)
                            DifRB = Abs(ThreshR - ThreshB)
                            DifGB = Abs(ThreshG - ThreshB)
                            ' Here the mean difference is tested. For R=30, G=60, B=90 the
                            ' differences are 30, 60 and 30, mean 40, below 70, so the pixel is
                            ' marked.
                            If (DifRG + DifRB + DifGB) / 3 < 70 Then
                                BitmapNuovo.SetPixel(e - 1, g - 1, RossoD)
                            End If
                        End If
                End Select
            Next g
        Next e


        'First Zone to Eliminate
        o = 0
        ' CInt rounds half to even, so a width of 641 gives 320.5 and then 320.
        AsseX = CInt(LarghezzaBmpClo / 2)
        AsseY = CInt(p2 / 2)

        'asse asseY
        g = AsseY
        J = 1
        ' Each probe tests at most 16 pixels in from the edge along the central line.
        I = J + 15
        ' The left probe reads x=1 to 16 on the central row. Green means an earlier fill already
        ' covered this region, so the probe stops. A tomato pixel becomes a seed, and filling it
        ' green makes later probes stop there instead of recording it twice.
        For e = J To I
            ColoreBianchiglob = BitmapNuovo.GetPixel(e, g)
            ' Only R, G and B are compared; alpha is ignored.
            If ColoreBianchiglob.R = VerdeD.R And ColoreBianchiglob.G = VerdeD.G And ColoreBianchiglob.B = VerdeD.B Then
                Exit For
            ElseIf ColoreBianchiglob.R = RossoD.R And ColoreBianchiglob.G = RossoD.G And ColoreBianchiglob.B = RossoD.B Then
                o = o + 1
                ArX(o) = e
                ArY(o) = g
                Call MyFloodFill(BitmapNuovo, e, g, VerdeD)
                ' The area is the pixel count left in ContatorePixelMyFloodFill after the fill,
                ' times the physical pixel size PixelX*PixelY.
                ArArea(o) = ContatorePixelMyFloodFill * PixelX * PixelY
                Exit For
            End If
        Next e
        ' The right probe covers x from width-17 to width-2. For a width of 640 that is 623 to
        ' 638.
        I = LarghezzaBmpClo - 2
        J = I - 15
        For e = J To I
            ColoreBianchiglob = BitmapNuovo.GetPixel(e, g)
            If ColoreBianchiglob.R = VerdeD.R And ColoreBianchiglob.G = VerdeD.G And ColoreBianchiglob.B = VerdeD.B Then
                Exit For
            ElseIf ColoreBianchiglob.R = RossoD.R And ColoreBianchiglob.G = RossoD.G And ColoreBianchiglob.B = RossoD.B Then
                o = o + 1
                ArX(o) = e
                ArY(o) = g
                Call MyFloodFill(BitmapNuovo, e, g, VerdeD)
                ArArea(o) = ContatorePixelMyFloodFill * PixelX * PixelY
                Exit For
            End If
        Next e

        'asse X
        e = AsseX
        J = 1
        I = J + 15
        ' The top probe walks down the central column over rows 1 to 16, with the same stop rules
        ' as the row probes.
        For g = J To I
            ColoreBianchiglob = BitmapNuovo.GetPixel(e, g)
            If ColoreBianchiglob.R = VerdeD.R And ColoreBianchiglob.G = VerdeD.G And ColoreBianchiglob.B = VerdeD.B Then
                Exit For
            ElseIf ColoreBianchiglob.R = RossoD.R And ColoreBianchiglob.G = RossoD.G And ColoreBianchiglob.B = RossoD.B Then
                o = o + 1
                ArX(o) = e
                ArY(o) = g
                Call MyFloodFill(BitmapNuovo, e, g, VerdeD)
                ArArea(o) = ContatorePixelMyFloodFill * PixelX * PixelY
                Exit For
            End If
        Next g
        ' The bottom probe covers rows BitmapHeight-17 to BitmapHeight-2 on the central column.
        I = BitmapHeight - 2
        J = I - 15
        For g = J To I
            ColoreBianchiglob = BitmapNuovo.GetPixel(e, g)
            If ColoreBianchiglob.R = VerdeD.R And ColoreBianchiglob.G = VerdeD.G And ColoreBianchiglob.B = VerdeD.B Then
                Exit For
            ElseIf ColoreBianchiglob.R = RossoD.R And ColoreBianchiglob.G = RossoD.G And ColoreBianchiglob.B = RossoD.B Then
                o = o + 1
                ArX(o) = e
                ArY(o) = g
                Call MyFloodFill(BitmapNuovo, e, g, VerdeD)
                ArArea(o) = ContatorePixelMyFloodFill * PixelX * PixelY
                Exit For
            End If
        Next g

        'For Each Corner
        OffsetH = 0
        ' Coordinates are incremented before each read, so starting at (0,0) makes the first
        ' top-left read at (1,1).
        e = 0
        g = 0
        v = 1
        ' Each pass steps one pixel diagonally from the current corner's start. v counts corners
        ' finished, and OffsetH counts steps since the last corner change. A corner ends when it
        ' hits green or red, or after 15 steps.
        Do
            e = e + 1
            g = g + 1
            OffsetH = OffsetH + 1
            ColoreBianchiglob = BitmapNuovo.GetPixel(e, g)
            If ColoreBianchiglob.R = VerdeD.R And ColoreBianchiglob.G = VerdeD.G And ColoreBianchiglob.B = VerdeD.B Then
                v = v + 1
                OffsetH = 0
            ElseIf ColoreBianchiglob.R = RossoD.R And ColoreBianchiglob.G = RossoD.G And ColoreBianchiglob.B = RossoD.B Then
                o = o + 1
                ArX(o) = e
                ArY(o) = g
                Call MyFloodFill(BitmapNuovo, e, g, VerdeD)
                ArArea(o) = ContatorePixelMyFloodFill * PixelX * PixelY
                v = v + 1
                OffsetH = 0
            ElseIf OffsetH = 15 Then
                v = v + 1
                OffsetH = 0
            Else
                ' Jumping past the Select keeps stepping along the same diagonal.
                GoTo Altro
            End If
            ' Once v has been advanced, it picks the next start. v=2 is bottom-left, 3 is
            ' top-right and 4 is bottom-right; 5 ends the loop after the fourth corner. Every
            ' corner steps down and right. From x = BitmapWidth-16 the walk reaches at most
            ' BitmapWidth-1, so it stays inside the image.
            Select Case v
                Case 5
                    Exit Do
                Case 2
                    e = 0
                    g = BitmapHeight - 15 - 1
                Case 3
                    e = BitmapWidth - 15 - 1
                    g = 0
                Case 4
                    e = BitmapWidth - 15 - 1
                    g = BitmapHeight - 15 - 1
                Case Else
                    Exit Do
            End Select
Altro:
        Loop

        'Second - Delete of the Big Area
        For c = 1 To o
            If ArArea(c) > CutOffMinimoGrandezzaZonePeriferiche Then
                Call MyFloodFill(BitmapNuovo, ArX(c), ArY(c), VioletD)
            End If
        Next c

        'Creating Mask Matrix for Area Delimited Identification
        For e = 0 To LarghezzaBmpClo - 1
            For g = 0 To p2 - 1
                ColoreBianchiglob = BitmapNuovo.GetPixel(e, g)
                If ColoreBianchiglob.R = VioletD.R And
                ColoreBianchiglob.G = VioletD.G And
                ColoreBianchiglob.B = VioletD.B Then
                    ArrayMaskPixelEliminati(e, g) = 1
                Else
                    ArrayMaskPixelEliminati(e, g) = 0
                End If
            Next g
        Next e


        BitmapNuovo.Dispose()

        Exit Sub

' After showing the error text, End terminates the whole application rather than returning to the
' caller.
OperationFailed:
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (White/Black_AreasManagement)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End
    End Sub
    ''' <summary>
    ''' Only adds 1s to ArrayMaskPixelEliminati and never clears entries, so it extends any mask
    ''' already built. It returns at once when there is neither a blank rectangle nor a border
    ''' width.
    ''' </summary>
    Sub FiltraRettangoloeCrop()

        On Error GoTo OperationFailed

        If Not FlagBlankRectangle And FlagLarghezzaCropBordo = 0 Then Exit Sub

        Dim LarghezzaBm, p2 As Integer
        Dim Rect As System.Drawing.Rectangle
        Dim F As PixelFormat
        Dim A, B As Integer, BitmapNewBk As System.Drawing.Bitmap
        Dim rosso As System.Drawing.Color = System.Drawing.Color.Red

        LarghezzaBm = BitmapSenzaSoglia.Width
        p2 = BitmapSenzaSoglia.Height
        Rect = New Rectangle(0, 0, LarghezzaBm, p2)
        F = BitmapSenzaSoglia.PixelFormat

        BitmapNewBk = BitmapSenzaSoglia.Clone(Rect, F)
        For A = 0 To LarghezzaBm - 1
            For B = 0 To p2 - 1
                If FlagBlankRectangle Then
                    ' Blank rectangle bounds are stored in thousandths of the initial size, with
                    ' inclusive edges. For example, BlankTopX 250 with InitialWidth 800 masks from
                    ' x=200.
                    If A >= BlankTopX * InitialWidth / 1000 And
                    A <= BlankBottomX * InitialWidth / 1000 And
                    B >= BlankTopY * InitialHeight / 1000 And
                    B <= BlankBottomY * InitialHeight / 1000 Then
                        BitmapNewBk.SetPixel(A, B, rosso)
                        ArrayMaskPixelEliminati(A, B) = 1
                        ' Continue For moves to the next B, so pixels already masked by the
                        ' rectangle skip the border tests.
                        Continue For
                    End If
                End If
                If FlagLarghezzaCropBordo > 0 Then
                    ' For a band of 10, columns 0 to 9 are masked on the left. On the right the
                    ' test A+1 >= BitmapWidth-10 masks from A=629 for BitmapWidth 640.
                    If (A + 1) <= FlagLarghezzaCropBordo Then
                        BitmapNewBk.SetPixel(A, B, rosso)
                        ArrayMaskPixelEliminati(A, B) = 1
                    ElseIf (A + 1) >= (BitmapWidth - FlagLarghezzaCropBordo) Then
                        BitmapNewBk.SetPixel(A, B, rosso)
                        ArrayMaskPixelEliminati(A, B) = 1
                    ElseIf (B + 1) <= FlagLarghezzaCropBordo Then
                        BitmapNewBk.SetPixel(A, B, rosso)
                        ArrayMaskPixelEliminati(A, B) = 1
                    ElseIf (B + 1) >= (BitmapHeight - FlagLarghezzaCropBordo) Then
                        BitmapNewBk.SetPixel(A, B, rosso)
                        ArrayMaskPixelEliminati(A, B) = 1
                    End If
                End If
            Next B
        Next A

        Exit Sub

OperationFailed:
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Rectangle_Crop_Management)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End
    End Sub

    ''' <summary>
    ''' Resets both totals, then sums them only for FlagAnalysisType 1, so type 0 leaves them at
    ''' zero. Rectangles with zero or negative area are left out of both sums. Counts go through Abs
    ''' because a stored -1 marks a single cell.
    ''' </summary>
    Sub OttieniTotaliRettangoliVideataAttiva()

        NumeroLinfocitiMisuratiVideataAttiva = 0
        AreaLinfocitariaTotaleVideataAttiva = 0
        If NumeroRettangoliMisuratiGlob = 0 Then Exit Sub
        Dim A As Integer
        Select Case FlagAnalysisType
            Case 0 'cellule isolate

            Case 1 'cells in matrix
                For A = 1 To NumeroRettangoliMisuratiGlob
                    If Sign(TotalAreaGlob(A)) = 1 Then
                        NumeroLinfocitiMisuratiVideataAttiva = NumeroLinfocitiMisuratiVideataAttiva + Abs(ArrayNumeroLinfocitiRettangoloGlob(A))
                        AreaLinfocitariaTotaleVideataAttiva = AreaLinfocitariaTotaleVideataAttiva + TotalAreaGlob(A)
                    End If
                Next A

        End Select

    End Sub
    ''' <summary>
    ''' The file holds a common header, then the total area and count (absent when the header
    ''' version is 0), then the rectangle count. Each record starts with a cell count; only records
    ''' with -1 also carry a centroid before the corners and the area. The function value is set to
    ''' 0 and not changed afterwards.
    ''' </summary>
    Function CaricaFileAreeLinfocitarie(FlagAnalysisTypeLoc As Integer) As Byte

        Dim e As Integer
        Dim xd1, yd1, xd2, yd2, xc, yc As Integer
        Dim TotIndividuallyArea As Double
        Dim FreeF As Integer

        CaricaFileAreeLinfocitarie = 0
        ' A missing file leaves all globals as they were.
        If Not FileExists(NomeFileAreaLinfocitaria) Then Exit Function

        On Error GoTo BadFile

        FreeF = FreeFile()

        FileOpen(FreeF, NomeFileAreaLinfocitaria, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        Call ReadFileCommonHeader(FreeF)

        If NumeroVersioneCommonHeader = 0 Then
            AreaLinfocitariaTotaleVideataAttiva = 0
            NumeroLinfocitiMisuratiVideataAttiva = 0
        Else
            FileGet(FreeF, AreaLinfocitariaTotaleVideataAttiva)
            FileGet(FreeF, NumeroLinfocitiMisuratiVideataAttiva)
        End If

        FileGet(FreeF, NumeroRettangoliMisuratiGlob)

        If NumeroRettangoliMisuratiGlob = 0 Then
            GoTo chiudi
        End If

        For e = 1 To NumeroRettangoliMisuratiGlob
            FileGet(FreeF, ArrayNumeroLinfocitiRettangoloGlob(e))
            If ArrayNumeroLinfocitiRettangoloGlob(e) = -1 Then
                FileGet(FreeF, xc)
                FileGet(FreeF, yc)
                FileGet(FreeF, xd1)
                FileGet(FreeF, yd1)
                FileGet(FreeF, xd2)
                FileGet(FreeF, yd2)
                FileGet(FreeF, TotIndividuallyArea)
            Else
                xc = 0
                yc = 0
                FileGet(FreeF, xd1)
                FileGet(FreeF, yd1)
                FileGet(FreeF, xd2)
                FileGet(FreeF, yd2)
                FileGet(FreeF, TotIndividuallyArea)
            End If

            'Compatibility Old Version
            If LarghezzaImmagineRidimensionata <> LarghezzaImmagineOriginale Then
                xc = CInt(xc / LarghezzaImmagineOriginale * LarghezzaImmagineRidimensionata)
                yc = CInt(yc / LarghezzaImmagineOriginale * LarghezzaImmagineRidimensionata)
                xd1 = CInt(xd1 / LarghezzaImmagineOriginale * LarghezzaImmagineRidimensionata)
                yd1 = CInt(yd1 / LarghezzaImmagineOriginale * LarghezzaImmagineRidimensionata)
                xd2 = CInt(xd2 / LarghezzaImmagineOriginale * LarghezzaImmagineRidimensionata)
                yd2 = CInt(yd2 / LarghezzaImmagineOriginale * LarghezzaImmagineRidimensionata)
            End If

            ArrayCentroideXGlob(e) = xc
            ArrayCentroideYGlob(e) = yc
            ArrayX1Glob(e) = xd1
            ArrayY1Glob(e) = yd1
            ArrayX2Glob(e) = xd2
            ArrayY2Glob(e) = yd2
            TotalAreaGlob(e) = TotIndividuallyArea
        Next e

' An empty file jumps here, so the rectangle arrays keep their previous contents but the count of
' 0 hides them.
chiudi:
        FileClose(FreeF)

        ' A version-0 file is rewritten at once through SalvaFileAreeLinfocitarie, which writes
        ' the header and the totals block before the rectangles.
        If NumeroVersioneCommonHeader = 0 Then
            Call SalvaFileAreeLinfocitarie(1)
        End If

        Exit Function

' Any read error sets the rectangle count to zero and deletes the file through OnlyKill.
BadFile:
        NumeroRettangoliMisuratiGlob = 0
        Call OnlyKill(1, NomeFileAreaLinfocitaria)
    End Function

    ''' <summary>
    ''' Writes fields in exactly the order CaricaFileAreeLinfocitarie reads them, converting back to
    ''' original width. For example, 250 / 1000 * 2000 saves as 500. When the total area is not
    ''' positive, zeros are written in place of the totals.
    ''' </summary>
    Sub SalvaFileAreeLinfocitarie(FlagAnalysisTypeLoc As Integer)
        Dim e As Integer
        Dim WxCentroideX, WxCentroideY As Integer
        Dim WVxd1, WVyd1, WVxd2, WVyd2 As Integer
        Dim AreaLinfocitariaTotaleVideataAttivaLocal As Double = 0
        Dim NumeroLinfocitiMisuratiVideataAttivaLocal As Integer = 0
        Dim FreeF As Integer

        FreeF = FreeFile()

        FileOpen(FreeF, NomeFileAreaLinfocitaria, OpenMode.Binary, OpenAccess.Write)

        Call WriteFileCommonHeader(FreeF)

        'Scrittura dei dati sulle misure
        If AreaLinfocitariaTotaleVideataAttiva > 0 Then
            FilePut(FreeF, AreaLinfocitariaTotaleVideataAttiva)
            FilePut(FreeF, NumeroLinfocitiMisuratiVideataAttiva)
        Else
            FilePut(FreeF, AreaLinfocitariaTotaleVideataAttivaLocal)
            FilePut(FreeF, NumeroLinfocitiMisuratiVideataAttivaLocal)
        End If

        ' The count is written on both paths; a count of 0 ends the file with no records.
        If NumeroRettangoliMisuratiGlob = 0 Then
            FilePut(FreeF, NumeroRettangoliMisuratiGlob)
            GoTo chiudi
        End If

        FilePut(FreeF, NumeroRettangoliMisuratiGlob)
        For e = 1 To NumeroRettangoliMisuratiGlob
            FilePut(FreeF, ArrayNumeroLinfocitiRettangoloGlob(e))
            WxCentroideX = ArrayCentroideXGlob(e)
            WxCentroideY = ArrayCentroideYGlob(e)
            WVxd1 = ArrayX1Glob(e)
            WVyd1 = ArrayY1Glob(e)
            WVxd2 = ArrayX2Glob(e)
            WVyd2 = ArrayY2Glob(e)
            'Compatibility old version
            If LarghezzaImmagineRidimensionata <> LarghezzaImmagineOriginale Then
                WxCentroideX = CInt(WxCentroideX / LarghezzaImmagineRidimensionata * LarghezzaImmagineOriginale)
                WxCentroideY = CInt(WxCentroideY / LarghezzaImmagineRidimensionata * LarghezzaImmagineOriginale)
                WVxd1 = CInt(WVxd1 / LarghezzaImmagineRidimensionata * LarghezzaImmagineOriginale)
                WVyd1 = CInt(WVyd1 / LarghezzaImmagineRidimensionata * LarghezzaImmagineOriginale)
                WVxd2 = CInt(WVxd2 / LarghezzaImmagineRidimensionata * LarghezzaImmagineOriginale)
                WVyd2 = CInt(WVyd2 / LarghezzaImmagineRidimensionata * LarghezzaImmagineOriginale)
            End If
            ' The centroid is written only for -1 records, matching the branch the loader takes.
            If ArrayNumeroLinfocitiRettangoloGlob(e) = -1 Then
                FilePut(FreeF, WxCentroideX)
                FilePut(FreeF, WxCentroideY)
                FilePut(FreeF, WVxd1)
                FilePut(FreeF, WVyd1)
                FilePut(FreeF, WVxd2)
                FilePut(FreeF, WVyd2)
                FilePut(FreeF, TotalAreaGlob(e))
            Else
                FilePut(FreeF, WVxd1)
                FilePut(FreeF, WVyd1)
                FilePut(FreeF, WVxd2)
                FilePut(FreeF, WVyd2)
                FilePut(FreeF, TotalAreaGlob(e))
            End If
        Next e
chiudi:
        Call FileClose(FreeF)
    End Sub

    ''' <summary>
    ''' Picks a border colour that contrasts with the mask colour. Any mask colour not listed leaves
    ''' ColoreBordoRettangoli unchanged.
    ''' </summary>
    Sub SettaColoreBordoRettangoli()

        Select Case ColoreAreeMyMASK
            Case System.Drawing.Color.Red
                ColoreBordoRettangoli = System.Drawing.Color.Blue
            Case System.Drawing.Color.Green
                ColoreBordoRettangoli = System.Drawing.Color.Red
            Case System.Drawing.Color.Blue
                ColoreBordoRettangoli = System.Drawing.Color.Red
            Case System.Drawing.Color.Yellow
                ColoreBordoRettangoli = System.Drawing.Color.Blue
        End Select

    End Sub
    ''' <summary>
    ''' If the mask colour matches none of these cases, the default empty Color is returned.
    ''' </summary>
    Function ImpostaColoreLinfocitiTrovati() As System.Drawing.Color
        Dim MyRet As System.Drawing.Color

        Select Case ColoreAreeMyMASK
            Case System.Drawing.Color.Blue
                MyRet = System.Drawing.Color.DarkRed
            Case System.Drawing.Color.Green
                MyRet = System.Drawing.Color.DarkRed
            Case RossoScuro
                MyRet = System.Drawing.Color.DarkGreen
        End Select


        Return MyRet
    End Function
    ''' <summary>
    ''' Each segment counts its inclusive pixel run, so 10 to 14 adds 5 and an end below the start
    ''' adds nothing. Each region's count is converted to area with PixelX*PixelY, and all regions 1
    ''' to NumReg are summed.
    ''' </summary>
    Function OttieniAreaTotaleLinfocitiIdentificati() As Double

        Dim Regione, Segmento, e As Integer
        Dim sStart, sEnd As UShort
        Dim AreaPixels As UInteger = 0
        Dim AreaTotaleLinfocitiIdentificatiLoc As Double = 0

        'Area totale originali per cell coun to compare result
        For Regione = 1 To NumReg
            AreaPixels = 0
            For Segmento = 1 To NumSeg(Regione)
                sStart = PrimoSg(Regione, Segmento)
                sEnd = UltimoSg(Regione, Segmento)
                For e = sStart To sEnd
                    AreaPixels = AreaPixels + 1
                Next e
            Next Segmento
            AreaTotaleLinfocitiIdentificatiLoc = AreaTotaleLinfocitiIdentificatiLoc + (AreaPixels * PixelX * PixelY)
        Next Regione

        Return (AreaTotaleLinfocitiIdentificatiLoc)
    End Function

    ''' <summary>
    ''' Only the first rectangle containing the point, edges included, is considered. The function
    ''' returns as soon as its prompt is answered. The result is True only when the user confirmed
    ''' and the rectangle was removed. On a runtime error it beeps and returns the flag as it stood.
    ''' </summary>
    Function SelezionaRettangoloDaCancellare(XLoc As Integer, YLoc As Integer) As Boolean

        On Error GoTo BadFind

        Dim Msg As String
        Dim AreaPerCell As Double, f As String, NumeroLoc As Integer, G As String
        Dim IndiceRettangolo, IndiceSposta As Integer
        Dim Errore As Boolean = False
        Dim RettangoloTrovatoNum As Integer = 0

        For IndiceRettangolo = 1 To NumeroRettangoliMisuratiGlob
            If XLoc >= ArrayX1Glob(IndiceRettangolo) And
                        XLoc <= ArrayX2Glob(IndiceRettangolo) And
                        YLoc >= ArrayY1Glob(IndiceRettangolo) And
                        YLoc <= ArrayY2Glob(IndiceRettangolo) Then

                NumeroLoc = Abs(ArrayNumeroLinfocitiRettangoloGlob(IndiceRettangolo))

                'Gestione errore dovuta ad area
                If Sign(TotalAreaGlob(IndiceRettangolo)) = 1 Then
                    ' For example, an area of 300 over 3 cells reports 100 per cell.
                    AreaPerCell = TotalAreaGlob(IndiceRettangolo) / NumeroLoc
                    f = "No." & Str(NumeroLoc) & " LYMPHOCYTE" & UCase(Plural(NumeroLoc))
                    G = "AVERAGE LYMPHOCYTIC AREA = " & Str(CSng(AreaPerCell)) & " " & MicronChar & PotenzaChar
                    If ArrayNumeroLinfocitiRettangoloGlob(IndiceRettangolo) = -1 Then
                        Msg = "DO YOU WANT TO ERASE SELECTED CELL?"
                    Else
                        Msg = "DO YOU WANT TO ERASE SELECTED RECTANGLE?"
                    End If
                    MsgFormMessage = f & vbLf & vbLf & G & vbLf & vbLf & Msg
                Else
                    f = "WARNING: CELL AREA IS OUT OF RANGE"
                    Msg = "DO YOU WANT TO ERASE SELECTED RECTANGLE?"
                    MsgFormMessage = f & vbLf & vbLf & Msg
                End If
                ButtonsFormMessage = 11
                ' Mode 1 shows the form modally, so ResponseFormMessage is read only after the
                ' user has closed it.
                Call ApriFormMessage(1)
                If ResponseFormMessage = 1 Then
                    RettangoloTrovatoNum = IndiceRettangolo
                    'Spostamento elementi per coprire l'area dell'anello cancellato

                    If RettangoloTrovatoNum < NumeroRettangoliMisuratiGlob Then
                        ' Later entries shift down one slot. Removing entry 2 of 5 moves 3, 4 and
                        ' 5 into 2, 3 and 4; slot 5 keeps a stale copy, but the count drops to 4.
                        For IndiceSposta = RettangoloTrovatoNum To NumeroRettangoliMisuratiGlob - 1
                            ArrayNumeroLinfocitiRettangoloGlob(IndiceSposta) = ArrayNumeroLinfocitiRettangoloGlob(IndiceSposta + 1)
                            ArrayCentroideXGlob(IndiceSposta) = ArrayCentroideXGlob(IndiceSposta + 1)
                            ArrayCentroideYGlob(IndiceSposta) = ArrayCentroideYGlob(IndiceSposta + 1)
                            ArrayX1Glob(IndiceSposta) = ArrayX1Glob(IndiceSposta + 1)
                            ArrayY1Glob(IndiceSposta) = ArrayY1Glob(IndiceSposta + 1)
                            ArrayX2Glob(IndiceSposta) = ArrayX2Glob(IndiceSposta + 1)
                            ArrayY2Glob(IndiceSposta) = ArrayY2Glob(IndiceSposta + 1)
                            TotalAreaGlob(IndiceSposta) = TotalAreaGlob(IndiceSposta + 1)
                        Next IndiceSposta
                    Else

                    End If
                    NumeroRettangoliMisuratiGlob = NumeroRettangoliMisuratiGlob - 1
                    ' The totals are recomputed from what is left before the file is saved with
                    ' them. When no rectangles remain, the file is deleted instead of being
                    ' rewritten empty.
                    Call OttieniTotaliRettangoliVideataAttiva()
                    If NumeroRettangoliMisuratiGlob = 0 Then
                        Call OnlyKill(1, NomeFileAreaLinfocitaria)
                    Else
                        Call SalvaFileAreeLinfocitarie(FlagAnalysisType)
                    End If
                    Errore = True
                End If


                Return (Errore)
            End If
        Next IndiceRettangolo

        Return (Errore)

BadFind:
        Beep()
        Return (Errore)

    End Function
    ''' <summary>
    ''' Does nothing while a modeless message is flagged as showing. Type 1 blocks until the form
    ''' closes. Type 2 returns immediately and sets the flag, which only ChiudiFormMessage clears.
    ''' Any other type creates the form without showing it.
    ''' </summary>
    Sub ApriFormMessage(ShowType As Byte)

        If FlagMessaggioProcessingInCorso Then Exit Sub
        FormMessageGlobal = New FormMessageNew()

        Select Case ShowType
            Case 1
                FormMessageGlobal.ShowDialog()
            Case 2
                FlagMessaggioProcessingInCorso = True
                FormMessageGlobal.Show()
        End Select

    End Sub
    ''' <summary>
    ''' The flag is cleared before anything that can fail, so later ApriFormMessage calls work even
    ''' if closing raises an error. Those errors are ignored by Resume Next. DoEvents processes
    ''' pending window messages so the close is handled before returning.
    ''' </summary>
    Sub ChiudiFormMessage()
        On Error Resume Next

        FlagMessaggioProcessingInCorso = False
        If FormMessageGlobal Is Nothing Then
            Exit Sub
        End If
        FormMessageGlobal.Close()
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Module
