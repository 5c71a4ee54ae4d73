' Runs an automatic cell count over every measured image of one case and then reports the totals.
' A first loop loads each image and can show it on screen. It runs the area count once, or twice
' (removal off, then on) when batch work uses peripheral background removal, and then clears the
' per-image AOI, rectangle and colour-threshold state. A second loop sums row 0 of the global
' counter arrays over all images, and the result is appended as one tab-separated line to a
' numbered temporary file. Only when all batch files are to be saved is a detailed Excel workbook
' also written, after which shared form state is put back and the form closes.
Imports System.Math
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

    Private Sub ElaborazioneAnalisiBatchFormAutocount()

        ' Any runtime error in the body jumps to ErrHandler, which shows the error and then ends
        ' the whole program.
        On Error GoTo ErrHandler

        Dim sValoreArea As String
        Dim sValoreCelluleTrovate As String
        Dim sCellDensity As String
        Dim sValoreAreaPeriferica As String
        Dim sValoreCelluleTrovatePeriferica As String
        Dim sCellDensityPeriferica As String

        Dim dValoreArea As Double
        Dim fValoreCelluleTrovate As Single
        Dim dValoreAreaGlobale As Double
        Dim dAreaAutoTotEsclusionePeriferica As Double
        Dim fAutoTotEsclusionePeriferica As Single
        Dim dAreaGlobaleEsclusionePeriferica As Double

        ' Each of these arrays has five slots (indices 0 to 4), but only slot 0 is filled below,
        ' because x stays 0.
        Dim dSumValoreArea(4) As Double
        Dim fSumValoreCelluleTrovate(4) As Single
        Dim dSumValoreAreaGlobale(4) As Double
        Dim dAreaAutoTotEsclusionePerifericaTot(4) As Double
        Dim fAutoTotEsclusionePerifericaTot(4) As Single
        Dim fCellDensityEsclusionePerifericaTot(4) As Double

        Dim TestoRiga As String
        Dim TestoCol1 As String
        Dim TestoCol2 As String
        Dim PrefissoRiga As String

        ' Chr(9) is the tab character, so the summary line is tab-separated.
        Dim Separatore As String = Chr(9)

        Dim x As Integer
        Dim IndiceCaso As Integer
        Dim i As Integer
        Dim NomeFileResult As String

        ' BackSave keeps the caller's background mode so it can be put back after the two-pass
        ' counting and on both normal exits.
        Dim BackSave As Byte = FlagGestioneBackgroundPeriferico
        Dim BackToDisplay As Byte
        Dim ColoreSottoponomePeriferico As String = ""
        ' Modes 1 and 2 both turn on the peripheral columns and differ only in the colour word
        ' used in the Excel labels. Mode 0, or any other value, leaves BackToDisplay at 0 and the
        ' colour word empty.
        Select Case FlagGestioneBackgroundPeriferico
            Case 0
                BackToDisplay = 0
            Case 1
                BackToDisplay = 1
                ColoreSottoponomePeriferico = "white"
            Case 2
                BackToDisplay = 1
                ColoreSottoponomePeriferico = "black"
        End Select

        RidimensionaAzzeraArrayTotalizzantiAutocount()

        ' The workbook name joins the case title and the shared date-time prefix. Any older file
        ' with this name is removed first, so the existence check before saving normally finds
        ' nothing.
        NomeFileResult = PathFilesRisultati & "\" & TitoloCaso & " " & PrefissoDataOraFileGlobal & ".xlsx"
        If FileExists(NomeFileResult) Then
            OnlyKill(1, NomeFileResult)
        End If

        ' Index 0 is unused; slots 1 to ContaVideateMisurate hold the short image number shown in
        ' the Excel row labels. With zero measured images neither loop runs and every sum stays
        ' zero.
        ReDim StringaNumeroImmagineSequenza(ContaVideateMisurate)

        For IndiceCaso = 1 To ContaVideateMisurate

            ' A positive modification counter means the region arrays must be resized before this
            ' image is processed; the counter is cleared first.
            If ContatoreModificaArraysContaRegioni > 0 Then
                ContatoreModificaArraysContaRegioni = 0
                RidimensionaArraysContaRegioni()
            End If

            'con i coefficienti di calibrazione area e perimetro non c'è niente da fare
            'Display ImageNumber... e ImageName... vengono fatte con ExecutePrintFormatS...
            NumeroPaginaAttiva = IndiceCaso
            OttieniNomiFileContatoreAutomaticoAutocount()
            ' NumeroPaginaAttiva selects the image whose file names are fetched. The label stored
            ' here is a short piece cut from the end of that name, first through MyRight and then
            ' through MyLeft.
            StringaNumeroImmagineSequenza(IndiceCaso) = MyLeft(MyRight(NomeImmagineContatoreAutomatico, 7), 2)
            ' The bitmap is read and its original matrices saved only when the image-data file
            ' exists; LoadImageData and SetAOIFlags run either way.
            If VerificaEsistenzaFileImageData() Then
                ReadBMPFormAutoCount()
                SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, _
                                               AltezzaImmagineFormAutoCount)
            End If

            LoadImageData(0)
            SetAOIFlags()

            If FlagVisualizzazioneAutocount Then
                InizializzaPosizioneImmagineFormAutoCount()
                ' Negating the scroll value moves the picture up by the scrolled amount, so a
                ' scroll value of 150 gives Top = -150.
                ImmagineFormAutoCount.Top = VScroll1.Value * -1
                DisplayImmagineFormAutoCount(1)
            End If

            ' DoEvents lets the form repaint and handle input between the heavy steps of each
            ' image.
            System.Windows.Forms.Application.DoEvents()

            ' Without peripheral removal a single counting pass is run.
            If BackToDisplay = 0 Then
                ConteggiaAreeTrovate(8)
            End If

            ' With removal on, the first pass runs with the mode forced to 0 to get plain counts.
            ' The saved mode is then restored for a second pass, which gives the counts that
            ' exclude the peripheral background. The mode must be restored before the second call,
            ' or both passes would run the same way. When BackToDisplay is 1 but
            ' FlagElaborazioneBatch is false, neither block calls the counter.
            If FlagElaborazioneBatch And BackToDisplay = 1 Then
                FlagGestioneBackgroundPeriferico = 0
                ConteggiaAreeTrovate(8)
                FlagGestioneBackgroundPeriferico = BackSave
                ConteggiaAreeTrovate(8)
            End If

            System.Windows.Forms.Application.DoEvents()

            ' The display toggle, nucleus markers, AOI, rectangles and colour threshold are reset
            ' so that the next image starts from a clean state.
            ToggleDisplayFormAutoCount = 0
            ContatoreMarkerNuclei = 0

            SvuotaRidimensionaAOI()
            SvuotaRidimensionaRettangoli()
            RidimensionaSogliaColore()

            ContatoreGeneralePassaggiBatch += 1

        Next IndiceCaso

        ' The accumulators are zeroed before summing the per-image values stored at row x of each
        ' global array.
        dValoreArea = 0.0#
        fValoreCelluleTrovate = 0.0!
        dValoreAreaGlobale = 0.0#
        dAreaAutoTotEsclusionePeriferica = 0.0#
        fAutoTotEsclusionePeriferica = 0.0!
        dAreaGlobaleEsclusionePeriferica = 0.0#

        x = 0

        ' Example: two images with areas of 0.25 and 0.35 mm² and 40 and 50 cells give
        ' dValoreAreaGlobale 0.6 and fValoreCelluleTrovate 90. The peripheral sums grow only in
        ' batch mode with removal on; otherwise they stay 0.
        For IndiceCaso = 1 To ContaVideateMisurate

            dValoreArea += ContatoreGlobaleAreaCellulePositiveAutocount(x, IndiceCaso)
            fValoreCelluleTrovate += ContatoreGlobaleCellulePositiveAutocount(x, IndiceCaso)
            dValoreAreaGlobale += AreaGlobaleMillimetriQuadratiAutocount(x, IndiceCaso)
            If FlagElaborazioneBatch And BackToDisplay = 1 Then
                dAreaAutoTotEsclusionePeriferica += ContatoreAreaAutoEsclusionePerifericaGlobal(x, IndiceCaso)
                fAutoTotEsclusionePeriferica += ContatoreAutoEsclusionePerifericaGlobal(x, IndiceCaso)
                dAreaGlobaleEsclusionePeriferica += AreaAutoTotEsclusionePerifericaGlobal(x, IndiceCaso)
            End If

        Next IndiceCaso

        dSumValoreArea(x) = dValoreArea
        fSumValoreCelluleTrovate(x) = fValoreCelluleTrovate
        dAreaAutoTotEsclusionePerifericaTot(x) = dAreaAutoTotEsclusionePeriferica
        fAutoTotEsclusionePerifericaTot(x) = fAutoTotEsclusionePeriferica

        ' Str writes a leading space before non-negative numbers and always uses a period as the
        ' decimal point; Trim removes the space.
        sValoreArea = Trim(Str(dSumValoreArea(x)))
        sValoreCelluleTrovate = Trim(Str(fSumValoreCelluleTrovate(x)))
        ' Density is the cell count divided by the global area in mm². With the example above, 90
        ' / 0.6 = 150. A zero area writes "0" instead of dividing.
        If dValoreAreaGlobale > 0 Then
            sCellDensity = Trim(Str(fSumValoreCelluleTrovate(x) / dValoreAreaGlobale))
        Else
            sCellDensity = "0"
        End If
        sValoreAreaPeriferica = Trim(Str(dAreaAutoTotEsclusionePerifericaTot(x)))
        sValoreCelluleTrovatePeriferica = Trim(Str(fAutoTotEsclusionePerifericaTot(x)))
        If dAreaGlobaleEsclusionePeriferica > 0 Then
            sCellDensityPeriferica = Trim(Str(fAutoTotEsclusionePerifericaTot(x) / dAreaGlobaleEsclusionePeriferica))
        Else
            sCellDensityPeriferica = "0"
        End If

        ' Column order: case title, image count, global area, positive-cell area, cell count,
        ' density, then four peripheral columns only when BackToDisplay is 1, and the default cell
        ' area last. If batch mode is off, those four columns hold zeros.
        TestoCol2 = TitoloCaso
        TestoRiga = TestoCol2
        TestoCol2 = Trim(Str(ContaVideateMisurate))
        TestoRiga = TestoRiga & Separatore & TestoCol2
        TestoCol2 = Trim(Str(dValoreAreaGlobale))
        TestoRiga = TestoRiga & Separatore & TestoCol2
        TestoCol2 = sValoreArea
        TestoRiga = TestoRiga & Separatore & TestoCol2
        TestoCol2 = sValoreCelluleTrovate
        TestoRiga = TestoRiga & Separatore & TestoCol2
        TestoCol2 = sCellDensity
        TestoRiga = TestoRiga & Separatore & TestoCol2
        If BackToDisplay = 1 Then
            TestoCol2 = Trim(Str(dAreaGlobaleEsclusionePeriferica))
            TestoRiga = TestoRiga & Separatore & TestoCol2
            TestoCol2 = sValoreAreaPeriferica
            TestoRiga = TestoRiga & Separatore & TestoCol2
            TestoCol2 = sValoreCelluleTrovatePeriferica
            TestoRiga = TestoRiga & Separatore & TestoCol2
            TestoCol2 = sCellDensityPeriferica
            TestoRiga = TestoRiga & Separatore & TestoCol2
        End If
        TestoCol2 = Trim(Str(AreaDefaultCelluleAutocount))
        TestoRiga = TestoRiga & Separatore & TestoCol2

        'ex AccodaFileTmpElaborazioneBatch:

        Dim FileToBeUsed As Integer = NumeroFileTmpElaborazioneBatch(NumeroCasoInEsame)
        ' FreeFile gives an unused file number. Append mode adds this case's single line to the
        ' end of the temporary file, and the per-file row counter keeps count of the lines written
        ' to it.
        Dim nf As Integer = FreeFile()      ' Receive file # available.
        ' The temporary file used for this case comes from
        ' NumeroFileTmpElaborazioneBatch(NumeroCasoInEsame); its number is passed through
        ' CompletaNumero with 2 before the .tmp extension is added.
        Dim FileNameFullPath As String = PathSetupMyProgram & "\" & ProgramGlobalString & CompletaNumero(Trim(Str(FileToBeUsed)), 2) & ".tmp"
        FileOpen(nf, FileNameFullPath, OpenMode.Append)
        PrintLine(nf, TestoRiga)
        ContatoreRigheOutputBatch(FileToBeUsed) += 1
        FileClose(nf)

        '------------------------------------------------------------------------

        If FlagSaveAllBatchFiles = False Then
            ' When only the summary line is wanted, the background mode, resize percentage and AOI
            ' settings are restored and the form closes without building the workbook.
            System.Windows.Forms.Application.DoEvents()
            FlagGestioneBackgroundPeriferico = BackSave
            PercentageResize = MemoriaPercentageResize
            RipristinaSettaggioAOI()
            Me.Close()
            Exit Sub
        End If

        ' Column 1 holds the labels (last argument 0) and column 2 the values (last argument 1);
        ' each label row is set bold.
        InizializzaOutputExcel()
        ContatoreRigheExcel = 1
        IndiceColonnaExcel = 1
        TestoCol1 = "Area of " & Trim(Str(ContaVideateMisurate)) & " images (mm²)"
        TestoCol2 = Trim(Str(dValoreAreaGlobale))
        InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
        ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
        IndiceColonnaExcel += 1
        InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)
        ' Each optional peripheral block is preceded by a blank row, which is why the row counter
        ' is increased twice.
        If FlagElaborazioneBatch And BackToDisplay = 1 Then
            ContatoreRigheExcel += 1
            ContatoreRigheExcel += 1
            IndiceColonnaExcel = 1
            TestoCol1 = "Area of " & Trim(Str(ContaVideateMisurate)) & " images (mm²) - removal" & vbLf & "of " & ColoreSottoponomePeriferico & " background: ON)"
            TestoCol2 = Trim(Str(dAreaGlobaleEsclusionePeriferica))
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel += 1
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

        End If

        ContatoreRigheExcel += 1

        ' Row trace with removal on: global area on row 1, peripheral area on row 3, a blank row
        ' 4, image 1 on rows 5 to 7, its peripheral rows on 9 to 11, a blank row 12, and image 2
        ' starting at 13. With removal off, image 1 uses rows 3 to 5 and image 2 starts at 7.
        For i = 1 To ContaVideateMisurate

            TestoCol2 = StringaNumeroImmagineSequenza(i)
            PrefissoRiga = "IMAGE No. " & TestoCol2 & ": "

            ContatoreRigheExcel += 1
            IndiceColonnaExcel = 1
            TestoCol1 = PrefissoRiga & "Area of positive cells (µ²)"
            TestoCol2 = Trim(Str(ContatoreGlobaleAreaCellulePositiveAutocount(0, i)))
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel += 1
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

            ContatoreRigheExcel += 1
            IndiceColonnaExcel = 1
            TestoCol1 = PrefissoRiga & "No. of positive cells"
            TestoCol2 = Trim(Str(ContatoreGlobaleCellulePositiveAutocount(0, i)))
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel += 1
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

            ContatoreRigheExcel += 1
            IndiceColonnaExcel = 1
            TestoCol1 = PrefissoRiga & "No. of positive cells per mm²"
            ' Per-image density uses the same zero-area guard as the totals.
            If AreaGlobaleMillimetriQuadratiAutocount(0, i) > 0 Then
                TestoCol2 = Trim(Str(ContatoreGlobaleCellulePositiveAutocount(0, i) / AreaGlobaleMillimetriQuadratiAutocount(0, i)))
            Else : TestoCol2 = "0"
            End If
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel += 1
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

            ' Peripheral rows appear only in batch mode with removal on, and they read the
            ' exclusion arrays for image i.
            If FlagElaborazioneBatch And BackToDisplay = 1 Then

                ContatoreRigheExcel += 1
                ContatoreRigheExcel += 1

                IndiceColonnaExcel = 1
                TestoCol1 = PrefissoRiga & "Area of positive cells (µ²) (- removal of " & ColoreSottoponomePeriferico & " background: ON)"
                TestoCol2 = Trim(Str(ContatoreAreaAutoEsclusionePerifericaGlobal(0, i)))
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
                ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                IndiceColonnaExcel += 1
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

                ContatoreRigheExcel += 1
                IndiceColonnaExcel = 1
                TestoCol1 = PrefissoRiga & "No. of positive cells (- removal of " & ColoreSottoponomePeriferico & " background: ON)"
                TestoCol2 = Trim(Str(ContatoreAutoEsclusionePerifericaGlobal(0, i)))
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
                ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                IndiceColonnaExcel += 1
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

                ContatoreRigheExcel += 1
                IndiceColonnaExcel = 1
                TestoCol1 = PrefissoRiga & "No. of positive cells per mm² - removal" & vbLf & "of " & ColoreSottoponomePeriferico & " background: ON)"
                If AreaAutoTotEsclusionePerifericaGlobal(0, i) > 0 Then
                    TestoCol2 = Trim(Str(ContatoreAutoEsclusionePerifericaGlobal(0, i) / AreaAutoTotEsclusionePerifericaGlobal(0, i)))
                Else : TestoCol2 = "0"
                End If
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
                ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                IndiceColonnaExcel += 1
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

            End If

            ' A blank row separates one image's block from the next.
            ContatoreRigheExcel += 1

        Next i

        ' The TOTAL rows reuse the trimmed strings built for the summary line, so both outputs
        ' show the same numbers.
        PrefissoRiga = "TOTAL: "

        ContatoreRigheExcel += 1
        IndiceColonnaExcel = 1
        TestoCol1 = PrefissoRiga & "Area of positive cells (µ²)"
        TestoCol2 = sValoreArea
        InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
        ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
        IndiceColonnaExcel += 1
        InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

        ContatoreRigheExcel += 1
        IndiceColonnaExcel = 1
        TestoCol1 = PrefissoRiga & "No. of positive cells"
        TestoCol2 = sValoreCelluleTrovate
        InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
        ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
        IndiceColonnaExcel += 1
        InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

        ContatoreRigheExcel += 1
        IndiceColonnaExcel = 1
        ' This label appends PotenzaChar, where the other density labels spell out mm².
        TestoCol1 = PrefissoRiga & "No. of positive cells per mm" & PotenzaChar
        TestoCol2 = sCellDensity
        InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
        ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
        IndiceColonnaExcel += 1
        InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

        If FlagElaborazioneBatch And BackToDisplay = 1 Then

            ContatoreRigheExcel += 1
            ContatoreRigheExcel += 1

            IndiceColonnaExcel = 1
            TestoCol1 = PrefissoRiga & "Area of positive cells (µ²) (- removal of " & ColoreSottoponomePeriferico & " background: ON)"
            TestoCol2 = sValoreAreaPeriferica
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel += 1
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

            ContatoreRigheExcel += 1
            IndiceColonnaExcel = 1
            TestoCol1 = PrefissoRiga & "No. of positive cells (- removal of " & ColoreSottoponomePeriferico & " background: ON)"
            TestoCol2 = sValoreCelluleTrovatePeriferica
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel += 1
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

            ContatoreRigheExcel += 1
            IndiceColonnaExcel = 1
            TestoCol1 = PrefissoRiga & "No. of positive cells per mm² - removal" & vbLf & "of " & ColoreSottoponomePeriferico & " background: ON)"
            TestoCol2 = sCellDensityPeriferica
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol1, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel += 1
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCol2, 1)

        End If

        ' The file was deleted before the loop, so finding it here means the name is still taken.
        ' The user is told, the initial calibrations are restored, and End stops the program
        ' without saving.
        If File.Exists(NomeFileResult) Then

            TestoRiga = OttieniNomeFile(NomeFileResult)

            TestoCol1 = "WARNING: <" & TestoRiga & "> FILE EXISTS ALREADY"
            TestoCol2 = "IT CANNOT BE REPLACED"
            Dim TestoCol3 As String = "YOU MUST REMOVE OLD FILE FROM FOLDER AND REPEAT SAVING"
            Dim TestoCol4 As String = "YOU NEED TO RESTART " & ProgramGlobalString
            MsgFormMessage = TestoCol1 & vbLf & vbLf & TestoCol2 & vbLf & vbLf & TestoCol3 & vbLf & vbLf & TestoCol4
            ButtonsFormMessage = 129
            ApriFormMessage(1)
            RipristinaCalibrazioniIniziali()
            End
        End If

        ' The workbook is saved only after every row has been placed.
        SalvaFileExcel(NomeFileResult)

        System.Windows.Forms.Application.DoEvents()
        ' These are the same restore steps as the early exit, so both normal paths leave the
        ' background mode, resize percentage and AOI settings in the same state.
        FlagGestioneBackgroundPeriferico = BackSave
        PercentageResize = MemoriaPercentageResize
        RipristinaSettaggioAOI()
        Me.Close()

        Exit Sub

ErrHandler:

        ' The message is the upper-cased error text for Err.Number plus a fixed routine tag; after
        ' it is shown, End stops the application.
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (FullCustomAnalysisAutoCount)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Sub

End Class
