' Resets program state and provides sorting, statistics and image-saving routines that share
' module-level arrays and flags with the rest of Automorf1. ResettaProgramma and
' CancellazioneInizialeDati clear counters and reallocate buffers before new work starts.
' SubSortMediana, SubSortDataFile and SubSortTiles each use the same non-recursive quicksort,
' built on a 50-row Short range table and the stack pointer Pn, which none of them declares
' locally. SubSortMediana then derives median, terciles, quartiles and mean, optionally through
' Excel, and codes each input value by the class it falls in. InvertiMatriceSubSort2 reverses the
' parallel *Sort arrays, and SaveBMPRGBColor writes three channel matrices out as one colour
' image. Option Compare Text makes string comparisons in this file, such as the extension Select
' Case, case-insensitive.
Option Compare Text

Partial Public Module Automorf1

    '*******************************************************
    '*                                                     *
    '*                    SEZIONE 2                        *
    '*                                                     *
    '*******************************************************


    Public Sub ResettaProgramma()


        'Variabili
        Nucles = 0
        ' Clears the counters and reallocates the shared module arrays at their maximum sizes, so
        ' nothing a previous analysis left in them survives; NumeroPaginaAttiva restarts at 1
        ' while the other counters restart at 0.
        OldNucles = 0
        ContaVideateMisurate = 0
        NumeroVideateElaborazione = 0
        NumeroPaginaAttiva = 1

        ' Reset closes every file opened with FileOpen, so no handle from earlier work stays open
        ' while the buffers are replaced.
        Reset()

        ' The old arrays are released first; the ReDim calls below then allocate new ones filled
        ' with default values at the current maximum sizes.
        MatriceImSoglia = Nothing
        MatriceImSogliaRed = Nothing
        MatriceImSogliaGreen = Nothing
        MatriceImSogliaBlue = Nothing
        ArrayXOggetto = Nothing
        ArrayYOggetto = Nothing
        ArrayValoriIstogrammaGL = Nothing
        ValoreElaborato = Nothing
        Soglia = Nothing
        MemoCoordinate = Nothing
        NumTotSegRig = Nothing
        SPrimo = Nothing
        SUltimo = Nothing

        ReDim ContatoreCerchi(NumMaxGruppi)

        ' One row per nucleus up to NumeroMassimoNuclei and one column per outline point up to
        ' MaxPuntiProfilo; VB bounds are inclusive, so index 0 is allocated in both dimensions as
        ' well.
        ReDim ArrayXOggetto(NumeroMassimoNuclei, MaxPuntiProfilo)
        ReDim ArrayYOggetto(NumeroMassimoNuclei, MaxPuntiProfilo)

        Dim LimiteMin As Short = 1
        Dim LimiteMax As Short
        Dim LimiteAux As Short = 2

        LimiteMax = 256

        ' An upper bound of 256 gives 257 slots (0..256), enough for 256 levels whether a
        ' histogram stores them from index 0 or from index 1.
        ReDim ArrayValoriIstogrammaGL(LimiteMax)
        ReDim ArrayValoriIstogrammaRed(LimiteMax)
        ReDim ArrayValoriIstogrammaGreen(LimiteMax)
        ReDim ArrayValoriIstogrammaBlue(LimiteMax)
        ReDim ValoreElaborato(LimiteMax)

        LimiteMax = CShort(LitMaxRange)

        ' One threshold slot per possible nucleus, indices 0..NumeroMassimoNuclei.
        ReDim Soglia(NumeroMassimoNuclei)


        ' LimiteMin is reused here as the first bound of MemoCoordinate, giving three coordinate
        ' rows (0..2) for each outline point.
        LimiteMin = 2
        LimiteAux = 100


        'Variabili relative alla gestione del Christal
        ReDim MemoCoordinate(LimiteMin, MaxPuntiProfilo)


        'Determinazione della dimensione matrice di uscita del Christal
        NumeroMassimoRighe = 8000
        ' The output grid is square, 8000 rows by 8000 columns.
        NumeroMassimoColonne = NumeroMassimoRighe

        ' With 8000 rows and up to 1000 segments per row, SPrimo and SUltimo each get 8001 × 1001
        ' entries, so raising either constant grows both tables multiplicatively.
        NumMaxSegmentiRiga = 1000

        'Variabili relative alla gestione del Christal
        ReDim NumTotSegRig(NumeroMassimoRighe)


        ' SPrimo and SUltimo are indexed by row and segment number, while NumTotSegRig above holds
        ' one entry per row; all three are sized from the same two constants.
        ReDim SPrimo(NumeroMassimoRighe, NumMaxSegmentiRiga)
        ReDim SUltimo(NumeroMassimoRighe, NumMaxSegmentiRiga)


        'Cambio il titolo del programma
        AutoMorf.DefInstance.Text = TitoloSinteticoProgramma


    End Sub


    ''' <summary>
    ''' Prepares a fresh data session: resizes the shared arrays, deletes temporary files, then
    ''' clears the measurement and file-selection counters, the calibration file, the pixel sizes
    ''' and both nucleus filters. A file-not-found error is reported and skipped; any other error
    ''' ends the program.
    ''' </summary>
    Public Sub CancellazioneInizialeDati()

        On Error GoTo CancellazioneInizialeDatiErr

        ' The wait cursor is reset at the end of the normal path; a resumed file-not-found error
        ' still reaches that line, while any other error ends the program first.
        Cursor.Current = Cursors.WaitCursor

        RidimensionaArrays()

        ' RidimensionaArrays runs before CancellazioneInizialeFilesTMP; an error 53 raised inside
        ' either call resumes at the statement after that call, so the counters below are still
        ' cleared.
        CancellazioneInizialeFilesTMP()

        ContaVideateMisurate = 0
        ContaFileSelezionati = 0

        'Cambio il titolo del programma
        AutoMorf.DefInstance.Text = TitoloSinteticoProgramma

        FileCalibrazione = ""
        PixelX = 0
        PixelY = 0
        AutoCutOffBiancoBackground = 0
        ContaNucleiInMeno = 0

        FiltroNucDark = -1
        FiltroNucBright = -1

        Cursor.Current = Cursors.Default

        Exit Sub


CancellazioneInizialeDatiErr:

        ' Error 53 is the runtime's file-not-found code and is the only error that lets execution
        ' continue, at the statement after the one that failed.
        If Err.Number = 53 Then
            TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (N.B.: " & "il programma continua in ogni modo l'esecuzione)"
            rit = DisplayMessaggio(TestoMessaggio, vbCritical)
            Resume Next
        Else
            ' Any other error shows its uppercased description tagged with the routine name, and
            ' End then terminates the whole application.
            Beep()
            TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (CancellazioneInizialeDati)"
            rit = DisplayMessaggio(TestoMessaggio, vbCritical)
            End
        End If


    End Sub

    ' Routine SubSortMediana:
    '       legge i dati contenuti nell'ARRAY richiesto (ArraySortDensitàGeneraleBackgroundOFF, ArraySortDensitàTilesBackgroundOFF
    '       ArraySortDensitàGeneraleBackgroundON o ArraySortDensitàTilesBackgroundON o ArraySingleInputMediana o
    '       ArrayIntegerInputMediana)
    '       e li ordina in ordine crescente. Successivamente determina la
    '       mediana, i terzili, i quartili e media dell'array di dati di input.
    ' VARIABILI GLOBALI MODIFICATE: ArrayMediaCodificata
    '       ArrayMedianaCodificata
    '       ArrayTerziliCodificati
    '       ArrayQuartiliCodificati


    Public Sub SubSortMediana(ByVal MaxArray As Integer, ByVal IndiceLocaleElaborazione As Integer, ByVal TipoVariabileLoc As Integer)


        ' MaxArray is the value count, read from index 1 to MaxArray; TipoVariabileLoc picks the
        ' input type (0 Double, 1 Single, 2 Integer), and for Double IndiceLocaleElaborazione
        ' (1..4) picks which of the four density arrays is read. Only the Double path computes
        ' mean, terciles and quartiles.
        Dim Mediana As Double = 0

        Dim Terzile2, Terzile1 As Double
        Dim Quartile3, Quartile2, Quartile1 As Double

        Dim ValoreTrue As Boolean = True

        On Error GoTo SubSortErr

        Dim TestoRiga$, CellaIniz$, CellaFin$
        Dim Arg As Object

        Dim VR!
        Dim CD1%, CU%, Sx%, Dx%, Verso%

        Dim ErroreExcel As Byte = 0 'Utilizzata nella gestione degli errori dovuti a Excel
        Dim ScambioDouble#
        Dim AppoggioSingle!
        Dim AppoggioInteger%, I%
        Dim MediaCalcolata#
        Dim MediaArr!
        Dim MediaAritmetica#
        Dim IndiceMediana%
        Dim AppoggioDouble#


        ' Working copies span 0..MaxArray and are used from index 1. For Double input
        ' ArraySortMediana is sorted while ArraySortMedianaStruttura keeps the original order, so
        ' each coded class below lands at the same index as its source value.
        Dim ArraySortMediana(MaxArray) As Double

        Dim ArraySortMedianaStruttura(MaxArray) As Double
        Dim ArraySortMedianaSingleStruttura(MaxArray) As Single
        Dim ArraySortMedianaIntegerStruttura(MaxArray) As Integer

        Dim SortElement As Integer = 0
        Dim SortElemento(,) As Short


        'Preparazione dei dati da ordinare
        Select Case TipoVariabileLoc

            ' A value of -1 marks a missing measurement: the first one met aborts the whole
            ' routine through the warning label, even if earlier values were already copied.
            Case 0 'Double

                ' An index outside 1..4 copies nothing, leaving both Double copies at zero.
                Select Case IndiceLocaleElaborazione

                    'Specifica dell'elemento "di interesse" per procedere con
                    'il calcolo della mediana.
                    Case 1
                        For I = 1 To MaxArray
                            If ArraySortDensitàGeneraleBackgroundOFF(I) = -1 Then
                                GoTo GoToLoop0_FindingErrorInSortCenterMedian
                            Else
                                ArraySortMediana(I) = ArraySortDensitàGeneraleBackgroundOFF(I)
                                ArraySortMedianaStruttura(I) = ArraySortDensitàGeneraleBackgroundOFF(I)
                            End If
                        Next
                    Case 2
                        For I = 1 To MaxArray
                            If ArraySortDensitàTilesBackgroundOFF(I) = -1 Then
                                GoTo GoToLoop0_FindingErrorInSortCenterMedian
                            Else
                                ArraySortMediana(I) = ArraySortDensitàTilesBackgroundOFF(I)
                                ArraySortMedianaStruttura(I) = ArraySortDensitàTilesBackgroundOFF(I)
                            End If
                        Next
                    Case 3
                        For I = 1 To MaxArray
                            If ArraySortDensitàGeneraleBackgroundON(I) = -1 Then
                                GoTo GoToLoop0_FindingErrorInSortCenterMedian
                            Else
                                ArraySortMediana(I) = ArraySortDensitàGeneraleBackgroundON(I)
                                ArraySortMedianaStruttura(I) = ArraySortDensitàGeneraleBackgroundON(I)
                            End If
                        Next
                    Case 4
                        For I = 1 To MaxArray
                            If ArraySortDensitàTilesBackgroundON(I) = -1 Then
                                GoTo GoToLoop0_FindingErrorInSortCenterMedian
                            Else
                                ArraySortMediana(I) = ArraySortDensitàTilesBackgroundON(I)
                                ArraySortMedianaStruttura(I) = ArraySortDensitàTilesBackgroundON(I)
                            End If
                        Next
                End Select

            ' Single and Integer input get only a sorted copy; the coding step later compares the
            ' untouched input arrays directly, which keeps the original order.
            Case 1 'Single
                For I = 1 To MaxArray
                    If ArraySingleInputMediana(I) = -1 Then
                        GoTo GoToLoop0_FindingErrorInSortCenterMedian
                    Else
                        ArraySortMedianaSingleStruttura(I) = ArraySingleInputMediana(I)
                    End If
                Next
            Case 2 'Integer
                For I = 1 To MaxArray
                    If ArrayIntegerInputMediana(I) = -1 Then
                        GoTo GoToLoop0_FindingErrorInSortCenterMedian
                    Else
                        ArraySortMedianaIntegerStruttura(I) = ArrayIntegerInputMediana(I)
                    End If
                Next
        End Select


        'ELABORAZIONE
        'Algoritmo Quicksort (non ricorsivo)
        ReDim SortElemento(50, 2)

        ' Pending ranges are pushed as (start, end) pairs in rows 1..50 of SortElemento, with Pn
        ' as the top; the stack is seeded with the whole range 1..MaxArray. The bounds are stored
        ' as Short, so MaxArray must stay within 32767.
        Pn = 1
        SortElemento(Pn, 1) = 1      'Denota l'inizio di un range
        SortElemento(Pn, 2) = MaxArray 'Denota la fine   "   "    "

WhilePn:
        ' Each pass pops one range; once the stack is empty (Pn = 0) the sort is complete and
        ' control falls through to BypassExcel001.
        If Pn > 0 Then
            CD1 = SortElemento(Pn, 1)
            CU = SortElemento(Pn, 2)
            Pn = Pn - 1

AncoraLoop:
            ' Partition: the pivot starts at Dx and always sits at the end that is not moving. A
            ' swap carries the pivot to the other end and flips Verso, so the moving pointer
            ' changes side. Example 3,1,2: 3>2 swaps to 2,1,3 and Dx drops to 2; 2>1 swaps to
            ' 1,2,3 and Sx rises to 2, leaving pivot 2 at index 2.
            While CU > CD1
                Sx = CD1
                Dx = CU
                Verso = -1
                While Sx < Dx
                    ' Only the working copy chosen by TipoVariabileLoc is compared and swapped;
                    ' the other two stay as filled above.
                    Select Case TipoVariabileLoc
                        Case 0 'Double
                            If ArraySortMediana(Sx) > ArraySortMediana(Dx) Then
                                ScambioDouble = ArraySortMediana(Sx)
                                ArraySortMediana(Sx) = ArraySortMediana(Dx)
                                ArraySortMediana(Dx) = ScambioDouble
                                Verso = -Verso
                            End If
                        Case 1 'Single
                            If ArraySortMedianaSingleStruttura(Sx) > ArraySortMedianaSingleStruttura(Dx) Then
                                AppoggioSingle = ArraySortMedianaSingleStruttura(Sx)
                                ArraySortMedianaSingleStruttura(Sx) = ArraySortMedianaSingleStruttura(Dx)
                                ArraySortMedianaSingleStruttura(Dx) = AppoggioSingle
                                Verso = -Verso
                            End If
                        Case 2 'Integer
                            If ArraySortMedianaIntegerStruttura(Sx) > ArraySortMedianaIntegerStruttura(Dx) Then
                                AppoggioInteger = ArraySortMedianaIntegerStruttura(Sx)
                                ArraySortMedianaIntegerStruttura(Sx) = ArraySortMedianaIntegerStruttura(Dx)
                                ArraySortMedianaIntegerStruttura(Dx) = AppoggioInteger
                                Verso = -Verso
                            End If
                    End Select
                    If Verso < 0 Then
                        Sx = Sx + 1
                    Else
                        Dx = Dx - 1
                    End If
                End While

                'Controllo se il range selezionato e' prossimo alla fine
                If Sx + 1 < CU Then
                    ' The right part Sx+1..CU is pushed only if it holds at least two elements;
                    ' the left part is handled next by lowering CU and looping, so each partition
                    ' adds at most one stack entry.
                    Pn = Pn + 1
                    SortElemento(Pn, 1) = Sx + 1
                    SortElemento(Pn, 2) = CU
                End If

                ' Sx is the pivot's final index, so it belongs to neither part; when the left part
                ' has fewer than two elements the While ends and the next range is popped.
                CU = Sx - 1
                GoTo AncoraLoop

            End While
            'FINE operazioni di sort...

            GoTo WhilePn

        End If

' Statistics section, also re-entered from SubSortErr after an Excel failure; the flag is then
' False, so the built-in path runs on the already sorted copy.
BypassExcel001:

        Select Case TipoVariabileLoc
            Case 0
                Select Case FlagPresenzaInstallazioneExcel
                    Case False
                        'Nel caso di mediana su valori double
                        If MyNumeroPari(MaxArray) Then
                            AppoggioDouble = 0.5
                            IndiceMediana = CInt(MaxArray / 2)
                            Mediana = ArraySortMediana(IndiceMediana) * AppoggioDouble + ArraySortMediana(IndiceMediana + 1) * AppoggioDouble
                        Else
                            IndiceMediana = CInt((MaxArray + 1) / 2)
                            Mediana = ArraySortMediana(IndiceMediana)
                        End If

                        ' MyPercentile receives the count, the sorted array and a percentage on a
                        ' 0..100 scale: 33.33.. and 66.66.. for the terciles, 25 and 75 for the
                        ' quartiles. The middle quartile reuses the median computed above.
                        Terzile1 = MyPercentile(MaxArray, ArraySortMediana, 1 / 3 * 100)
                        Terzile2 = MyPercentile(MaxArray, ArraySortMediana, 2 / 3 * 100)

                        Quartile1 = MyPercentile(MaxArray, ArraySortMediana, 25)
                        Quartile2 = Mediana
                        Quartile3 = MyPercentile(MaxArray, ArraySortMediana, 75)

                    Case ValoreTrue
                        'Calcolo tramite Excel
                        ErroreExcel = 1
                        InizializzaOutputExcel()
                        For I = 1 To MaxArray
                            ' Str puts a leading space before non-negative numbers, which Trim
                            ' removes before each sorted value is handed to InserisciCellaExcel.
                            TestoRiga = Trim(Str(ArraySortMediana(I)))
                            InserisciCellaExcel(1, I, TestoRiga, 1)
                        Next
                        ' The percentile range runs from A1 to A followed by the count, for
                        ' example A1:A12 for twelve values.
                        CellaIniz = "A" & Trim(Str(1))
                        CellaFin = "A" & Trim(Str(MaxArray))
                        Arg = oExcel.Range(CellaIniz & ":" & CellaFin)

                        ' Excel's PERCENTILE takes a fraction from 0 to 1; the terciles here use
                        ' 0.33333 and 0.66666, truncated thirds, while the built-in path passes
                        ' 1/3 and 2/3 of 100.
                        VR = 0.33333
                        Terzile1 = oExcel.percentile(Arg, VR)
                        VR = 0.66666
                        Terzile2 = oExcel.percentile(Arg, VR)

                        VR = 0.25
                        Quartile1 = oExcel.percentile(Arg, VR)
                        VR = 0.5
                        Quartile2 = oExcel.percentile(Arg, VR)
                        ' Here the median is the 50th percentile, so Mediana and Quartile2 hold
                        ' the same value.
                        Mediana = Quartile2
                        VR = 0.75
                        Quartile3 = oExcel.percentile(Arg, VR)

                        ' Alerts are turned off so Quit does not wait on a save prompt.
                        ' ErroreExcel is cleared only after Excel has closed, so a failure while
                        ' quitting still takes the recovery path.
                        oExcel.DisplayAlerts = False
                        oExcel.Quit()
                        oExcel = Nothing
                        ErroreExcel = 0
                End Select

                'Caso double
                MediaAritmetica = 0
                ' The mean is summed over the original-order copy; for MaxArray values it is that
                ' sum divided by MaxArray.
                For I = 1 To MaxArray
                    MediaAritmetica = MediaAritmetica + ArraySortMedianaStruttura(I)
                Next
                MediaCalcolata = MediaAritmetica / MaxArray

                ' Each coding loop walks the original-order copy and writes the class at the same
                ' index, and a value equal to a threshold falls in the upper class. Example:
                ' inputs 4,1,3,2 give median 2.5 and mean 2.5, so ArrayMediaCodificata and
                ' ArrayMedianaCodificata both become 2,1,2,1.
                For I = 1 To MaxArray
                    If ArraySortMedianaStruttura(I) < MediaCalcolata Then
                        ArrayMediaCodificata(I) = 1
                    Else
                        ArrayMediaCodificata(I) = 2
                    End If
                Next

                For I = 1 To MaxArray
                    If ArraySortMedianaStruttura(I) < Mediana Then
                        ArrayMedianaCodificata(I) = 1
                    Else
                        ArrayMedianaCodificata(I) = 2
                    End If
                Next

                ' Thresholds are tested in rising order, so each value gets the first class whose
                ' bound it lies below; this relies on Terzile1 ≤ Terzile2, which percentiles of
                ' sorted data satisfy.
                For I = 1 To MaxArray
                    If ArraySortMedianaStruttura(I) < Terzile1 Then
                        ArrayTerziliCodificati(I) = 1
                    Else
                        If ArraySortMedianaStruttura(I) < Terzile2 Then
                            ArrayTerziliCodificati(I) = 2
                        Else
                            ArrayTerziliCodificati(I) = 3
                        End If
                    End If
                Next

                ' Quartile classes run 1..4 by the same strictly-below rule; a value exactly at
                ' the median gets class 3 here when Quartile3 is larger, whereas the median coding
                ' gives it 2.
                For I = 1 To MaxArray
                    If ArraySortMedianaStruttura(I) < Quartile1 Then
                        ArrayQuartiliCodificati(I) = 1
                    Else
                        If ArraySortMedianaStruttura(I) < Quartile2 Then
                            ArrayQuartiliCodificati(I) = 2
                        Else
                            If ArraySortMedianaStruttura(I) < Quartile3 Then
                                ArrayQuartiliCodificati(I) = 3
                            Else
                                ArrayQuartiliCodificati(I) = 4
                            End If
                        End If
                    End If
                Next


                Select Case IndiceLocaleElaborazione
                    Case 1
                        'ESTAZIONE DI SINTESI
                        'NB: ARRAY DA STAMPARE PER OGNI NUCLEO: ArrayMedianaCodificata
                        '                                       ArrayTerziliCodificati
                        '                                       ArrayQuartiliCodificati
                        '    ARRAY DA STAMPARE PER TILES:       MedianaDensitàGeneraleBackgroundOFF
                        '                                       MediaDensitàGeneraleBackgroundOFF
                    Case 2
                        'ESTAZIONE DI SINTESI
                        'NB: ARRAY DA STAMPARE PER OGNI NUCLEO: ArrayMedianaCodificata
                        '                                       ArrayTerziliCodificati
                        '                                       ArrayQuartiliCodificati
                        'ARRAY DA STAMPARE PER TILES:           MedianaDensitàTilesBackgroundOFF
                        '                                       MediaDensitàTilesBackgroundOFF

                    Case 3
                        'ESTAZIONE DI SINTESI
                        'NB: ARRAY DA STAMPARE PER OGNI NUCLEO: ArrayMedianaCodificata
                        '                                       ArrayTerziliCodificati
                        '                                       ArrayQuartiliCodificati
                        'ARRAY DA STAMPARE PER TILES:           MedianaDensitàGeneraleBackgroundON
                        '                                       MediaDensitàGeneraleBackgroundON

                    Case 4
                        'ESTAZIONE DI SINTESI
                        'NB: ARRAY DA STAMPARE PER OGNI NUCLEO: ArrayMedianaCodificata
                        '                                       ArrayTerziliCodificati
                        '                                       ArrayQuartiliCodificati
                        'ARRAY DA STAMPARE PER TILES:           MedianaDensitàTilesBackgroundON
                        '                                       MediaDensitàTilesBackgroundON
                End Select

            ' An even count leaves no fraction in MaxArray / 2. MaxArray = 6 gives 3.0, averaging
            ' elements 3 and 4; MaxArray = 5 gives 2.5, Fix keeps 2, and element 3 is taken.
            Case 1 'Single

                AppoggioSingle = CSng(MaxArray / 2)
                AppoggioInteger = CInt(Fix(AppoggioSingle))

                If (AppoggioSingle - AppoggioInteger) = 0 Then
                    MediaArr = (ArraySortMedianaSingleStruttura(AppoggioInteger) + ArraySortMedianaSingleStruttura(AppoggioInteger + 1)) / 2
                Else
                    MediaArr = ArraySortMedianaSingleStruttura(AppoggioInteger + 1)
                    'IMPORTANTE: Sara' sufficiente considerare tale valore pari alla mediana per effettuare
                    '            la codifica.
                End If

                ' Only ArrayMedianaCodificata is written for Single and Integer input; the mean,
                ' tercile and quartile arrays keep whatever they held before.
                For I = 1 To MaxArray
                    If ArraySingleInputMediana(I) < MediaArr Then
                        ArrayMedianaCodificata(I) = 1
                    Else
                        ArrayMedianaCodificata(I) = 2
                    End If
                Next

            Case 2 'Integer

                AppoggioSingle = CSng(MaxArray / 2)
                AppoggioInteger = CInt(Fix(AppoggioSingle))

                If (AppoggioSingle - AppoggioInteger) = 0 Then
                    ' The / operator gives a floating result, so middle integers 3 and 4 yield 3.5
                    ' rather than a truncated 3.
                    MediaArr = (ArraySortMedianaIntegerStruttura(AppoggioInteger) + ArraySortMedianaIntegerStruttura(AppoggioInteger + 1)) / 2
                Else
                    MediaArr = ArraySortMedianaIntegerStruttura(AppoggioInteger + 1)
                    'IMPORTANTE: Sara' sufficiente considerare tale valore pari alla mediana per effettuare
                    '            la codifica.
                End If

                For I = 1 To MaxArray
                    If ArrayIntegerInputMediana(I) < MediaArr Then
                        ArrayMedianaCodificata(I) = 1
                    Else
                        ArrayMedianaCodificata(I) = 2
                    End If
                Next

        End Select


        Exit Sub

' Reached from the copy loops when a -1 marker is found; after the warning and the restart message
' the program ends, so a caller never receives partial results.
GoToLoop0_FindingErrorInSortCenterMedian:  'e Terzili..

        MsgFormMessage = "WARNING: A MISSING CASE WAS FOUND"
        ButtonsFormMessage = 1
        ApriFormMessage(1)
        MsgRestartMyProgramBasic("")
        End

SubSortErr:

        ' An error while ErroreExcel is 1 closes Excel, marks it unavailable and resumes at
        ' BypassExcel001; the flag stays False afterwards, so later calls in the same run go
        ' straight to the built-in statistics.
        If ErroreExcel = 1 Then
            ErroreExcel = 0
            ChiudiExcel()
            FlagPresenzaInstallazioneExcel = False
            Resume BypassExcel001
        End If

        ' For every other error, Reset closes files opened with FileOpen before the message is
        ' shown and the program ends.
        Reset()

        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (SubSortErr)"
        rit = DisplayMessaggio(TestoMessaggio, vbCritical)
        End

    End Sub

    ' Routine SubSortDataFile:
    '       Ordina in ordine crescente di data il vector ArrayDataFiles
    '       (e in parallelo il vector ArrayNomeFiles)


    Public Sub SubSortDataFile(ByRef ArrayNomeFiles() As String, ByRef ArrayDataFiles() As Date)

        ' Only indices 1..UBound(ArrayNomeFiles) are sorted, so element 0 of both arrays stays
        ' where it is; ArrayDataFiles must reach at least the same upper bound.
        Dim MaxArray As Integer : MaxArray = UBound(ArrayNomeFiles)

        Dim CD1%, CU%, Sx%, Dx%, Verso%
        Dim AppoggioString$
        Dim AppoggioDate As Date

        'Algoritmo Quicksort (non ricorsivo)

        Dim SortElement(50, 2) As Short

        ' Same stack-based quicksort as in SubSortMediana, keyed on the date; each date swap is
        ' mirrored in the name array, so each name stays paired with its date.
        Pn = 1
        SortElement(Pn, 1) = 1      'Denota l'inizio di un range
        SortElement(Pn, 2) = MaxArray 'Denota la fine   "   "    "

WhilePn:
        If Pn > 0 Then
            CD1 = SortElement(Pn, 1)
            CU = SortElement(Pn, 2)
            Pn = Pn - 1

AncoraLoop:
            While CU > CD1
                Sx = CD1
                Dx = CU
                Verso = -1
                While Sx < Dx
                    ' ordine crescente  = >
                    ' ordine decrescente = <
                    If ArrayDataFiles(Sx) > ArrayDataFiles(Dx) Then
                        ' Equal dates are never swapped with each other directly, but the order is
                        ' not stable: dates 2,2,1 with names a,b,c end as c,b,a, so names that
                        ' share a date can change order.
                        AppoggioDate = ArrayDataFiles(Sx)
                        ArrayDataFiles(Sx) = ArrayDataFiles(Dx)
                        ArrayDataFiles(Dx) = AppoggioDate
                        AppoggioString = ArrayNomeFiles(Sx)
                        ArrayNomeFiles(Sx) = ArrayNomeFiles(Dx)
                        ArrayNomeFiles(Dx) = AppoggioString
                        Verso = -Verso
                    End If
                    If Verso < 0 Then
                        Sx = Sx + 1
                    Else
                        Dx = Dx - 1
                    End If
                End While

                'Controllo se il range selezionato e' prossimo alla fine
                If Sx + 1 < CU Then
                    ' Pushing only the right part and looping on the left adds one stack entry per
                    ' partition at most; the range table has 50 rows.
                    Pn = Pn + 1
                    SortElement(Pn, 1) = Sx + 1
                    SortElement(Pn, 2) = CU
                End If

                CU = Sx - 1
                GoTo AncoraLoop

            End While
            'FINE operazioni di sort...

            GoTo WhilePn
        End If

    End Sub


    ''' <summary>
    ''' Sorts elements 1..ContatoreTilesElaborati of one row of DensitàCellulePositiveTile in
    ''' ascending order, in place; the row is chosen by IndiceTipoBackgroundTile, which must be set
    ''' before the call, and the other rows are not reordered with it. It uses the same
    ''' non-recursive quicksort and Short range table as the other sorts.
    ''' </summary>
    Public Sub SubSortTiles(ByVal ContatoreTilesElaborati As Integer, ByRef DensitàCellulePositiveTile(,) As Single)

        Dim MaxArray As Integer = ContatoreTilesElaborati

        Dim CD1%, CU%, Sx%, Dx%, Verso%
        Dim AppoggioSingle!

        'La DIMENSIONE 1 dell'Array contiene i valori degli Indici relativi alle diverse situazioni
        ' di elaborazione, la dimensione 2, invece, contiene gli elementi da ordinare.

        'Algoritmo Quicksort (non ricorsivo)
        Dim SortElement(50, 2) As Short

        Pn = 1
        SortElement(Pn, 1) = 1      'Denota l'inizio di un range
        SortElement(Pn, 2) = MaxArray 'Denota la fine   "   "    "

WhilePn:
        If Pn > 0 Then
            CD1 = SortElement(Pn, 1)
            CU = SortElement(Pn, 2)
            Pn = Pn - 1

AncoraLoop:
            While CU > CD1
                Sx = CD1
                Dx = CU
                Verso = -1
                While Sx < Dx
                    If DensitàCellulePositiveTile(IndiceTipoBackgroundTile, Sx) > DensitàCellulePositiveTile(IndiceTipoBackgroundTile, Dx) Then
                        AppoggioSingle = DensitàCellulePositiveTile(IndiceTipoBackgroundTile, Sx)
                        DensitàCellulePositiveTile(IndiceTipoBackgroundTile, Sx) = DensitàCellulePositiveTile(IndiceTipoBackgroundTile, Dx)
                        DensitàCellulePositiveTile(IndiceTipoBackgroundTile, Dx) = AppoggioSingle
                        Verso = -Verso
                    End If
                    If Verso < 0 Then
                        Sx = Sx + 1
                    Else
                        Dx = Dx - 1
                    End If
                End While

                'Controllo se il range selezionato e' prossimo alla fine
                If Sx + 1 < CU Then
                    Pn = Pn + 1
                    SortElement(Pn, 1) = Sx + 1
                    SortElement(Pn, 2) = CU
                End If

                ' CU drops to the pivot's left neighbour and the jump re-tests the outer While,
                ' which ends once that left part has fewer than two elements.
                CU = Sx - 1

                GoTo AncoraLoop
            End While

            'FINE operazioni di sort...

            GoTo WhilePn

        End If

    End Sub

    ''' <summary>
    ''' Reverses, in place, the order of elements 1..MaxArray in each *Sort array listed below, so
    ''' one index still refers to the same item in every array; element 0 and anything past MaxArray
    ''' stay put, and calling it twice restores the original order.
    ''' </summary>
    Public Sub InvertiMatriceSubSort2(ByVal MaxArray As Integer)

        Dim N%
        Dim CentroArray As Integer

        ' CentroArray is MaxArray / 2 rounded down: 4 gives the swaps (1,4) and (2,3); 5 gives
        ' (1,5) and (2,4), leaving element 3 in the middle.
        If (MaxArray / 2 - Int(MaxArray / 2)) = 0 Then
            CentroArray = CInt(MaxArray / 2)
        Else
            CentroArray = CInt((MaxArray - 1) / 2)
        End If

        ' N walks down from MaxArray while K walks up, so each pass swaps the mirror positions K
        ' and MaxArray + 1 - K.
        N = MaxArray

        Dim AppoggioSingle As Single
        ' The Picco arrays are swapped through the Byte temporary, all the others through the
        ' Single one.
        Dim AppoggioByte As Byte

        For K = 1 To CentroArray
            'Misure Classiche
            AppoggioSingle = AreaNucleoSort(K)
            AreaNucleoSort(K) = AreaNucleoSort(N)
            AreaNucleoSort(N) = AppoggioSingle
            AppoggioSingle = PerimetroSort(K)
            PerimetroSort(K) = PerimetroSort(N)
            PerimetroSort(N) = AppoggioSingle
            AppoggioSingle = MinMaxSort(K)
            MinMaxSort(K) = MinMaxSort(N)
            MinMaxSort(N) = AppoggioSingle
            AppoggioSingle = MaxMaxSort(K)
            MaxMaxSort(K) = MaxMaxSort(N)
            MaxMaxSort(N) = AppoggioSingle
            AppoggioSingle = AspectRatioSort(K)
            AspectRatioSort(K) = AspectRatioSort(N)
            AspectRatioSort(N) = AppoggioSingle
            AppoggioSingle = RoundnessSort(K)
            RoundnessSort(K) = RoundnessSort(N)
            RoundnessSort(N) = AppoggioSingle
            'Misure Ottiche GL
            AppoggioSingle = GLMinimoSort(K)
            GLMinimoSort(K) = GLMinimoSort(N)
            GLMinimoSort(N) = AppoggioSingle
            AppoggioSingle = GLMassimoSort(K)
            GLMassimoSort(K) = GLMassimoSort(N)
            GLMassimoSort(N) = AppoggioSingle
            AppoggioSingle = GLMedioSort(K)
            GLMedioSort(K) = GLMedioSort(N)
            GLMedioSort(N) = AppoggioSingle
            AppoggioSingle = LRedMedioSort(K)
            LRedMedioSort(K) = LRedMedioSort(N)
            LRedMedioSort(N) = AppoggioSingle
            AppoggioSingle = LGreenMedioSort(K)
            LGreenMedioSort(K) = LGreenMedioSort(N)
            LGreenMedioSort(N) = AppoggioSingle
            AppoggioSingle = LBlueMedioSort(K)
            LBlueMedioSort(K) = LBlueMedioSort(N)
            LBlueMedioSort(N) = AppoggioSingle
            AppoggioSingle = ODIntegrataGLSort(K)
            ODIntegrataGLSort(K) = ODIntegrataGLSort(N)
            ODIntegrataGLSort(N) = AppoggioSingle
            AppoggioSingle = ODIntegrataRedSort(K)
            ODIntegrataRedSort(K) = ODIntegrataRedSort(N)
            ODIntegrataRedSort(N) = AppoggioSingle
            AppoggioSingle = ODIntegrataGreenSort(K)
            ODIntegrataGreenSort(K) = ODIntegrataGreenSort(N)
            ODIntegrataGreenSort(N) = AppoggioSingle
            AppoggioSingle = ODIntegrataBlueSort(K)
            ODIntegrataBlueSort(K) = ODIntegrataBlueSort(N)
            ODIntegrataBlueSort(N) = AppoggioSingle
            AppoggioByte = PiccoGlSort(K)
            PiccoGlSort(K) = PiccoGlSort(N)
            PiccoGlSort(N) = AppoggioByte
            AppoggioByte = PiccoRedSort(K)
            PiccoRedSort(K) = PiccoRedSort(N)
            PiccoRedSort(N) = AppoggioByte
            AppoggioByte = PiccoGreenSort(K)
            PiccoGreenSort(K) = PiccoGreenSort(N)
            PiccoGreenSort(N) = AppoggioByte
            AppoggioByte = PiccoBlueSort(K)
            PiccoBlueSort(K) = PiccoBlueSort(N)
            PiccoBlueSort(N) = AppoggioByte
            'Altre direttamente legate
            AppoggioSingle = DensitaOtticaMediaGLSort(K)
            DensitaOtticaMediaGLSort(K) = DensitaOtticaMediaGLSort(N)
            DensitaOtticaMediaGLSort(N) = AppoggioSingle
            AppoggioSingle = DensitaOtticaMediaRedSort(K)
            DensitaOtticaMediaRedSort(K) = DensitaOtticaMediaRedSort(N)
            DensitaOtticaMediaRedSort(N) = AppoggioSingle
            AppoggioSingle = DensitaOtticaMediaGreenSort(K)
            DensitaOtticaMediaGreenSort(K) = DensitaOtticaMediaGreenSort(N)
            DensitaOtticaMediaGreenSort(N) = AppoggioSingle
            AppoggioSingle = DensitaOtticaMediaBlueSort(K)
            DensitaOtticaMediaBlueSort(K) = DensitaOtticaMediaBlueSort(N)
            DensitaOtticaMediaBlueSort(N) = AppoggioSingle
            AppoggioSingle = SDODGLSort(K)
            SDODGLSort(K) = SDODGLSort(N)
            SDODGLSort(N) = AppoggioSingle
            AppoggioSingle = SDODRedSort(K)
            SDODRedSort(K) = SDODRedSort(N)
            SDODRedSort(N) = AppoggioSingle
            AppoggioSingle = SDODGreenSort(K)
            SDODGreenSort(K) = SDODGreenSort(N)
            SDODGreenSort(N) = AppoggioSingle
            AppoggioSingle = SDODBlueSort(K)
            SDODBlueSort(K) = SDODBlueSort(N)
            SDODBlueSort(N) = AppoggioSingle
            ' Any new array in this family must also be swapped here, or its rows would stop
            ' matching the reversed ones.
            N = N - 1
        Next

    End Sub



    ''' <summary>
    ''' Builds a 24-bit RGB bitmap from three channel matrices and saves it in the format named by
    ''' ActiveFileExt, not by the extension inside OutputFileName; it returns 0 on the success path,
    ''' and any unrecovered error ends the program.
    ''' </summary>
    Public Function SaveBMPRGBColor(ByVal OutputFileName As String, ByVal LocWidth As Integer, ByVal LocHeight As Integer, ByVal MatriceRedInInput(,) As Byte, ByVal MatriceGreenInInput(,) As Byte, ByVal MatriceBlueInInput(,) As Byte) As Integer


        On Error GoTo SaveBMPRGBColorErr

        Dim Cntx As Integer
        Dim bmp As Bitmap
        Dim TmpBit As Color
        Dim CntY As Integer
        Dim EstensioneFile$
        Dim RRed, GGreen, BBlue As Integer

        Dim ErroreLoc As Byte
        Dim Riprovato As Boolean = False

        ErroreLoc = 0

        ' ErroreLoc tells the handler which stage failed: at 1 the program ends with a message,
        ' and at 2 (saving) the save is retried once under a temporary file name.
        ErroreLoc = 1

        ' The bitmap is LocWidth pixels wide and LocHeight pixels tall: the first matrix index is
        ' the column (x) and the second the row (y). Each matrix must span at least 0..LocWidth-1
        ' by 0..LocHeight-1.
        bmp = New Bitmap(LocWidth, LocHeight, Imaging.PixelFormat.Format24bppRgb)
        For Cntx = 0 To LocWidth - 1
            For CntY = 0 To LocHeight - 1
                RRed = MatriceRedInInput(Cntx, CntY)
                GGreen = MatriceGreenInInput(Cntx, CntY)
                BBlue = MatriceBlueInInput(Cntx, CntY)
                ' Color.FromArgb with three arguments gives an opaque colour; each channel must be
                ' 0..255, which the Byte matrices ensure.
                TmpBit = Color.FromArgb(RRed, GGreen, BBlue)
                ' SetPixel is called once per pixel, and DoEvents after each one keeps the window
                ' responsive; a 1000×1000 image pumps the message queue a million times, and user
                ' actions can run during the loop.
                bmp.SetPixel(Cntx, CntY, TmpBit)
                Application.DoEvents()
            Next CntY
        Next Cntx


        ErroreLoc = 0

GotoSaveDirectly:
        'Codice per Salvare il file
        ErroreLoc = 2
        ' An extension other than BMP, TIF or JPG matches no Case, so nothing is written, yet the
        ' success message below still appears.
        EstensioneFile = UCase(ActiveFileExt)

        Select Case EstensioneFile

            Case "BMP"
                ' GetFullPath resolves a relative OutputFileName against the current directory
                ' before the save.
                bmp.Save(IO.Path.GetFullPath(OutputFileName), Imaging.ImageFormat.Bmp)
            Case "TIF"
                bmp.Save(IO.Path.GetFullPath(OutputFileName), Imaging.ImageFormat.Tiff)
            Case "JPG"
                bmp.Save(IO.Path.GetFullPath(OutputFileName), Imaging.ImageFormat.Jpeg)

        End Select

        MsgFormMessage = "OK: FILE HAS BEEN SAVED!"
        ButtonsFormMessage = 1
        ApriFormMessage(1)
        ErroreLoc = 0
        SaveBMPRGBColor = 0
        Exit Function


SaveBMPRGBColorErr:

        ' A failed save is retried once under the name from SelezionaFileTemporaneoAttivo, which
        ' is also stored in FileBmpTmpAttivo. A second failure ends with the message below.
        If ErroreLoc = 2 And Not Riprovato Then
            Riprovato = True
            OutputFileName = SelezionaFileTemporaneoAttivo()
            FileBmpTmpAttivo = OutputFileName
            Resume GotoSaveDirectly
        End If

        ' Str(ErroreLoc) shows 1 for a failure while building the bitmap and 2 for a failure at
        ' the save stage once the single retry has been used.
        MsgBox("Error: Routine SaveBMPRGBColor " & Str(ErroreLoc))
        End

    End Function

End Module
