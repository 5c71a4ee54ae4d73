' Builds and refines binary pixel masks and loads the setup values that drive that refinement, all
' through shared module-level state. FillHolesType2 closes small gaps of zeros that are bounded by
' ones in a byte mask. NuovaElaborazioneComposita counts the unmasked pixels and estimates a
' density of selected pixels. When its settings allow, it samples average colours from the image
' and swaps them, with narrowed colour bands, into the global selection, runs SetMyMASK over the
' image, restores the saved globals and adds the new hits to the caller's mask.
' OttieniVariabiliFineFileSetup unpacks a fixed-layout string into the globals that step reads,
' and the remaining routines write a step log, reset the AOI arrays and choose the active AOI
' type.
Imports System.Math

Partial Public Module Automorf1


    ''' <summary>
    ''' Fills runs of 0 cells that are closed off by 1 cells within a growing radius. For each
    ''' radius ColoreRif from 1 to RaggioPieno, every 0 cell looks up to ColoreRif cells left,
    ''' right, up and down for the nearest 1. If all four are found before any value above 1, the
    ''' rectangle between them is set to 1.
    ''' </summary>
    Private Sub FillHolesType2(ByVal WidthLoc As Integer, _
                             ByVal HeightLoc As Integer, _
                             ByRef ArrayLoc(,) As Byte)

        Dim i, j, m, n, ValoreArray As Integer
        Dim Count1, Count2, Count3, Count4 As Integer

        Dim ContaFori, ColoreRif As Integer
        Dim RaggioX, RaggioY As Double
        Dim Area As Single
        Dim RaggioPieno As Integer

        ' Grows ContaFori until an ellipse with semi-axes (2k+1) times the pixel size over 2 has
        ' an area above 25. With PixelXAttivo = PixelYAttivo = 1: k=1 gives about 7.07, k=2 about
        ' 19.6 and k=3 about 38.5, so RaggioPieno ends at 3.
        ContaFori = 1
        RaggioX = (2 * ContaFori + 1) * PixelXAttivo / 2
        RaggioY = (2 * ContaFori + 1) * PixelYAttivo / 2
        Area = RaggioX * RaggioY * PI

        Do While Area <= 25
            ContaFori = ContaFori + 1
            RaggioX = (2 * ContaFori + 1) * PixelXAttivo / 2
            RaggioY = (2 * ContaFori + 1) * PixelYAttivo / 2
            Area = RaggioX * RaggioY * PI
        Loop

        RaggioPieno = ContaFori

        'Ciclo di riempimento di buchi sulle immagini binarie
        For ColoreRif = 1 To RaggioPieno

            ' The bounds keep i ± ColoreRif and j ± ColoreRif between 1 and WidthLoc or HeightLoc,
            ' so the array must accept index WidthLoc and HeightLoc. Row and column 0 are never
            ' scanned.
            For i = 1 + ColoreRif To WidthLoc - ColoreRif
                For j = 1 + ColoreRif To HeightLoc - ColoreRif

                    ValoreArray = ArrayLoc(i, j)

                    If ValoreArray = 0 Then

                        'se incontro dei "neri" spengo le flag
                        Count1 = 0 : Count2 = 0 : Count3 = 0 : Count4 = 0

                        ' The search starts on the 0 cell itself and stops at the first 1. Count1
                        ' is the first cell inside that wall, so it is at least 2 whenever it is
                        ' set. Example: i=5 with ArrayLoc(4,j)=1 gives Count1=5.
                        For m = i To i - ColoreRif Step -1
                            If ArrayLoc(m, j) > 1 Then GoTo FineLoop
                            If ArrayLoc(m, j) = 1 Then Count1 = m + 1 : Exit For
                        Next

                        For m = i To i + ColoreRif
                            If ArrayLoc(m, j) > 1 Then GoTo FineLoop
                            If ArrayLoc(m, j) = 1 Then Count2 = m - 1 : Exit For
                        Next

                        For n = j To j - ColoreRif Step -1
                            If ArrayLoc(i, n) > 1 Then GoTo FineLoop
                            If ArrayLoc(i, n) = 1 Then Count3 = n + 1 : Exit For
                        Next

                        For n = j To j + ColoreRif
                            If ArrayLoc(i, n) > 1 Then GoTo FineLoop
                            If ArrayLoc(i, n) = 1 Then Count4 = n - 1 : Exit For
                        Next

                        ' A zero Count means no wall was found in that direction within ColoreRif,
                        ' so nothing is filled. The filled cells become 1 and are skipped when the
                        ' scan reaches them later in the same pass.
                        If Count1 <> 0 And Count2 <> 0 And Count3 <> 0 And Count4 <> 0 Then

                            For m = Count1 To Count2
                                For n = Count3 To Count4
                                    ArrayLoc(m, n) = 1
                                Next
                            Next

                        End If

' Reached after a fill or by jumping out when a value above 1 blocks a direction. The Count values
' are reset at the next 0 cell.
FineLoop:

                    End If

                Next
            Next

        Next

    End Sub

    ''' <summary>
    ''' Number 1 recreates the log and any other number appends to it, so step 1 must be written
    ''' first in each run. Str adds a leading space for positive numbers, which Trim removes: Number
    ''' 3 writes "STEP 3 (OK)".
    ''' </summary>
    Public Sub WriteDRABEMEXLog(ByVal Number As Byte)

        Dim FileNum As Integer
        Dim LogFile As String
        Dim RowBuf As String

        FileNum = FreeFile() ' Get unused file number.

        LogFile = PathSetupMyProgram & _
                  "\" & _
                  ProgramGlobalString & _
                  "Startup.log"

        If Number = 1 Then
            FileOpen(FileNum, _
                     LogFile, _
                     OpenMode.Output)
        Else
            FileOpen(FileNum, _
                     LogFile, _
                     OpenMode.Append)
        End If

        RowBuf = "STEP " & Trim(Str(Number)) & " (OK)"
        PrintLine(FileNum, RowBuf)

        Application.DoEvents()

        FileClose(FileNum) ' Close file.

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' ReDim without Preserve replaces every AOI point array with a zero-filled one sized
    ''' NumeroMassimoAOI by NumeroMassimoPuntiAOI. The counters and the selection flag are cleared
    ''' too, so all earlier AOIs are dropped.
    ''' </summary>
    Public Sub SvuotaRidimensionaAOI()

        ReDim NumeroPuntiOggetto(NumeroMassimoAOI)
        ReDim ArrayXOggetto(NumeroMassimoAOI, NumeroMassimoPuntiAOI)
        ReDim ArrayYOggetto(NumeroMassimoAOI, NumeroMassimoPuntiAOI)

        FlagSelezioneAOIInCorso = False
        ContaAOI = 0
        NumeroAOIAzzeranti = 0
        ReDim PosizioneAOIAzzerante(64)
        ReDim NumeroPuntiAOI(NumeroMassimoAOI)
        ReDim MemoXAOI(NumeroMassimoAOI, NumeroMassimoPuntiAOI)
        ReDim MemoYAOI(NumeroMassimoAOI, NumeroMassimoPuntiAOI)

    End Sub


    ''' <summary>
    ''' With no AOIs defined, the requested type is returned unchanged. Otherwise
    ''' FlagGestioneAOIAttiva decides the result, and a flag value not listed below returns 0.
    ''' </summary>
    Public Function GestioneTipoAOIAttiva(ByVal TipoAOIAttivaInInput As Byte) As Byte

        Dim TipoAOIAttiva, VariabileTemp As Byte


        If ContaAOI = 0 Then
            GestioneTipoAOIAttiva = TipoAOIAttivaInInput
            Exit Function
        End If

        Select Case FlagGestioneAOIAttiva

            Case 255
                'Ready per qualsiasi cosa
                VariabileTemp = TipoAOIAttivaInInput

            Case 254
                'Cancellazione di tutte le AOI precedenti quando si aggiunge una nuova
                ContaAOI = 0
                VariabileTemp = TipoAOIAttivaInInput

            Case 0
                VariabileTemp = 0

            Case 1
                VariabileTemp = 1

            ' Inverts 0 and 1. Any other input leaves TipoAOIAttiva at its default of 0.
            Case 128

                'Gestione dell'Autozero
                Select Case TipoAOIAttivaInInput

                    Case 1
                        TipoAOIAttiva = 0

                    Case 0
                        TipoAOIAttiva = 1

                End Select

                VariabileTemp = TipoAOIAttiva

        End Select

        GestioneTipoAOIAttiva = VariabileTemp

    End Function


    ''' <summary>
    ''' Every exit returns ConteggioPunti, the number of pixels with zero in both ArrayMaskAOIGlobal
    ''' and ArrayMaskPixelEliminati. ArrayDaAggiornare is changed only on the full path and only by
    ''' turning cells to 1, never back to 0.
    ''' </summary>
    Public Function NuovaElaborazioneComposita(ByVal WidthLoc As Integer, _
                                               ByVal HeightLoc As Integer, _
                                               ByRef ArrayDaAggiornare(,) As Byte) As Integer

        Dim y, x, m, n As Integer
        Dim TemporaryA, TemporaryB, TemporaryC, TemporaryD As Integer
        Dim RGBSum As Integer
        Dim Rsub, Gsub, Bsub As Integer
        Dim ContaSelezioniLocal As Byte
        Dim TotSelezioniColoreLocal As Integer
        Dim MediaR, MediaG, MediaB As Integer
        Dim MediaR2, MediaG2, MediaB2 As Integer
        Dim SommaR, SommaG, SommaB, ConteggioPuntiMedia As Integer
        Dim ConteggioPunti As Integer = 0
        Dim SommaDensità As Integer = 0
        ' Ceiling on R+G+B for the seed pixels whose colours form the first average.
        Dim TaraturaRGBUP As Integer = DefaultCutOffRGBSum - 10
        Dim NewRRRGBLocalA, NewGGGDGBLocalA, NewBBBRGBLocalA As Integer
        Dim DensityLocalA, DensityLocalB, DensityLocalC As Double
        Dim CorrectionPercLocalA As Single
        Dim DensityLocal As UShort
        Dim DeltaRGBLocalA, DeltaRGBLocalB, DeltaRGBLocalC, DeltaRGBLocalD, DeltaRGBLocalE, DeltaRGBLocalF As Single
        Dim passo As Integer
        Dim TotSelezioniColoreBackup As Integer
        Dim RGBRedBackup(), RGBGreenBackup(), RGBBlueBackup() As Integer
        Dim RangeSelezionePositivaRedBackup, RangeSelezionePositivaGreenBackup, RangeSelezionePositivaBlueBackup As Integer
        Dim ColorFineTuningAABackup As UShort
        Dim ColorFineTuningBBBackup As Short
        Dim HueMinSetupBack, HueMaxSetupBack As Integer


        ' Half-width of the sampling window used for the second average: 1 gives a 3x3 window and
        ' 2 gives a 5x5 window.
        If FlagIngrandimentoMinoreDiDieci = True Then
            passo = 1
        Else
            passo = 2
        End If

        Dim DimX As Double = PixelX
        Dim DimY As Double = PixelY

        ' Keeps the area products non-zero so DensityLocalB can be divided by below.
        If DimX = 0 Then DimX = 1
        If DimY = 0 Then DimY = 1

        Dim RangeRRR, RangeGGG, RangeBBB As Integer


        'contatore
        For x = 0 To WidthLoc - 1
            For y = 0 To HeightLoc - 1

                ' SommaDensità counts the already selected pixels among those counted in
                ' ConteggioPunti.
                If ArrayMaskAOIGlobal(x, y) = 0 And ArrayMaskPixelEliminati(x, y) = 0 Then

                    ConteggioPunti = ConteggioPunti + 1

                    If ArrayDaAggiornare(x, y) = 1 Then
                        SommaDensità = SommaDensità + 1
                    End If

                End If

            Next
        Next

        'caso di automatic detection algorithm
        If AutomaticDetectionAlgorithm = 1 Then
            ' On these early exits the mask and the global selection are left untouched.
            NuovaElaborazioneComposita = ConteggioPunti
            Exit Function
        End If

        'caso di elaborazione di immagini
        If FlagTestImageFile = True Then
            NuovaElaborazioneComposita = ConteggioPunti
            Exit Function
        End If


        RangeRRR = StartRangeSelezionePositivaElabComposita
        RangeGGG = StartRangeSelezionePositivaElabComposita
        RangeBBB = StartRangeSelezionePositivaElabComposita

        'devo variare la banda dei rossi in base all'area dell'oggetto trovato ed al range setup di ROI attivo

        If ConteggioPunti = 0 Then
            DensityLocalA = 0
            'densita' a zero
            DensityLocalC = 0
            'densita' media dell'immagine a zero
            CorrectionPercLocalA = 0
            'peso della correzione  da applicare alla densita'
            DensityLocal = 0
            ConteggioPunti = 0
            NuovaElaborazioneComposita = ConteggioPunti
            Exit Function

        Else

            ' Example: 1,000,000 pixels at DimX = DimY = 0.5 gives DensityLocalB = 0.25.
            ' SommaDensità 40,000 gives DensityLocalC 10,000. With AreaDefaultCelluleAutocount 50,
            ' the correction is 200 and DensityLocal is 800. CUShort raises an overflow error if
            ' the ratio is negative or above 65535.
            DensityLocalA = ConteggioPunti * DimX * DimY
            DensityLocalB = DensityLocalA / 1000000
            DensityLocalC = SommaDensità * DimX * DimY
            CorrectionPercLocalA = DensityLocalC / AreaDefaultCelluleAutocount

            'correzione della densita'
            DensityLocal = CUShort(CorrectionPercLocalA / DensityLocalB)

            'Se eccedo il cutoff detto in input...
            If DensityLocal > DefaultCutOffDensitàMassimaCellule Then
                NuovaElaborazioneComposita = ConteggioPunti
                Exit Function
            End If

        End If

        ' The band is split into a fixed share (PercentageElabComposita) and a share that shrinks
        ' as density rises. Example: range 40 at 50 % gives 20 + 20. With a cutoff of 1000 and
        ' density 800, the correction is 20 % and the band is 24. At or above the cutoff the band
        ' is 20. Each band is never below 1.
        If PercentageElabComposita <> 100 Then

            DeltaRGBLocalC = RangeRRR * PercentageElabComposita / 100
            DeltaRGBLocalA = RangeRRR - DeltaRGBLocalC

            DeltaRGBLocalD = RangeGGG * PercentageElabComposita / 100
            DeltaRGBLocalB = RangeGGG - DeltaRGBLocalD

            DeltaRGBLocalF = RangeBBB * PercentageElabComposita / 100
            DeltaRGBLocalE = RangeBBB - DeltaRGBLocalF

            If CInt(DensityLocal) > CutOffDensitàMassimaElabComposita Then
                NewRRRGBLocalA = CInt(DeltaRGBLocalC)
                NewGGGDGBLocalA = CInt(DeltaRGBLocalD)
                NewBBBRGBLocalA = CInt(DeltaRGBLocalF)

            Else
                CorrectionPercLocalA = 100 - CSng((CInt(DensityLocal) * 100) / CutOffDensitàMassimaElabComposita)
                NewRRRGBLocalA = CInt(DeltaRGBLocalC + ((DeltaRGBLocalA * CorrectionPercLocalA) / 100))
                NewGGGDGBLocalA = CInt(DeltaRGBLocalD + ((DeltaRGBLocalB * CorrectionPercLocalA) / 100))
                NewBBBRGBLocalA = CInt(DeltaRGBLocalF + ((DeltaRGBLocalE * CorrectionPercLocalA) / 100))
            End If

            If NewRRRGBLocalA < 1 Then NewRRRGBLocalA = 1
            If NewGGGDGBLocalA < 1 Then NewGGGDGBLocalA = 1
            If NewBBBRGBLocalA < 1 Then NewBBBRGBLocalA = 1

        Else
            ' At 100 % each band keeps StartRangeSelezionePositivaElabComposita.
            NewRRRGBLocalA = RangeRRR
            NewGGGDGBLocalA = RangeGGG
            NewBBBRGBLocalA = RangeGGG

        End If

        ' Saves every global that is overwritten before the SetMyMASK pass so it can be written
        ' back afterwards. Slot 0 of the backup arrays is unused.
        TotSelezioniColoreBackup = ContaSelezioniColori

        ReDim RGBRedBackup(TotSelezioniColoreBackup)
        ReDim RGBGreenBackup(TotSelezioniColoreBackup)
        ReDim RGBBlueBackup(TotSelezioniColoreBackup)

        For TemporaryA = 1 To TotSelezioniColoreBackup
            RGBRedBackup(TemporaryA) = RedColoreSelezionato(TemporaryA)
            RGBGreenBackup(TemporaryA) = GreenColoreSelezionato(TemporaryA)
            RGBBlueBackup(TemporaryA) = BlueColoreSelezionato(TemporaryA)
        Next

        RangeSelezionePositivaRedBackup = RangeSelezionePositivaRed
        RangeSelezionePositivaGreenBackup = RangeSelezionePositivaGreen
        RangeSelezionePositivaBlueBackup = RangeSelezionePositivaBlue

        ColorFineTuningAABackup = ColorFineTuningAA
        ColorFineTuningBBBackup = ColorFineTuningBB
        HueMinSetupBack = HueMinSetup
        HueMaxSetupBack = HueMaxSetup

        'calcolo media

        ContaSelezioniLocal = 0

        ConteggioPuntiMedia = 0
        SommaR = 0
        SommaG = 0
        SommaB = 0

        ContaSelezioniLocal = ContaSelezioniLocal + 1

        ' First average: selected, unmasked pixels where red is at least blue and green and R+G+B
        ' is within TaraturaRGBUP.
        For TemporaryA = 0 To WidthLoc - 1
            For TemporaryB = 0 To HeightLoc - 1

                If ArrayMaskAOIGlobal(TemporaryA, TemporaryB) = 0 And ArrayMaskPixelEliminati(TemporaryA, TemporaryB) = 0 Then

                    If ArrayDaAggiornare(TemporaryA, TemporaryB) = 1 Then

                        Rsub = MatriceOriginaleRed(TemporaryA, TemporaryB)
                        Gsub = MatriceOriginaleGreen(TemporaryA, TemporaryB)
                        Bsub = MatriceOriginaleBlue(TemporaryA, TemporaryB)

                        RGBSum = Rsub + Bsub + Gsub
                        TemporaryC = Rsub - Bsub
                        TemporaryD = Rsub - Gsub

                        If RGBSum <= TaraturaRGBUP And TemporaryC >= 0 And TemporaryD >= 0 Then

                            ConteggioPuntiMedia = ConteggioPuntiMedia + 1

                            SommaR = SommaR + Rsub
                            SommaG = SommaG + Gsub
                            SommaB = SommaB + Bsub

                        End If

                    End If

                End If

            Next
        Next

        ' Fewer than 6 seed pixels ends the function here, before any global has been changed, so
        ' nothing needs restoring.
        If ConteggioPuntiMedia < 6 Then
            NuovaElaborazioneComposita = ConteggioPunti
            Exit Function
        End If

        TotSelezioniColoreLocal = 1

        ' CInt rounds halves to even, so 12.5 becomes 12.
        MediaR = CInt(SommaR / ConteggioPuntiMedia)
        MediaG = CInt(SommaG / ConteggioPuntiMedia)
        MediaB = CInt(SommaB / ConteggioPuntiMedia)

        MediaR2 = 0 : MediaG2 = 0 : MediaB2 = 0

        ConteggioPuntiMedia = 0

        SommaR = 0 : SommaG = 0 : SommaB = 0

        ' Second average: scans the whole image, ignoring both masks and ArrayDaAggiornare. Each
        ' pixel within 1 of the first average in all three channels adds its full window, 25
        ' samples when passo is 2. The bounds keep the window inside the image.
        For TemporaryA = passo To WidthLoc - 1 - passo
            For TemporaryB = passo To HeightLoc - 1 - passo

                Rsub = MatriceOriginaleRed(TemporaryA, TemporaryB)
                Gsub = MatriceOriginaleGreen(TemporaryA, TemporaryB)
                Bsub = MatriceOriginaleBlue(TemporaryA, TemporaryB)

                If Abs(Rsub - MediaR) < 2 And Abs(Gsub - MediaG) < 2 And Abs(Bsub - MediaB) < 2 Then

                    For m = TemporaryA - passo To TemporaryA + passo
                        For n = TemporaryB - passo To TemporaryB + passo

                            ConteggioPuntiMedia = ConteggioPuntiMedia + 1

                            SommaR = SommaR + MatriceOriginaleRed(m, n)
                            SommaG = SommaG + MatriceOriginaleGreen(m, n)
                            SommaB = SommaB + MatriceOriginaleBlue(m, n)

                        Next
                    Next

                End If

            Next
        Next

        ' With one sample or none, the second average stays at 0.
        If ConteggioPuntiMedia > 1 Then
            MediaR2 = CInt(SommaR / ConteggioPuntiMedia)
            MediaG2 = CInt(SommaG / ConteggioPuntiMedia)
            MediaB2 = CInt(SommaB / ConteggioPuntiMedia)
        End If


        ' 2 uses both averages as two colours, 3 merges them into one, 4 keeps only the first and
        ' 5 keeps only the second. Any other value keeps the first average alone, as set above.
        Select Case AutomaticDetectionAlgorithm

            Case 2
                TotSelezioniColoreLocal = 2

            Case 3
                TotSelezioniColoreLocal = 1
                MediaR = CInt((MediaR + MediaR2) / 2)
                MediaG = CInt((MediaG + MediaG2) / 2)
                MediaB = CInt((MediaB + MediaB2) / 2)
                MediaR2 = 0
                MediaG2 = 0
                MediaB2 = 0

            Case 4
                TotSelezioniColoreLocal = 1
                MediaR2 = 0
                MediaG2 = 0
                MediaB2 = 0

            Case 5
                TotSelezioniColoreLocal = 1
                MediaR = MediaR2
                MediaG = MediaG2
                MediaB = MediaB2
                MediaR2 = 0
                MediaG2 = 0
                MediaB2 = 0

        End Select

        'ora creo una selezione sulla base della media


        If TotSelezioniColoreLocal = 1 Then
            RedColoreSelezionato(1) = MediaR
            GreenColoreSelezionato(1) = MediaG
            BlueColoreSelezionato(1) = MediaB

        End If

        ' Writes slot 2 of the global colour arrays, so they must hold at least index 2.
        If TotSelezioniColoreLocal = 2 Then
            RedColoreSelezionato(1) = MediaR
            GreenColoreSelezionato(1) = MediaG
            BlueColoreSelezionato(1) = MediaB
            RedColoreSelezionato(2) = MediaR2
            GreenColoreSelezionato(2) = MediaG2
            BlueColoreSelezionato(2) = MediaB2
        End If


        ' The narrowed bands and the default fine tuning take effect for the pass below. A
        ' FlagCromogeno value other than 0, 1 or 2 leaves the hue range as it was.
        ' FlagAnalysisType is 1 only during the pass and is set back to 0 afterwards rather than
        ' to its earlier value.
        RangeSelezionePositivaRed = NewRRRGBLocalA
        RangeSelezionePositivaGreen = NewGGGDGBLocalA
        RangeSelezionePositivaBlue = NewBBBRGBLocalA
        ColorFineTuningAA = DefaultColorFineTuningAA
        ColorFineTuningBB = DefaultColorFineTuningBB
        Select Case FlagCromogeno
            Case 0
                HueMinSetup = HueMinBrownDefaultA
                HueMaxSetup = HueMaxBrownDefaultA
            Case 1
                HueMinSetup = HueMinRedA
                HueMaxSetup = HueMaxRedA
            Case 2
                HueMinSetup = HueMinBrownNewA
                HueMaxSetup = HueMaxBrownNewA
        End Select
        FlagAnalysisType = 1

        ContaSelezioniColori = TotSelezioniColoreLocal


        ' Cells outside the AOI masks, and index WidthLoc or HeightLoc, are never written and stay
        ' 0.
        Dim MatriceColoreCelle(WidthLoc, HeightLoc) As Byte


        For x = 0 To WidthLoc - 1
            For y = 0 To HeightLoc - 1

                If ArrayMaskAOIGlobal(x, y) = 0 And ArrayMaskPixelEliminati(x, y) = 0 Then

                    Rsub = MatriceOriginaleRed(x, y)
                    Gsub = MatriceOriginaleGreen(x, y)
                    Bsub = MatriceOriginaleBlue(x, y)

                    If SetMyMASK(Rsub, Gsub, Bsub) = 1 Then
                        MatriceColoreCelle(x, y) = 1
                    Else
                        MatriceColoreCelle(x, y) = 0
                    End If

                End If

            Next
        Next

        FlagAnalysisType = 0
        ContaSelezioniColori = TotSelezioniColoreBackup

        'ripristino lo stato precedente al programma

        For TemporaryA = 1 To ContaSelezioniColori
            RedColoreSelezionato(TemporaryA) = RGBRedBackup(TemporaryA)
            GreenColoreSelezionato(TemporaryA) = RGBGreenBackup(TemporaryA)
            BlueColoreSelezionato(TemporaryA) = RGBBlueBackup(TemporaryA)
        Next

        RangeSelezionePositivaRed = RangeSelezionePositivaRedBackup
        RangeSelezionePositivaGreen = RangeSelezionePositivaGreenBackup
        RangeSelezionePositivaBlue = RangeSelezionePositivaBlueBackup
        ColorFineTuningAA = ColorFineTuningAABackup
        ColorFineTuningBB = ColorFineTuningBBBackup
        HueMinSetup = HueMinSetupBack
        HueMaxSetup = HueMaxSetupBack

        'aggiorno la matrice di partenza

        For x = 0 To WidthLoc - 1
            For y = 0 To HeightLoc - 1

                ' Merges the new hits into the caller's mask with an OR. Cells that are already 1
                ' stay 1.
                If MatriceColoreCelle(x, y) = 1 Then
                    ArrayDaAggiornare(x, y) = 1
                End If

            Next
        Next

        NuovaElaborazioneComposita = ConteggioPunti

    End Function

    ''' <summary>
    ''' The layout is fixed. Position 1 holds the algorithm, 2–7 hold three values read with CVI,
    ''' 8–9 hold single-byte codes and 10–17 hold four blank margins. Six 8-character presets follow
    ''' from 18, then eight single-byte transform values from 67.
    ''' </summary>
    Private Sub OttieniVariabiliFineFileSetup(ByVal StringaDiByte)

        Dim CheckedCharWithASCII As String
        Dim MaxCharWithASCII As String
        Dim CutOffCharWithASCII As String
        Dim FilterCharWithASCII As String
        Dim ActivePresetCharWithASCII As String
        Dim FlagLarghezzaCropBordoCharWithASCII As String
        Dim BlankTopXCharWithASCII As String
        Dim BlankTopYCharWithASCII As String
        Dim BlankBottomXCharWithASCII As String
        Dim BlankBottomYCharWithASCII As String
        Dim ActualHueMinA As String
        Dim ActualHueMaxA As String
        Dim ActualSatMinA As String
        Dim ActualSatMaxA As String
        Dim ActualLitMinA As String
        Dim ActualLitMaxA As String
        Dim ActualRGBSumA As String
        Dim FlagAutomaticAnalysisSpeedLoc As String
        Dim NumeroTilesSortLoc As String
        Dim BrightnessTransformLoc As String
        Dim ContrastTransformLoc As String
        Dim GammaTransformLoc As String
        Dim RedTransformLoc As String
        Dim GreenTransformLoc As String
        Dim BlueTransformLoc As String
        Dim Counter, Counter2 As Integer


        CheckedCharWithASCII = MyLeft(StringaDiByte, 1)
        MaxCharWithASCII = Mid(StringaDiByte, 2, 2)
        CutOffCharWithASCII = Mid(StringaDiByte, 4, 2)
        FilterCharWithASCII = Mid(StringaDiByte, 6, 2)
        FlagLarghezzaCropBordoCharWithASCII = Mid(StringaDiByte, 8, 1)
        ActivePresetCharWithASCII = Mid(StringaDiByte, 9, 1)
        BlankTopXCharWithASCII = Mid(StringaDiByte, 10, 2)
        BlankTopYCharWithASCII = Mid(StringaDiByte, 12, 2)
        BlankBottomXCharWithASCII = Mid(StringaDiByte, 14, 2)
        BlankBottomYCharWithASCII = Mid(StringaDiByte, 16, 2)

        ' Position 1 is read through MyLeft and assigned directly, relying on VB's implicit
        ' conversion.
        AutomaticDetectionAlgorithm = CheckedCharWithASCII

        CutOffDensitàMassimaElabComposita = CVI(MaxCharWithASCII)
        PercentageElabComposita = CVI(CutOffCharWithASCII)
        StartRangeSelezionePositivaElabComposita = CVI(FilterCharWithASCII)
        FlagLarghezzaCropBordo = Asc(FlagLarghezzaCropBordoCharWithASCII)
        ActivePreset = Asc(ActivePresetCharWithASCII)
        BlankTopX = CVI(BlankTopXCharWithASCII)
        BlankTopY = CVI(BlankTopYCharWithASCII)
        BlankBottomX = CVI(BlankBottomXCharWithASCII)
        BlankBottomY = CVI(BlankBottomYCharWithASCII)

        Counter2 = 18

        ' Each preset uses 8 characters: hue, saturation and lightness minimum and maximum as
        ' single bytes, then a 2-character RGB sum. Counter2 ends at 66.
        For Counter = 1 To 6
            ActualHueMinA = Mid(StringaDiByte, Counter2, 1)
            HueMinPreset(Counter) = Asc(ActualHueMinA)
            ActualHueMaxA = Mid(StringaDiByte, Counter2 + 1, 1)
            HueMaxPreset(Counter) = Asc(ActualHueMaxA)
            ActualSatMinA = Mid(StringaDiByte, Counter2 + 2, 1)
            SatMinPreset(Counter) = Asc(ActualSatMinA)
            ActualSatMaxA = Mid(StringaDiByte, Counter2 + 3, 1)
            SatMaxPreset(Counter) = Asc(ActualSatMaxA)
            ActualLitMinA = Mid(StringaDiByte, Counter2 + 4, 1)
            LitMinPreset(Counter) = Asc(ActualLitMinA)
            ActualLitMaxA = Mid(StringaDiByte, Counter2 + 5, 1)
            LitMaxPreset(Counter) = Asc(ActualLitMaxA)
            ActualRGBSumA = Mid(StringaDiByte, Counter2 + 6, 2)
            RGBSumPreset(Counter) = CVI(ActualRGBSumA)
            Counter2 = Counter2 + 8
        Next

        ' Position 66 is skipped. A string shorter than 74 characters makes Mid return an empty
        ' string, and Asc then raises an error.
        Counter2 = Counter2 + 1

        FlagAutomaticAnalysisSpeedLoc = Mid(StringaDiByte, Counter2, 1)
        FlagAutomaticAnalysisSpeed = Asc(FlagAutomaticAnalysisSpeedLoc)

        Counter2 = Counter2 + 1

        NumeroTilesSortLoc = Mid(StringaDiByte, Counter2, 1)
        NumeroTilesSort = Asc(NumeroTilesSortLoc)

        Counter2 = Counter2 + 1

        BrightnessTransformLoc = Mid(StringaDiByte, Counter2, 1)
        BrightnessTransform = Asc(BrightnessTransformLoc)

        Counter2 = Counter2 + 1

        ContrastTransformLoc = Mid(StringaDiByte, Counter2, 1)
        ContrastTransform = Asc(ContrastTransformLoc)

        Counter2 = Counter2 + 1

        GammaTransformLoc = Mid(StringaDiByte, Counter2, 1)
        GammaTransform = Asc(GammaTransformLoc)

        Counter2 = Counter2 + 1

        RedTransformLoc = Mid(StringaDiByte, Counter2, 1)
        RedTransform = Asc(RedTransformLoc)

        Counter2 = Counter2 + 1

        GreenTransformLoc = Mid(StringaDiByte, Counter2, 1)
        GreenTransform = Asc(GreenTransformLoc)

        Counter2 = Counter2 + 1

        BlueTransformLoc = Mid(StringaDiByte, Counter2, 1)
        BlueTransform = Asc(BlueTransformLoc)

    End Sub
End Module
