' Searches a list of candidate colour-threshold settings for the one that finds the most regions
' in the current image, and handles mouse presses on the image box. Both search functions follow
' the same steps. They restore the original RGB matrices once, then run one pass per candidate
' index. Each pass builds a binary mask, optionally cleans it, copies it into MatriceImSoglia,
' isolates regions and filters them, and records the region count. The winning setting is written
' into shared form-level fields and saved with SaveImageData(1). The mouse handlers share the
' AltPress and CtrlPress flags and the rubber-band rectangle state.
Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tunes LitMaxSetup and CutOffRGBSum by trying each index of IndexLightMaxGlob and RGBSumGlob,
    ''' and keeps the pair that yields the most regions. The basic values are used instead when the
    ''' search looks unreliable.
    ''' </summary>
    Private Function TrovaLightnessAutoCountOld(BitmapWidthLoc As Integer, BitmapHeightLoc As Integer) As Boolean

        ' Any runtime error jumps to ErrStep, which ends the whole program through End, so a call
        ' that returns always returns True.
        On Error GoTo ErrStep
        Dim rit As Object
        rit = True

        ContaPixelPositivi = 0

        Dim x As Integer
        Dim y As Integer
        Dim g As Integer
        Dim o As Integer
        Dim ColRed As Byte
        Dim ColGreen As Byte
        Dim ColBlue As Byte
        Dim ValoreSoglia As Short
        Dim somma As Integer
        Dim SommaPixel As Integer
        Dim DensitàRegionePerArea As Double
        Dim AreaRegione As Double
        Dim DensitàRegione As Double
        Dim AreaCellaRegioni As Single
        Dim RapportoCelle As Single

        Dim MemoLoopIdx As Integer
        Dim ind As Integer
        ' Indexed by pass number from 1 to NumeroLoopLightnessMaxGlob; element 0 is never written.
        Dim ArrayNumRegLoc(NumeroLoopLightnessMaxGlob) As Integer
        Dim NumRegMax As Integer
        Dim MemoNumRegMaxLoopIdx As Integer

        MemoLoopIdx = 0
        MemoNumRegMaxLoopIdx = 0
        TipoFormAttendere = 3
        FormAttendereNew.Show()
        FormAttendereNew.Label1.Text = "WAIT. PROCESSING IN PROGRESS  " + PuntinoChar + " " + PuntinoChar + " " + PuntinoChar
        System.Windows.Forms.Application.DoEvents()

        ' White-balance reset, restoring the original matrices and AutoBianco run once, before the
        ' first pass, so every candidate reads the same MatriceOriginale* data.
        AzzeraVariabiliBianco()

        Call RecuperaDallaMemoriaMatriciOriginali(CShort(BitmapWidthLoc), CShort(BitmapHeightLoc))

        AutoBianco()

' A GoTo loop: each pass increments MemoLoopIdx and tests one candidate, until the index passes
' NumeroLoopLightnessMaxGlob and control jumps to ExitStep.
LoopOnlyLightness:

        MemoLoopIdx = MemoLoopIdx + 1
        If MemoLoopIdx > NumeroLoopLightnessMaxGlob Then
            GoTo ExitStep
        End If

        ' Progress shown to the user, e.g. pass 3 of 12 gives CInt(300 / 12) = 25%.
        PercentualeProgressioneGlobale = CInt((MemoLoopIdx * 100) / NumeroLoopLightnessMaxGlob)
        FormAttendereNew.Label1.Text = "WAIT. PROCESSING IN PROGRESS  " + PuntinoChar + " " + PuntinoChar + " " + PuntinoChar _
                                                   + "    (" + Trim(Str(PercentualeProgressioneGlobale)) + "%)"
        System.Windows.Forms.Application.DoEvents()

        Dim BinaryArray(,) As Byte
        ReDim BinaryArray((BitmapWidthLoc), (BitmapHeightLoc))
        ' Slot 1 is loaded at the start of every pass and saved only once final values are chosen,
        ' at the early density exit or after the selection.
        Call LoadImageData(1)

        ' The same index picks both the lightness limit and the RGB-sum cut-off, so the two arrays
        ' must be parallel and hold at least NumeroLoopLightnessMaxGlob entries.
        LitMaxSetup = IndexLightMaxGlob(MemoLoopIdx)
        CutOffRGBSum = RGBSumGlob(MemoLoopIdx)
        AggiornaLabelGroupBoxTuning()

        Call SetColorFlags()

        System.Windows.Forms.Application.DoEvents()

        AggiornaLabelFrameBianco()

        ' SetMyMASK is evaluated for each pixel with the flags just set by SetColorFlags, giving 1
        ' for a selected pixel and 0 otherwise.
        For x = 0 To BitmapWidthLoc - 1
            For y = 0 To BitmapHeightLoc - 1
                ColRed = MatriceOriginaleRed(x, y)
                ColGreen = MatriceOriginaleGreen(x, y)
                ColBlue = MatriceOriginaleBlue(x, y)

                If SetMyMASK(ColRed, ColGreen, ColBlue) = 1 Then
                    BinaryArray(x, y) = 1
                Else
                    BinaryArray(x, y) = 0
                End If
            Next y
        Next x

        If FlagAnalysisType = 0 Then
            ContaSelezioniColori = MemoManualContaSelezioniColori
            SommaPixel = NuovaElaborazioneComposita(BitmapWidthLoc, BitmapHeightLoc, BinaryArray)
        End If

        If FlagLayerMaskCleaning > 0 Then
            Call CleanLayerMask(BitmapWidthLoc, BitmapHeightLoc, BinaryArray)
        End If

        ' Sanity check on the first candidate only. Example: a 100×100 image with PixelX = PixelY
        ' = 1 gives somma 10000 and a density-per-area of 0.01. With 500 positive pixels and
        ' AreaDefaultCelluleAutocount = 50, RapportoCelle is 10, so DensitàRegione = 10 / 0.01 =
        ' 1000.
        If MemoLoopIdx = 1 Then
            somma = 0
            ContaPixelPositivi = 0
            For x = 0 To BitmapWidthLoc - 1
                For y = 0 To BitmapHeightLoc - 1
                    If BinaryArray(x, y) = 1 Then
                        ContaPixelPositivi = ContaPixelPositivi + 1
                    End If
                Next y
                somma = somma + BitmapHeightLoc
            Next x
            AreaRegione = somma * PixelX * PixelY
            DensitàRegionePerArea = AreaRegione / 1000000.0#
            AreaCellaRegioni = ContaPixelPositivi * PixelX * PixelY
            RapportoCelle = AreaCellaRegioni / AreaDefaultCelluleAutocount
            DensitàRegione = RapportoCelle / DensitàRegionePerArea
            ' An out-of-range density restores the basic values, saves them and skips all
            ' remaining passes, the log and the best-count selection.
            If DensitàRegione < CutOffDensitàMinimaCelluleTrovate _
                Or DensitàRegione > CutOffDensitàMassimaCelluleTrovate Then
                LitMaxSetup = LightnessMaxBasic
                CutOffRGBSum = RGBSumBasic
                SaveImageData(1)
                GoTo CloseControlloContaluci
            End If
        End If

        ' Copies the mask shifted by one in each direction, so it runs 1-based. Unselected pixels
        ' are stored as 3 and selected ones stay 1.
        ReDim MatriceImSoglia(BitmapWidthLoc, BitmapHeightLoc)
        For x = 0 To BitmapWidthLoc - 1
            For o = 0 To BitmapHeightLoc - 1
                ValoreSoglia = BinaryArray(x, o)
                If ValoreSoglia = 0 Then
                    ValoreSoglia = 3
                End If
                MatriceImSoglia(x + 1, o + 1) = ValoreSoglia
            Next o
        Next x

        DimYMatriceImSoglia = BitmapHeightLoc

        ' The region arrays are resized and the bitmap size and row count are published before
        ' isolation.
        Call RidimensionaArraysContaRegioni()

        BitmapWidth = BitmapWidthLoc
        BitmapHeight = BitmapHeightLoc

        NumeroRigheContaRegioniGlob = BitmapWidth

        ' Any FlagIsolaRegioniType other than 0 or 1 runs no isolation, so NumReg keeps its
        ' previous value for this pass.
        Select Case FlagIsolaRegioniType
            Case 0
                Call IsolaRegioniOLD()
            Case 1
                Call IsolaRegioniNEW()
        End Select

        ' The area and aspect-ratio filters run only for type 0; with type 1 the count recorded is
        ' whatever isolation left in NumReg.
        If FlagIsolaRegioniType = 0 Then
            If NumReg = 0 Then
                GoTo SaltoOnlyLightness
            End If

            Dim NumRegLoc As Integer
            Dim RegistraPixelAmpiezzaLoc As Double()
            NumRegLoc = 0
            ReDim RegistraPixelAmpiezzaLoc(NumReg)
            For g = 1 To NumReg
                RegistraPixelAmpiezzaLoc(g) = 0
            Next g

            ' The area filter returns the surviving count through NumRegLoc, which then replaces
            ' NumReg.
            Call ApplicaFiltroAreaLinfocitiTrovati(RegistraPixelAmpiezzaLoc, NumReg, NumRegLoc)
            NumReg = NumRegLoc

            If NumReg = 0 Then
                GoTo SaltoOnlyLightness
            End If

            ' The profile arrays are sized for the regions that survived the area filter before
            ' DaSegmentiaPuntiProfilo fills them.
            ReDim NumeroPuntiOggetto(NumReg)
            ReDim ArrayXOggetto(NumReg, MaxPuntiProfilo)
            ReDim ArrayYOggetto(NumReg, MaxPuntiProfilo)
            Dim AreaTotSegmentoLoc As Double()
            ReDim AreaTotSegmentoLoc(NumReg)
            Call DaSegmentiaPuntiProfilo(CInt(NumReg))

            Dim NumRegNew As Integer
            Call ApplicaFiltroAspectRatio(RegistraPixelAmpiezzaLoc, NumReg, NumRegNew)
            NumReg = NumRegNew

        End If

SaltoOnlyLightness:

        ' The count for this candidate is stored, including 0 when a filter left nothing.
        ArrayNumRegLoc(MemoLoopIdx) = NumReg
        GoTo LoopOnlyLightness

ExitStep:
        ' When the administrator flag is set, each candidate pair and its region count are
        ' appended to the log file named after the current image.
        If FlagAdministratorEnabled_2 Then

            ind = FreeFile()
            FileOpen(ind, PathSetupMyProgram + "\" + NomeFileLogAdministrator2, OpenMode.Append)

            At = UCase(OttieniNomeFile(NomeImmagineContatoreAutomatico))
            PrintLine(ind, At)
            PrintLine(ind, "")

            For g = 1 To NumeroLoopLightnessMaxGlob
                At = Trim(Str(IndexLightMaxGlob(g))) + " - " + Trim(Str(RGBSumGlob(g)))
                PrintLine(ind, At)
                At = "NumReg = " + Trim(Str(ArrayNumRegLoc(g)))
                PrintLine(ind, At)
                PrintLine(ind, "")
            Next g

            PrintLine(ind, "")
            FileClose(ind)

        End If

        ' The strict ">" keeps the first index on ties. If every count is 0, NumRegMax and the
        ' chosen index both stay 0.
        NumRegMax = 0
        MemoNumRegMaxLoopIdx = 0
        For g = 1 To NumeroLoopLightnessMaxGlob
            If ArrayNumRegLoc(g) > NumRegMax Then
                NumRegMax = ArrayNumRegLoc(g)
                MemoNumRegMaxLoopIdx = g
            End If
        Next g

        ' Too few regions at the best candidate means the search failed, so the basic values are
        ' used.
        If NumRegMax < CutOffNumMinRegioniTrovateLightness Then
            LitMaxSetup = LightnessMaxBasic
            CutOffRGBSum = RGBSumBasic
        Else
            LitMaxSetup = IndexLightMaxGlob(MemoNumRegMaxLoopIdx)
            CutOffRGBSum = RGBSumGlob(MemoNumRegMaxLoopIdx)
        End If

        ' The best result must beat the first candidate by more than 5 regions. Example: counts
        ' 40, 44, 42 give 44 − 40 = 4, so the basic values win. Counts 40, 43, 52 give 12, so
        ' index 3 is kept.
        If NumRegMax - ArrayNumRegLoc(1) <= 5 Then
            LitMaxSetup = LightnessMaxBasic
            CutOffRGBSum = RGBSumBasic
        End If

        SaveImageData(1)

CloseControlloContaluci:

        FormAttendereNew.Close()
        System.Windows.Forms.Application.DoEvents()
        Return rit

' Closes the wait form, shows the error text tagged with the routine name, then terminates the
' application.
ErrStep:
        FormAttendereNew.Close()
        System.Windows.Forms.Application.DoEvents()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) + " (FindLightnessAutoCount)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Function
    ''' <summary>
    ''' Same search as the lightness routine, but each pass sets HueMinSetup, HueMaxSetup and
    ''' SatMaxSetup from three parallel hue/saturation arrays plus CutOffRGBSum. It loops over
    ''' NumeroLoopHueSaturationMaxGlob candidates.
    ''' </summary>
    Private Function RicercaAutomaticaParametriAutoCount(BitmapWidthLoc As Integer, BitmapHeightLoc As Integer) As Boolean

        On Error GoTo ErrStep
        Dim rit As Object
        rit = True

        ContaPixelPositivi = 0

        Dim x As Integer
        Dim y As Integer
        Dim g As Integer
        Dim o As Integer
        Dim ColRed As Byte
        Dim ColGreen As Byte
        Dim ColBlue As Byte
        Dim ValoreSoglia As Short
        Dim somma As Integer
        Dim SommaPixel As Integer
        Dim DensitàRegionePerArea As Double
        Dim AreaRegione As Double
        Dim DensitàRegione As Double
        Dim AreaCellaRegioni As Single
        Dim RapportoCelle As Single

        Dim MemoLoopIdx As Integer
        Dim ind As Integer
        ' Indexed 1 to NumeroLoopHueSaturationMaxGlob; element 0 is unused.
        Dim ArrayNumRegLoc(NumeroLoopHueSaturationMaxGlob) As Integer
        Dim NumRegMax As Integer
        Dim MemoNumRegMaxLoopIdx As Integer

        MemoLoopIdx = 0
        MemoNumRegMaxLoopIdx = 0
        TipoFormAttendere = 3
        FormAttendereNew.Show()
        FormAttendereNew.Label1.Text = "WAIT. PROCESSING IN PROGRESS  " + PuntinoChar + " " + PuntinoChar + " " + PuntinoChar
        System.Windows.Forms.Application.DoEvents()

        AzzeraVariabiliBianco()

        Call RecuperaDallaMemoriaMatriciOriginali(CShort(BitmapWidthLoc), CShort(BitmapHeightLoc))

        AutoBianco()

LoopHueSaturationLightness:

        MemoLoopIdx = MemoLoopIdx + 1
        If MemoLoopIdx > NumeroLoopHueSaturationMaxGlob Then
            GoTo ExitStep
        End If

        PercentualeProgressioneGlobale = CInt((MemoLoopIdx * 100) / NumeroLoopHueSaturationMaxGlob)
        FormAttendereNew.Label1.Text = "WAIT. PROCESSING IN PROGRESS  " + PuntinoChar + " " + PuntinoChar + " " + PuntinoChar _
                                                   + "    (" + Trim(Str(PercentualeProgressioneGlobale)) + "%)"
        System.Windows.Forms.Application.DoEvents()

        Dim BinaryArray(,) As Byte
        ReDim BinaryArray((BitmapWidthLoc), (BitmapHeightLoc))
        Call LoadImageData(1)

        ' All four arrays share MemoLoopIdx and must hold at least NumeroLoopHueSaturationMaxGlob
        ' entries.
        HueMinSetup = IndexHueSaturation1MaxGlob(MemoLoopIdx)
        HueMaxSetup = IndexHueSaturation2MaxGlob(MemoLoopIdx)
        SatMaxSetup = IndexHueSaturation3MaxGlob(MemoLoopIdx)
        CutOffRGBSum = RGBSumGlob(MemoLoopIdx)
        AggiornaLabelGroupBoxTuning()

        Call SetColorFlags()

        System.Windows.Forms.Application.DoEvents()

        AggiornaLabelFrameBianco()

        For x = 0 To BitmapWidthLoc - 1
            For y = 0 To BitmapHeightLoc - 1
                ColRed = MatriceOriginaleRed(x, y)
                ColGreen = MatriceOriginaleGreen(x, y)
                ColBlue = MatriceOriginaleBlue(x, y)

                If SetMyMASK(ColRed, ColGreen, ColBlue) = 1 Then
                    BinaryArray(x, y) = 1
                Else
                    BinaryArray(x, y) = 0
                End If
            Next y
        Next x

        If FlagAnalysisType = 0 Then
            ContaSelezioniColori = MemoManualContaSelezioniColori
            SommaPixel = NuovaElaborazioneComposita(BitmapWidthLoc, BitmapHeightLoc, BinaryArray)
        End If

        If FlagLayerMaskCleaning > 0 Then
            Call CleanLayerMask(BitmapWidthLoc, BitmapHeightLoc, BinaryArray)
        End If

        ' Same first-pass density check as the lightness search; on failure all four settings fall
        ' back to their basic values.
        If MemoLoopIdx = 1 Then
            somma = 0
            ContaPixelPositivi = 0
            For x = 0 To BitmapWidthLoc - 1
                For y = 0 To BitmapHeightLoc - 1
                    If BinaryArray(x, y) = 1 Then
                        ContaPixelPositivi = ContaPixelPositivi + 1
                    End If
                Next y
                somma = somma + BitmapHeightLoc
            Next x
            AreaRegione = somma * PixelX * PixelY
            DensitàRegionePerArea = AreaRegione / 1000000.0#
            AreaCellaRegioni = ContaPixelPositivi * PixelX * PixelY
            RapportoCelle = AreaCellaRegioni / AreaDefaultCelluleAutocount
            DensitàRegione = RapportoCelle / DensitàRegionePerArea
            If DensitàRegione < CutOffDensitàMinimaCelluleTrovate _
                Or DensitàRegione > CutOffDensitàMassimaCelluleTrovate Then
                HueMinSetup = HueMinBasic
                HueMaxSetup = HueMaxBasic
                SatMaxSetup = SaturationMaxBasic
                CutOffRGBSum = RGBSumBasic
                SaveImageData(1)
                GoTo CloseControlloContaluci
            End If
        End If

        ' Same 1-based copy with 0 stored as 3.
        ReDim MatriceImSoglia(BitmapWidthLoc, BitmapHeightLoc)
        For x = 0 To BitmapWidthLoc - 1
            For y = 0 To BitmapHeightLoc - 1
                ValoreSoglia = BinaryArray(x, y)
                If ValoreSoglia = 0 Then
                    ValoreSoglia = 3
                End If
                MatriceImSoglia(x + 1, y + 1) = ValoreSoglia
            Next y
        Next x

        DimYMatriceImSoglia = BitmapHeightLoc

        Call RidimensionaArraysContaRegioni()

        BitmapWidth = BitmapWidthLoc
        BitmapHeight = BitmapHeightLoc

        NumeroRigheContaRegioniGlob = BitmapWidth

        Select Case FlagIsolaRegioniType
            Case 0
                Call IsolaRegioniOLD()
            Case 1
                Call IsolaRegioniNEW()
        End Select

        ' Filters run only for isolation type 0, as in the lightness search.
        If FlagIsolaRegioniType = 0 Then
            If NumReg = 0 Then
                GoTo SaltoOnlyLightness
            End If

            Dim NumRegLoc As Integer
            Dim RegistraPixelAmpiezzaLoc As Double()
            NumRegLoc = 0
            ReDim RegistraPixelAmpiezzaLoc(NumReg)
            For g = 1 To NumReg
                RegistraPixelAmpiezzaLoc(g) = 0
            Next g

            Call ApplicaFiltroAreaLinfocitiTrovati(RegistraPixelAmpiezzaLoc, NumReg, NumRegLoc)
            NumReg = NumRegLoc

            If NumReg = 0 Then
                GoTo SaltoOnlyLightness
            End If

            ReDim NumeroPuntiOggetto(NumReg)
            ReDim ArrayXOggetto(NumReg, MaxPuntiProfilo)
            ReDim ArrayYOggetto(NumReg, MaxPuntiProfilo)
            Dim AreaTotSegmentoLoc As Double()
            ReDim AreaTotSegmentoLoc(NumReg)
            Call DaSegmentiaPuntiProfilo(CInt(NumReg))

            Dim NumRegNew As Integer
            Call ApplicaFiltroAspectRatio(RegistraPixelAmpiezzaLoc, NumReg, NumRegNew)
            NumReg = NumRegNew

        End If

SaltoOnlyLightness:

        ' Records this candidate's count and continues with the next pass.
        ArrayNumRegLoc(MemoLoopIdx) = NumReg
        GoTo LoopHueSaturationLightness


ExitStep:
        If FlagAdministratorEnabled_2 Then

            ind = FreeFile()
            FileOpen(ind, PathSetupMyProgram + "\" + NomeFileLogAdministrator2, OpenMode.Append)

            At = UCase(OttieniNomeFile(NomeImmagineContatoreAutomatico))
            PrintLine(ind, At)
            PrintLine(ind, "")

            ' Only the first hue/saturation array and the RGB sum are logged for each candidate.
            For g = 1 To NumeroLoopHueSaturationMaxGlob
                At = Trim(Str(IndexHueSaturation1MaxGlob(g))) + " - " + Trim(Str(RGBSumGlob(g)))
                PrintLine(ind, At)
                At = "NumReg = " + Trim(Str(ArrayNumRegLoc(g)))
                PrintLine(ind, At)
                PrintLine(ind, "")
            Next g

            PrintLine(ind, "")
            FileClose(ind)

        End If

        NumRegMax = 0
        MemoNumRegMaxLoopIdx = 0
        For g = 1 To NumeroLoopHueSaturationMaxGlob
            If ArrayNumRegLoc(g) > NumRegMax Then
                NumRegMax = ArrayNumRegLoc(g)
                MemoNumRegMaxLoopIdx = g
            End If
        Next g

        ' The minimum-region cut-off is the same one the lightness search uses.
        If NumRegMax < CutOffNumMinRegioniTrovateLightness Then
            HueMinSetup = HueMinBasic
            HueMaxSetup = HueMaxBasic
            SatMaxSetup = SaturationMaxBasic
            CutOffRGBSum = RGBSumBasic
        Else
            HueMinSetup = IndexHueSaturation1MaxGlob(MemoNumRegMaxLoopIdx)
            HueMaxSetup = IndexHueSaturation2MaxGlob(MemoNumRegMaxLoopIdx)
            SatMaxSetup = IndexHueSaturation3MaxGlob(MemoNumRegMaxLoopIdx)
            CutOffRGBSum = RGBSumGlob(MemoNumRegMaxLoopIdx)
        End If

        ' The same more-than-5 improvement over the first candidate is required, otherwise all
        ' four basic values are restored.
        If NumRegMax - ArrayNumRegLoc(1) <= 5 Then
            HueMinSetup = HueMinBasic
            HueMaxSetup = HueMaxBasic
            SatMaxSetup = SaturationMaxBasic
            CutOffRGBSum = RGBSumBasic
        End If

        SaveImageData(1)

CloseControlloContaluci:

        FormAttendereNew.Close()
        System.Windows.Forms.Application.DoEvents()
        Return rit

ErrStep:
        FormAttendereNew.Close()
        System.Windows.Forms.Application.DoEvents()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) + " (FindAutoCountParameters)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Function

    ''' <summary>
    ''' Dispatches mouse presses on the image by button and modifier keys. It first handles the
    ''' test-image mode, then several guards, then magnifier, rectangle, white-balance, mask and
    ''' pixel-readout actions.
    ''' </summary>
    Private Sub ImmagineFormAutoCount_MouseDown(sender As Object, e As MouseEventArgs) Handles ImmagineFormAutoCount.MouseDown
        Dim Pulsante As Short
        ' MouseButtons.Left is &H100000 and Right is &H200000, so integer division gives 1 for
        ' left and 2 for right.
        Pulsante = e.Button \ &H100000
        Dim Mcol As Short
        Dim Mrow As Short
        Mcol = e.X
        Mrow = e.Y
        Dim MyX As Short
        Dim MyY As Short
        Dim MyWidth As Short
        Dim MyHeight As Short
        Dim riga1 As String
        Dim Riga2 As String
        Dim colore As Color
        Dim R As Double
        Dim G As Double
        Dim B As Double
        Dim H As Double
        Dim S As Double
        Dim L As Double

        MyX = 0
        MyY = 0
        MyWidth = 0
        MyHeight = 0

        ' Called before AltPress and CtrlPress are tested below.
        Call VerificaPressioneShiftAltCtrl()

        System.Windows.Forms.Application.DoEvents()

        ' In test-image mode, a plain left press starts a rubber-band selection that MouseMove
        ' extends, and a plain right press exits through UscitaFormAutocount(2). Other
        ' combinations fall through to the normal checks.
        If FlagTestImageFile Then
            If Pulsante = 1 And Not AltPress And Not CtrlPress Then
                mr_Start = e.Location
                RettangoloSelezionato = New Rectangle
                ImmagineFormAutoCount.Invalidate()
                mr_Drawing = True
                Exit Sub
            ElseIf Pulsante = 2 And Not AltPress And Not CtrlPress Then
                UscitaFormAutocount(2)
                Exit Sub
            End If
        End If

        ' Presses are ignored when input is disabled, beep for analysis type 0 or while the
        ' alternating display runs, and warn unless all masks are shown.
        If Not FlagInputAbilitato Then
            Exit Sub
        End If

        If FlagAnalysisType = 0 Then
            Beep()
            Exit Sub
        End If

        If Not FlagStopDisplayAlternatoFormAutocount Then
            Beep()
            Exit Sub
        End If

        If FlagElaborazioneSingolaSoglia <> 0 Then
            MsgFormMessage = "WARNING: <MASKS ON:> MUST BE SET TO 0 (=SHOW ALL MASKS)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        ' A right press while magnification is on only closes the magnifier, so later right-press
        ' branches always run with it off.
        If Pulsante = 2 And IngrandimentoOn Then
            Call ChiudiFinestreIngrandimento()
            FlagActiveReview = False
            Exit Sub
        ElseIf Pulsante = 1 And Not AltPress And Not CtrlPress Then

                                ' A plain left press selects a rectangle at the click point; the
                                ' image and title are refreshed only when one was selected.
                                If SelezionaRettangoloDaCancellare(e.X, e.Y) Then
                                    DisplayImmagineFormAutoCount(0)
                                    AggiornaTitoloFormAutoCount()
                                    ImmagineFormAutoCount.Focus()
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                                Exit Sub

        ElseIf Pulsante = 1 And AltPress And Not CtrlPress Then

                                    ' Alt+left asks for confirmation and runs manual white balance
                                    ' at the clicked pixel when the answer is 1.
                                    MsgFormMessage = "DO YOU WANT TO PERFORM WHITE BALANCE?"
                                    ButtonsFormMessage = 11
                                    ApriFormMessage(1)
                                    If ResponseFormMessage = 1 Then
                                        Call EseguiBilanciamentoManualeBianco(CShort(Mcol), CShort(Mrow))
                                    End If
                                    Exit Sub

        End If

        ' Ctrl-left and the right-press actions below are blocked while white balance from the
        ' image is running.
        If FlagBilanciamentoBiancoDaImmagineInCorso Then Exit Sub

        If Pulsante = 1 And Not AltPress And CtrlPress Then

                        ' Ctrl+left reuses Button1's click handler.
                        Button1_Click_1(Button1, New EventArgs())

        ElseIf Pulsante = 2 And Not CtrlPress Then

            ' Alt+right with no colour selections only warns and clears AltPress.
            If ContaSelezioniColori = 0 And AltPress Then
                Beep()
                riga1 = "WARNING: THE MAGNIFIED IMAGE CANNOT BE"
                Riga2 = "DISPLAYED BECAUSE THERE IS NO LAYER MASK"
                MsgFormMessage = riga1 + vbLf + vbLf + Riga2
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                System.Windows.Forms.Application.DoEvents()
                AltPress = False
                Exit Sub
            End If

                                ' Without selections the user may decline setting manual masks
                                ' (answer 2); otherwise the magnifier opens at the click point.
                                If ContaSelezioniColori = 0 Then
                                    riga1 = "DO YOU WANT TO SET MANUAL LAYER MASKS?"
                                    MsgFormMessage = riga1
                                    ButtonsFormMessage = 11
                                    ApriFormMessage(1)
                                    If ResponseFormMessage = 2 Then
                                        Exit Sub
                                    End If
                                End If

                            riga1 = "LEFT-CLICK ON THE COLORED AREAS OF ONE OR MORE POSITIVE LYMPHOCYTES OF MAGNIFIED IMAGE"
                            MsgFormMessage = riga1
                            ButtonsFormMessage = 1
                            ApriFormMessage(1)
                            TextButtonClose = "Close (Cancel)"
                            Call IngrandisciPorzioneSchermo(CShort(Mcol), CShort(Mrow))


        ElseIf Pulsante = 2 And Not AltPress And CtrlPress Then

                                    ' Ctrl+right reads the clicked pixel from BitmapConSoglia and
                                    ' shows its RGB and HSL values.
                                    colore = BitmapConSoglia.GetPixel(CInt(Mcol), CInt(Mrow))
                                    R = colore.R
                                    G = colore.G
                                    B = colore.B
                                    RGBtoHSLnew(R, G, B, H, S, L)
                                    riga1 = "RED = " + Trim(Str(R)) + "; GREEN = " + Trim(Str(G)) + "; BLUE = " + Trim(Str(B))
                                    Riga2 = "HUE = " + Trim(Str(H)) + "; SATURATION = " + Trim(Str(S)) + "; LIGHTNESS = " + Trim(Str(L))
                                    MsgFormMessage = riga1 + vbLf + vbLf + Riga2
                                    ButtonsFormMessage = 1
                                    ApriFormMessage(1)

        Else

            ' Presses that match no branch, such as Ctrl+Alt+right or any middle press, do
            ' nothing.
            Exit Sub

        End If

    End Sub
    ''' <summary>
    ''' While a test-image rectangle is being dragged, rebuilds it from the start point to the
    ''' cursor and repaints the image box.
    ''' </summary>
    Private Sub ImmagineFormAutoCount_MouseMove(sender As Object, e As MouseEventArgs) Handles ImmagineFormAutoCount.MouseMove

        If FlagTestImageFile Then
            If mr_Drawing Then
                RettangoloSelezionato = RectangleFromPoints(mr_Start, e.Location)
                ImmagineFormAutoCount.Invalidate()
            End If
        End If

    End Sub

End Class
