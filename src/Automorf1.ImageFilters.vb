' Works on the shared per-channel colour matrices (MatriceOriginaleRed, Green and Blue). It shifts
' their levels, finds a white point and white-balances them, convolves them with the global
' Kernel, resizes bitmaps, chooses UI colour palettes and loads the folder settings file.
' TrovaCorrezioneBiancoMax fills the CorrezioneBianco values from the brightest patch.
' EseguiBilanciamentoBianco always first rebuilds the working matrices from the Memoria copies, so
' any filter applied before it is lost, while ApplicaKernel and SharpenNew edit the working
' matrices in place. Call order therefore decides which edits survive. With Option Compare Text,
' the string equality tests in this file ignore case.
Option Compare Text
Option Strict Off

Imports System.Drawing.Imaging
Imports System.IO

Partial Module Automorf1


    ''' <summary>
    ''' Shifts all three channels down by one common amount so the darkest value across channels
    ''' lands at 15. It does this only when the brightest value leaves no headroom below 255 and the
    ''' darkest value is at least 16; otherwise it returns without touching the matrices. A first
    ''' pass over the working matrices finds per-channel minima and maxima, and a second pass
    ''' subtracts.
    ''' </summary>
    Private Sub RimappaInBassoMatriciColore(ByVal WidthLoc As Integer, ByVal HeightLoc As Integer)
        Dim BLoc, HLoc As Integer, RLoc, VLoc, BuLoc As Integer
        Dim OffsetRLoc, OffsetVLoc, OffsetBLoc As Integer

        OffsetRLoc = 0
        OffsetVLoc = 0
        OffsetBLoc = 0

        ' 1000 is above any 0–255 value, so the first pixel replaces it. With zero width or height
        ' the sentinels survive, OffsetVLoc becomes 255 and the method exits.
        Dim MinRLoc As Integer = 1000
        Dim MinVLoc As Integer = 1000
        Dim MinBLoc As Integer = 1000

        Dim MaxRLoc As Integer = 0
        Dim MaxVLoc As Integer = 0
        Dim MaxBLoc As Integer = 0


        For BLoc = 0 To WidthLoc - 1
            For HLoc = 0 To HeightLoc - 1

                RLoc = MatriceOriginaleRed(BLoc, HLoc)
                VLoc = MatriceOriginaleGreen(BLoc, HLoc)
                BuLoc = MatriceOriginaleBlue(BLoc, HLoc)

                If RLoc < MinRLoc Then
                    MinRLoc = RLoc
                End If
                If VLoc < MinVLoc Then
                    MinVLoc = VLoc
                End If
                If BuLoc < MinBLoc Then
                    MinBLoc = BuLoc
                End If

                If RLoc > MaxRLoc Then
                    MaxRLoc = RLoc
                End If
                If VLoc > MaxVLoc Then
                    MaxVLoc = VLoc
                End If
                If BuLoc > MaxBLoc Then
                    MaxBLoc = BuLoc
                End If

            Next HLoc
        Next BLoc

        ' Despite the names, all three tests write OffsetRLoc, which ends up holding the smallest
        ' minimum over the three channels. Ties assign the same value, so the order of the tests
        ' does not matter.
        If MinRLoc <= MinVLoc And MinRLoc <= MinBLoc Then
            OffsetRLoc = MinRLoc
        End If
        If MinVLoc <= MinRLoc And MinVLoc <= MinBLoc Then
            OffsetRLoc = MinVLoc
        End If
        If MinBLoc <= MinRLoc And MinBLoc <= MinVLoc Then
            OffsetRLoc = MinBLoc
        End If

        ' OffsetVLoc likewise ends as 255 minus the largest maximum across channels, that is, the
        ' headroom left above the brightest value.
        If MaxRLoc >= MaxVLoc And MaxRLoc >= MaxBLoc Then
            OffsetVLoc = 255 - MaxRLoc
        End If
        If MaxVLoc >= MaxRLoc And MaxVLoc >= MaxBLoc Then
            OffsetVLoc = 255 - MaxVLoc
        End If
        If MaxBLoc >= MaxRLoc And MaxBLoc >= MaxVLoc Then
            OffsetVLoc = 255 - MaxBLoc
        End If

        ' Example: minima 40, 60 and 50 with a maximum of 255 give OffsetRLoc 40, OffsetVLoc 0 and
        ' OffsetBLoc 25, so a value of 40 becomes 15 and 255 becomes 230. Any headroom above zero,
        ' or a darkest value below 16, leaves the image as it is.
        If OffsetVLoc > 0 Then
            Exit Sub
        ElseIf OffsetVLoc = 0 Then
            If OffsetRLoc < 16 Then
                Exit Sub
            Else
                OffsetBLoc = OffsetRLoc - 15
            End If
        End If

        For BLoc = 0 To WidthLoc - 1
            For HLoc = 0 To HeightLoc - 1

                ' Every pixel is at least the global minimum, so subtracting OffsetBLoc (global
                ' minimum minus 15) keeps each result at 15 or more and the Byte conversion stays
                ' in range.
                RLoc = MatriceOriginaleRed(BLoc, HLoc) - OffsetBLoc
                VLoc = MatriceOriginaleGreen(BLoc, HLoc) - OffsetBLoc
                BuLoc = MatriceOriginaleBlue(BLoc, HLoc) - OffsetBLoc

                MatriceOriginaleRed(BLoc, HLoc) = CType(RLoc, Byte)
                MatriceOriginaleGreen(BLoc, HLoc) = CType(VLoc, Byte)
                MatriceOriginaleBlue(BLoc, HLoc) = CType(BuLoc, Byte)

            Next HLoc
        Next BLoc

    End Sub
    ''' <summary>
    ''' Finds the brightest 7x7 patch by summed R+G+B and stores, for each channel, 255 minus the
    ''' value of that patch's centre pixel in the CorrezioneBianco fields.
    ''' </summary>
    Public Sub TrovaCorrezioneBiancoMax(ByVal LarghezzaFormLoc As Short, ByVal AltezzaFormLoc As Short)
        Dim XLoc, YLoc, RLoc, VLoc As Integer
        Dim SommaLoc As UInt32, MaxSommaLoc As UInt32
        Dim NucleoXMaxFoundLoc, NucleoYMaxFoundLoc As Integer
        Dim LatoNucleoBiancoLoc As Integer = 6


        ' The search below reads the working matrices as they are after this call.
        RecuperaDallaMemoriaMatriciOriginali(LarghezzaFormLoc, AltezzaFormLoc)

        MaxSommaLoc = 0
        ' Windows span XLoc to XLoc+6 (seven pixels, because For bounds are inclusive) and start 4
        ' pixels in from each edge. Example: width 100 gives XLoc 4 to 89, so the last column read
        ' is 95. If the width or height is under 15 no window runs, and the centre stays at (0,0).
        For XLoc = 4 To LarghezzaFormLoc - 1 - LatoNucleoBiancoLoc - 4
            For YLoc = 4 To AltezzaFormLoc - 1 - LatoNucleoBiancoLoc - 4
                SommaLoc = 0
                For RLoc = XLoc To XLoc + LatoNucleoBiancoLoc
                    For VLoc = YLoc To YLoc + LatoNucleoBiancoLoc
                        ' The sum covers 49 pixels times three channels, at most 49*765 = 37485,
                        ' so UInt32 cannot overflow.
                        SommaLoc = SommaLoc + MatriceOriginaleRed(RLoc, VLoc) + MatriceOriginaleGreen(RLoc, VLoc) + MatriceOriginaleBlue(RLoc, VLoc)
                    Next VLoc
                Next RLoc

                ' The strict comparison keeps the first window found at the maximum, with columns
                ' in the outer loop and rows in the inner loop.
                If SommaLoc > MaxSommaLoc Then
                    MaxSommaLoc = SommaLoc
                    ' 6/2 = 3, so the recorded point is the window's centre pixel.
                    NucleoXMaxFoundLoc = XLoc + CType((LatoNucleoBiancoLoc / 2), Integer)
                    NucleoYMaxFoundLoc = YLoc + CType((LatoNucleoBiancoLoc / 2), Integer)
                End If

            Next YLoc
        Next XLoc

        ' Example: a centre pixel of (230, 240, 200) gives corrections 25, 15 and 55.
        CorrezioneBiancoRed = 255 - CType(MatriceOriginaleRed(NucleoXMaxFoundLoc, NucleoYMaxFoundLoc), Integer)
        CorrezioneBiancoGreen = 255 - CType(MatriceOriginaleGreen(NucleoXMaxFoundLoc, NucleoYMaxFoundLoc), Integer)
        CorrezioneBiancoBlue = 255 - CType(MatriceOriginaleBlue(NucleoXMaxFoundLoc, NucleoYMaxFoundLoc), Integer)

    End Sub
    ''' <summary>
    ''' Rebuilds the working matrices from the Memoria copies, then stretches each channel by 255
    ''' divided by (255 minus that channel's parameter), clamps at 255 and marks balance data as
    ''' present. Because it always restarts from the stored copies, earlier edits to the working
    ''' matrices are discarded.
    ''' </summary>
    Public Sub EseguiBilanciamentoBianco(ByVal LarghezzaImmagineFormLoc As Short, ByVal AltezzaImmagineFormLoc As Short, ByVal RedBiancoLoc As Integer, ByVal GreenBiancoLoc As Integer, ByVal BlueBiancoLoc As Integer)
        Dim XLoc, YLoc, RLoc, VLoc, BuLoc As Integer
        Dim RisOrfanoLoc As Byte

        Dim fcalcolo As Double
        Dim DiffMassima As Integer
        Dim DiffSoglia As Integer
        Dim DiffBlu As Integer

        DiffMassima = 255 - RedBiancoLoc
        DiffSoglia = 255 - GreenBiancoLoc
        DiffBlu = 255 - BlueBiancoLoc


        For XLoc = 0 To LarghezzaImmagineFormLoc - 1
            For YLoc = 0 To AltezzaImmagineFormLoc - 1

                MatriceOriginaleRed(XLoc, YLoc) = MemoriaMatriceOriginaleRed(XLoc, YLoc)
                MatriceOriginaleGreen(XLoc, YLoc) = MemoriaMatriceOriginaleGreen(XLoc, YLoc)
                MatriceOriginaleBlue(XLoc, YLoc) = MemoriaMatriceOriginaleBlue(XLoc, YLoc)

            Next YLoc
        Next XLoc

        ' -1 in the red parameter alone means restore only: the copy above has already run, and
        ' FlagPresenzaDatiBilanciamentoBianco keeps its previous value.
        If RedBiancoLoc = -1 Then
            Exit Sub
        End If


        For XLoc = 0 To LarghezzaImmagineFormLoc - 1
            For YLoc = 0 To AltezzaImmagineFormLoc - 1

                RLoc = MatriceOriginaleRed(XLoc, YLoc)
                VLoc = MatriceOriginaleGreen(XLoc, YLoc)
                BuLoc = MatriceOriginaleBlue(XLoc, YLoc)

                'RED
                fcalcolo = CType((RLoc * 255), Double) / DiffMassima
                ' Example: a red parameter of 55 makes DiffMassima 200. A red value of 100 gives
                ' 127.5, which Int truncates to 127, while 220 gives 280.5 and is clamped to 255.
                If fcalcolo > 255 Then fcalcolo = 255
                RisOrfanoLoc = CType(Int(fcalcolo), Byte)
                MatriceOriginaleRed(XLoc, YLoc) = RisOrfanoLoc

                'GREEN
                fcalcolo = CType((VLoc * 255), Double) / DiffSoglia
                ' Green and blue use their own divisors, DiffSoglia and DiffBlu, each built from
                ' its own parameter in the same way as red.
                If fcalcolo > 255 Then fcalcolo = 255
                RisOrfanoLoc = CType(Int(fcalcolo), Byte)
                MatriceOriginaleGreen(XLoc, YLoc) = RisOrfanoLoc

                'BLUE
                fcalcolo = CType((BuLoc * 255), Double) / DiffBlu
                If fcalcolo > 255 Then fcalcolo = 255
                RisOrfanoLoc = CType(Int(fcalcolo), Byte)
                MatriceOriginaleBlue(XLoc, YLoc) = RisOrfanoLoc

            Next YLoc
        Next XLoc

        ' Set only on the scaling path; the -1 exit skips it.
        FlagPresenzaDatiBilanciamentoBianco = True

    End Sub
    ''' <summary>
    ''' Convolves each channel with the global Kernel (indexed from 1, RaggioKernel square). It then
    ''' maps that channel's convolution range Min..Max linearly onto
    ''' PixelMinAssoluto..PixelMaxAssoluto and clamps to 0..255. Results go through ImmH first, so a
    ''' channel's convolution reads only unfiltered values of that channel. Only interior pixels are
    ''' rewritten; a border strip keeps its input values.
    ''' </summary>
    Public Sub ApplicaKernel(ByVal LarghezzaImmagineLoc As Short, ByVal AltezzaImmagineLoc As Short)
        ' Primo passo: usare il massimo e minimo trovato
        ' questi lo restituisce a 0-255
        Dim R As Integer, d As Integer, c As Integer
        Dim i, j As Integer
        Dim Max, Min As Single
        Dim D_Max_Min As Single, D_Pixel As Single
        Dim N_My_Max As Single

        Dim ImmH(,) As Single
        Dim Sum As Single
        Dim Da As Integer

        ' Kernel choice 6 goes to SharpenNew instead, which uses a kernel indexed from 0 and plain
        ' clamping without min-max rescaling.
        If FlagKernel = 6 Then
            SharpenNew(LarghezzaImmagineLoc, AltezzaImmagineLoc)
            Exit Sub
        End If

        ReDim ImmH(LarghezzaImmagineLoc, AltezzaImmagineLoc)
        ' Da places the result on the window centre: RaggioKernel 3 gives Int(1.5)+1 = 2, and the
        ' window R+1..R+3 has its centre at R+2.
        Da = Int(RaggioKernel / 2) + 1

        ' DoEvents lets the wait cursor appear before the long loops; the default cursor is
        ' restored at the end.
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ' Eseguo lo sharpening per RED
        Min = 100000000.0!
        ' The ±1e8 sentinels are replaced by the first sum.
        Max = -Min
        For R = 0 To LarghezzaImmagineLoc - RaggioKernel
            For d = 0 To AltezzaImmagineLoc - RaggioKernel
                Sum = 0.0!
                For i = 1 To RaggioKernel
                    For j = 1 To RaggioKernel
                        Sum = Sum + MatriceOriginaleRed(R + i, d + j) * Kernel(i, j)
                    Next j
                Next i
                ' DimH contiene il risultato della conv.
                ImmH(R + Da, d + Da) = Sum
                If Sum < Min Then Min = Sum
                If Sum > Max Then Max = Sum
            Next d
        Next R

        ' Restituisce il risultato a 0..255

        D_Max_Min = Max - Min
        ' D_Pixel and N_My_Max build c = (v*D_Pixel + N_My_Max)/D_Max_Min, which sends Min to
        ' PixelMinAssoluto and Max to PixelMaxAssoluto. Example: Min -100, Max 300 and target
        ' 0..255 give, for v = 100, (25500 + 25500)/400 = 127.5, which CType rounds to even, 128.
        D_Pixel = PixelMaxAssoluto - PixelMinAssoluto
        N_My_Max = Max * PixelMinAssoluto - Min * PixelMaxAssoluto
        ' A flat convolution, where Max equals Min, would divide by zero, so that channel is left
        ' unchanged.
        If D_Max_Min <> 0 Then
            For R = 0 To LarghezzaImmagineLoc - RaggioKernel
                For d = 0 To AltezzaImmagineLoc - RaggioKernel
                    c = CType((ImmH(R + Da, d + Da) * D_Pixel + N_My_Max) / D_Max_Min, Integer)
                    If c < 0 Then c = 0
                    If c > 255 Then c = 255
                    MatriceOriginaleRed(R + Da, d + Da) = CType(c, Byte)
                Next d
            Next R
        End If


        ' Eseguo lo sharpening per GREEN
        Min = 100000000.0!
        Max = -Min
        ' The green pass repeats the red steps. Reusing ImmH is fine because red has already been
        ' written back.
        For R = 0 To LarghezzaImmagineLoc - RaggioKernel
            For d = 0 To AltezzaImmagineLoc - RaggioKernel
                Sum = 0.0!
                For i = 1 To RaggioKernel
                    For j = 1 To RaggioKernel
                        Sum = Sum + MatriceOriginaleGreen(R + i, d + j) * Kernel(i, j)
                    Next j
                Next i
                ' DimH contiene il risultato della conv.
                ImmH(R + Da, d + Da) = Sum
                If Sum < Min Then Min = Sum
                If Sum > Max Then Max = Sum
            Next d
        Next R

        ' Restituisce il risultato a 0..255
        D_Max_Min = Max - Min
        D_Pixel = PixelMaxAssoluto - PixelMinAssoluto
        N_My_Max = Max * PixelMinAssoluto - Min * PixelMaxAssoluto
        If D_Max_Min <> 0 Then
            For R = 0 To LarghezzaImmagineLoc - RaggioKernel
                For d = 0 To AltezzaImmagineLoc - RaggioKernel
                    c = CType((ImmH(R + Da, d + Da) * D_Pixel + N_My_Max) / D_Max_Min, Integer)
                    If c < 0 Then c = 0
                    If c > 255 Then c = 255
                    MatriceOriginaleGreen(R + Da, d + Da) = CType(c, Byte)
                Next d
            Next R
        End If

        ' Eseguo lo sharpening per BLUE
        Min = 100000000.0!
        Max = -Min
        For R = 0 To LarghezzaImmagineLoc - RaggioKernel
            For d = 0 To AltezzaImmagineLoc - RaggioKernel
                Sum = 0.0!
                For i = 1 To RaggioKernel
                    For j = 1 To RaggioKernel
                        Sum = Sum + MatriceOriginaleBlue(R + i, d + j) * Kernel(i, j)
                    Next j
                Next i
                ' DimH contiene il risultato della conv.
                ImmH(R + Da, d + Da) = Sum
                If Sum < Min Then Min = Sum
                If Sum > Max Then Max = Sum
            Next d
        Next R

        ' Restituisce il risultato a 0..255
        D_Max_Min = Max - Min
        D_Pixel = PixelMaxAssoluto - PixelMinAssoluto
        N_My_Max = Max * PixelMinAssoluto - Min * PixelMaxAssoluto
        ' The blue write-back follows the same mapping and flat-range skip as red and green.
        If D_Max_Min <> 0 Then
            For R = 0 To LarghezzaImmagineLoc - RaggioKernel
                For d = 0 To AltezzaImmagineLoc - RaggioKernel
                    c = CType((ImmH(R + Da, d + Da) * D_Pixel + N_My_Max) / D_Max_Min, Integer)
                    If c < 0 Then c = 0
                    If c > 255 Then c = 255
                    MatriceOriginaleBlue(R + Da, d + Da) = CType(c, Byte)
                Next d
            Next R
        End If

        Cursor.Current = Cursors.Default
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Convolves a RaggioKernel-square window with Kernel indexed from 0 and clamps each channel to
    ''' 0..255 with no rescaling. The result is stored at the window's top-left pixel (W,H), not its
    ''' centre. All results go to dBMap before any are copied back, so every window reads unfiltered
    ''' pixels.
    ''' </summary>
    Public Sub SharpenNew(ByVal LarghezzaImmagineLoc As Integer, ByVal AltezzaImmagineLoc As Integer)
        ' Questa è la sub che esegue lo Sharpening su ogni pixel dell'intera immagine.
        ' Il procedimento è quello di aggiungere al colore del centro del
        ' nucleo interessato una percentuale del colore del punto che sta
        ' intorno al centro.
        ' Dunque il colore finale del pixel è la l'esatta combinazione pesata
        ' del colore del pixel centrale e quelli dei punti ad esso adiacenti
        Dim MyColor As Color
        Dim dBMap(,) As Color
        Dim Incutaneo As Integer    ' Usata per calcolare il bordo necessario
        Dim W, H As Integer

        ReDim dBMap(LarghezzaImmagineLoc, AltezzaImmagineLoc)

        ' Incutaneo is the last kernel index: RaggioKernel 3 gives 2, so the window covers W to
        ' W+2.
        Incutaneo = RaggioKernel - 1

        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ' dBMap is dimensioned with upper bounds equal to the width and height, so every window
        ' start in these loops has a slot.
        For W = 0 To LarghezzaImmagineLoc - Incutaneo
            For H = 0 To AltezzaImmagineLoc - Incutaneo

                ' Inizializza le variabili temporanee a 0
                ' Le variabili Red, Green, Blue servono per varare
                ' opportunamente la luminosità alla fine dell'operazione
                ' Bisogna infatti semplicemente sommare per tutti e tre i
                ' colori primari il valore moltiplicato per il kernel
                ' e poi alla fine fare un riproporzionamento a 0-255

                Dim Rlocale, Glocale, Blocale As Integer
                ' The explicit reset is needed because a VB local declared inside a loop body
                ' keeps its value from the previous iteration.
                Rlocale = 0
                Glocale = 0
                Blocale = 0

                Dim R, G, B As Single
                Dim i, j As Integer
                For i = 0 To Incutaneo
                    For j = 0 To Incutaneo
                        R = MatriceOriginaleRed(W + i, H + j)
                        G = MatriceOriginaleGreen(W + i, H + j)
                        B = MatriceOriginaleBlue(W + i, H + j)

                        ' CType to Integer rounds after each term (banker's rounding: 0.5 goes to
                        ' 0, 1.5 to 2), so rounding error builds up term by term rather than once
                        ' per pixel.
                        Rlocale = CType(Rlocale + Kernel(i, j) * R, Integer)
                        Glocale = CType(Glocale + Kernel(i, j) * G, Integer)
                        Blocale = CType(Blocale + Kernel(i, j) * B, Integer)

                    Next j
                Next i

                ' E' necessario controllare di non aver sfornato colori inesistenti....
                If Rlocale < 0 Then Rlocale = 0
                If Glocale < 0 Then Glocale = 0
                If Blocale < 0 Then Blocale = 0

                If Rlocale > 255 Then Rlocale = 255
                If Glocale > 255 Then Glocale = 255
                If Blocale > 255 Then Blocale = 255

                ' Resituisce il colore che verrà poi usato come colore
                ' del pixel finale nell'immagine
                MyColor = Color.FromArgb(Rlocale, Glocale, Blocale)
                ' FromArgb with three arguments gives full alpha; only R, G and B are read back
                ' below.
                dBMap(W, H) = MyColor

            Next H
        Next W

        ' For RaggioKernel 2 or more, Math.Min picks Width-Incutaneo, the same range filled above;
        ' RaggioKernel 1 (Incutaneo 0) limits the range to Width-1. Example: width 100 with
        ' RaggioKernel 3 copies columns 0 to 98, and column 99 keeps its value.
        For W = 0 To Math.Min(LarghezzaImmagineLoc - 1, LarghezzaImmagineLoc - Incutaneo)
            For H = 0 To Math.Min(AltezzaImmagineLoc - 1, AltezzaImmagineLoc - Incutaneo)
                MatriceOriginaleRed(W, H) = dBMap(W, H).R
                MatriceOriginaleGreen(W, H) = dBMap(W, H).G
                MatriceOriginaleBlue(W, H) = dBMap(W, H).B
            Next H
        Next W

        Cursor.Current = Cursors.Default
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Returns a new bitmap scaled by a percentage through GDI+ DrawImage and writes the scaled
    ''' width to the shared LarghezzaImmagineRidimensionata. The first time the flag allows it, the
    ''' call also rescales the PixelX and PixelY calibration.
    ''' </summary>
    Public Function RidimensionaBitmap(ByVal InputBitmap As Bitmap, ByVal PercentualeRidimensionamentoLoc As Double) As Bitmap
        Dim WidthBitmapLoc, HeightBitmapLoc As Integer
        Dim HeightRidimensionataLoc As Integer

        HeightBitmapLoc = InputBitmap.Height
        WidthBitmapLoc = InputBitmap.Width

        ' Int truncates: 1000x750 at 40 percent gives 400x300, and 33.3 percent of 1000 gives 333.
        HeightRidimensionataLoc = CType(Int(HeightBitmapLoc * PercentualeRidimensionamentoLoc / 100), Integer)
        LarghezzaImmagineRidimensionata = CType(Int(WidthBitmapLoc * PercentualeRidimensionamentoLoc / 100), Integer)

        Dim img As Image = CType(InputBitmap, Image)
        Dim bmp As New Bitmap(CType(LarghezzaImmagineRidimensionata, Integer), CType(HeightRidimensionataLoc, Integer))
        Dim g As Graphics = Graphics.FromImage(bmp)

        g.DrawImage(img, New Rectangle(0, 0, LarghezzaImmagineRidimensionata, HeightRidimensionataLoc), 0, 0, _
            WidthBitmapLoc, HeightBitmapLoc, GraphicsUnit.Pixel)

        ' The Graphics object is released here; bmp goes back to the caller.
        g.Dispose()

        ' The calibration is divided by percent/100, so PixelX 2 at 40 percent becomes 5. Setting
        ' the flag keeps later calls from compounding the scale while it stays True.
        If FlagInibisciRidimensionamentoCalibrazione = False Then
            PixelX = CType(((PixelX * 100) / PercentualeRidimensionamentoLoc), Double)
            PixelY = CType(((PixelY * 100) / PercentualeRidimensionamentoLoc), Double)
            FlagInibisciRidimensionamentoCalibrazione = True
        End If

        Return bmp

    End Function
    ''' <summary>
    ''' FlagIlluminazione picks the Light (1) or Dark (2) palette, and SendingForm picks variant 1
    ''' or 2 within it. Command and label backgrounds always follow the form background. Any other
    ''' value of either parameter leaves the colour globals as they were.
    ''' </summary>
    Public Sub ImpostaColoriAttivi(ByVal SendingForm As Byte)

        Select Case FlagIlluminazione
            Case 1 'GiornoLight1
                Select Case SendingForm
                    Case 1 'GiornoLight1
                        ColoreComuneSfondoForms = BackFormLight1
                        ColoreSfondoComandi = ColoreComuneSfondoForms
                        ColoreCaratteriComandi = ForeColorLight1
                        ColoreSfondoLabels = ColoreComuneSfondoForms
                        ColoreCaratteriLabels = ForeColorLight1
                    Case 2 'GiornoLight2
                        ColoreComuneSfondoForms = BackFormLight2
                        ColoreSfondoComandi = ColoreComuneSfondoForms
                        ColoreCaratteriComandi = ForeColorLight2
                        ColoreSfondoLabels = ColoreComuneSfondoForms
                        ColoreCaratteriLabels = ForeColorLight2
                End Select
            Case 2  'GiornoDark1
                Select Case SendingForm
                    Case 1  'GiornoDark1
                        ColoreComuneSfondoForms = BackFormDark1
                        ColoreSfondoComandi = ColoreComuneSfondoForms
                        ColoreCaratteriComandi = ForeColorDark1
                        ColoreSfondoLabels = ColoreComuneSfondoForms
                        ColoreCaratteriLabels = ForeColorDark1
                    Case 2  'GiornoDark2
                        ColoreComuneSfondoForms = BackFormDark2
                        ColoreSfondoComandi = ColoreComuneSfondoForms
                        ColoreCaratteriComandi = ForeColorDark2
                        ColoreSfondoLabels = ColoreComuneSfondoForms
                        ColoreCaratteriLabels = ForeColorDark2
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Syncs the two mutually exclusive menu check marks with FlagIlluminazione, then loads palette
    ''' variant 1 and calls the main form's SettaColoriFormAutomorf. The palette is set first, so
    ''' the colour globals already hold variant 1 when that call runs. A flag value other than 1 or
    ''' 2 leaves the menus untouched but still reapplies the colours.
    ''' </summary>
    Public Sub ResetLightAutomorf()

        Select Case FlagIlluminazione
            Case 1 'GiornoLight
                My.Forms.AutoMorf.MenuItem170.Checked = True
                My.Forms.AutoMorf.MenuItem171.Checked = False
            Case 2  'GiornoDark
                My.Forms.AutoMorf.MenuItem170.Checked = False
                My.Forms.AutoMorf.MenuItem171.Checked = True
        End Select

        ImpostaColoriAttivi(1)
        My.Forms.AutoMorf.SettaColoriFormAutomorf()

    End Sub
    ''' <summary>
    ''' Loads sixteen encoded settings from the file under PathSetupMyProgram: eight folder paths,
    ''' then eight folder names. On first run it creates the file with empty paths and default
    ''' names. Each path loses a trailing backslash. The results, images, images-in-capture and
    ''' captured-images paths fall back to PathRadiceDatiMyProgram plus their name when they are set
    ''' but their folder is missing, and any fallback triggers SalvaPathFile.
    ''' </summary>
    Public Sub CaricaPathFile()
        Dim DatoInLetturaStr, DatoInScritturaStr As String
        Dim DescrittoreFile As Integer
        Dim FlagSistema As Byte
        Dim NomeTmpString As String

        ' HF is a shared field; every entry passes through its EncodeData2 or DecodeData2.
        HF = New clsCompression2
        FlagSistema = 0

        NomeTmpString = PathSetupMyProgram & "\" & NomeFilePath
        ' One file number serves both opens because the creation branch closes the file before the
        ' read.
        DescrittoreFile = FreeFile()

        ' *** Creazione primo programma ***
        If FileExists(NomeTmpString) = False Then

            ' Apertura dello strumento
            FileOpen(DescrittoreFile, NomeTmpString, OpenMode.Binary, OpenAccess.Write)

            ' Scrittura intestazione
            WriteFileCommonHeader(DescrittoreFile)

            ' Salva il primo valore vuoto
            DatoInLetturaStr = ""
            ' The empty string is encoded once and written for entries 0 to 7. Entries 8 to 15
            ' hold the default names in the order the read below expects, so entry 0 pairs with
            ' "Analyses" at 8.
            DatoInScritturaStr = HF.EncodeData2(DatoInLetturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)

            ' Salva i restanti percorsi vuoti
            MyPut(DescrittoreFile, DatoInScritturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)

            DatoInLetturaStr = "Analyses"
            DatoInScritturaStr = HF.EncodeData2(DatoInLetturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)

            DatoInLetturaStr = "Results"
            DatoInScritturaStr = HF.EncodeData2(DatoInLetturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)

            DatoInLetturaStr = "Image analysis"
            DatoInScritturaStr = HF.EncodeData2(DatoInLetturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)

            DatoInLetturaStr = "Capture in progress"
            DatoInScritturaStr = HF.EncodeData2(DatoInLetturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)

            DatoInLetturaStr = "Archives"
            DatoInScritturaStr = HF.EncodeData2(DatoInLetturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)

            DatoInLetturaStr = "Temp"
            DatoInScritturaStr = HF.EncodeData2(DatoInLetturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)

            DatoInLetturaStr = "Recomposed images"
            DatoInScritturaStr = HF.EncodeData2(DatoInLetturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)

            DatoInLetturaStr = "Captured images"
            DatoInScritturaStr = HF.EncodeData2(DatoInLetturaStr)
            MyPut(DescrittoreFile, DatoInScritturaStr)

            ' Chiusura dello strumento
            FileClose(DescrittoreFile)
        End If


        ' *** Apertura default file ***
        FileOpen(DescrittoreFile, NomeTmpString, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        ' Lettura intestazione
        ReadFileCommonHeader(DescrittoreFile)

        ' Pathfilesnuclei (0)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        ' Entries are read in the order they were written; reordering any read would shift every
        ' later value.
        PathFilesNuclei = HF.DecodeData2(DatoInLetturaStr)

        ' PathfilesRisultati (1)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        PathFilesRisultati = HF.DecodeData2(DatoInLetturaStr)

        ' PathfilesImmagini (2)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        PathFilesImmagini = HF.DecodeData2(DatoInLetturaStr)

        ' PathImmaginiInAcquisizione (3)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        PathImmaginiInAcquisizione = HF.DecodeData2(DatoInLetturaStr)

        ' PathGeneraleArchivi (4)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        PathGeneraleArchivi = HF.DecodeData2(DatoInLetturaStr)

        ' Pathfilestmp (5)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        PathFilesTmp = HF.DecodeData2(DatoInLetturaStr)

        ' PathRicomposizioneProfili (6)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        PathRicomposizioneProfili = HF.DecodeData2(DatoInLetturaStr)

        ' PathImmaginiAcquisite (7)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        PathImmaginiAcquisite = HF.DecodeData2(DatoInLetturaStr)


        ' NamePathfilesNuclei (8)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        NamePathFilesNuclei = HF.DecodeData2(DatoInLetturaStr)

        ' NamePathfilesRisultati (9)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        NamePathFilesRisultati = HF.DecodeData2(DatoInLetturaStr)

        ' NamePathFilesImmagini (10)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        NamePathFilesImmagini = HF.DecodeData2(DatoInLetturaStr)

        ' NamePathImmaginiInAcquisizione (11)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        NamePathImmaginiInAcquisizione = HF.DecodeData2(DatoInLetturaStr)

        ' NamePathGeneraleArchivi (12)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        NamePathGeneraleArchivi = HF.DecodeData2(DatoInLetturaStr)

        ' NamePathfilestmp (13)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        NamePathFilesTmp = HF.DecodeData2(DatoInLetturaStr)

        ' NamePathRicomposizioneProfili (14)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        NamePathRicomposizioneProfili = HF.DecodeData2(DatoInLetturaStr)

        ' NamePathImmaginiAcquisite (15)
        DatoInLetturaStr = MyGet(DescrittoreFile)
        NamePathImmaginiAcquisite = HF.DecodeData2(DatoInLetturaStr)

        ' *** Chiusura default file ***
        FileClose(DescrittoreFile)

        FlagSistema = 0


        ' Dropping one trailing backslash keeps the later "\" & name joins in the fallbacks from
        ' producing a double separator.
        If MyRight(PathFilesNuclei, 1) = "\" Then
            K = Len(PathFilesNuclei)
            At = MyLeft(PathFilesNuclei, K - 1)
            PathFilesNuclei = At
        End If

        If MyRight(PathFilesRisultati, 1) = "\" Then
            K = Len(PathFilesRisultati)
            At = MyLeft(PathFilesRisultati, K - 1)
            PathFilesRisultati = At
        End If


        ' modifiche per unc 22/10/2013
        If Not PathFilesRisultati = "" And Not MyDirExists(PathFilesRisultati) Then
            ' An empty path stays empty; only a non-empty path whose folder is missing is
            ' replaced, with PathRadiceDatiMyProgram & "\" & NamePathFilesRisultati.
            FlagSistema = 1
            PathFilesRisultati = PathRadiceDatiMyProgram & "\" & NamePathFilesRisultati
        End If
        If MyRight(PathFilesImmagini, 1) = "\" Then
            K = Len(PathFilesImmagini)
            At = MyLeft(PathFilesImmagini, K - 1)
            PathFilesImmagini = At
        End If
        If Not PathFilesImmagini = "" And Not MyDirExists(PathFilesImmagini) Then
            FlagSistema = 1
            PathFilesImmagini = PathRadiceDatiMyProgram & "\" & NamePathFilesImmagini
        End If
        If MyRight(PathImmaginiInAcquisizione, 1) = "\" Then
            K = Len(PathImmaginiInAcquisizione)
            At = MyLeft(PathImmaginiInAcquisizione, K - 1)
            PathImmaginiInAcquisizione = At
        End If
        If Not PathImmaginiInAcquisizione = "" And Not MyDirExists(PathImmaginiInAcquisizione) Then
            FlagSistema = 1
            PathImmaginiInAcquisizione = PathRadiceDatiMyProgram & "\" & NamePathImmaginiInAcquisizione
        End If

        ' The archive, temp and recomposition paths are only trimmed, with no existence check or
        ' fallback; the same holds for PathFilesNuclei.
        If MyRight(PathGeneraleArchivi, 1) = "\" Then
            K = Len(PathGeneraleArchivi)
            At = MyLeft(PathGeneraleArchivi, K - 1)
            PathGeneraleArchivi = At
        End If

        ' Controlla pathtemp5
        If MyRight(PathFilesTmp, 1) = "\" Then
            K = Len(PathFilesTmp)
            At = MyLeft(PathFilesTmp, K - 1)
            PathFilesTmp = At
        End If

        ' Controlla pathtemp6
        If MyRight(PathRicomposizioneProfili, 1) = "\" Then
            K = Len(PathRicomposizioneProfili)
            At = MyLeft(PathRicomposizioneProfili, K - 1)
            PathRicomposizioneProfili = At
        End If

        If MyRight(PathImmaginiAcquisite, 1) = "\" Then
            K = Len(PathImmaginiAcquisite)
            At = MyLeft(PathImmaginiAcquisite, K - 1)
            PathImmaginiAcquisite = At
        End If

        If Not PathImmaginiAcquisite = "" And Not MyDirExists(PathImmaginiAcquisite) Then
            FlagSistema = 1
            PathImmaginiAcquisite = PathRadiceDatiMyProgram & "\" & NamePathImmaginiAcquisite
        End If

        ' SalvaPathFile runs before PathRadiceDatiMyProgram is reassigned, so the fallbacks above
        ' were built from its previous value.
        If FlagSistema = 1 Then
            SalvaPathFile()

            PathRadiceDatiMyProgram = CommonDrive & ProgramGlobalString
        End If

        ' CheckPathWinDrive runs on every load, whether or not a fallback happened.
        CheckPathWinDrive()

    End Sub

End Module
