' CaricaSetup loads the program's setup from a binary file into shared module variables. It reads
' a header, then a fixed sequence of text fields through MyGet, converting most of them with
' MyVal. A length-prefixed tail string is read last and handed to OttieniVariabiliFineFileSetup.
' After the file is closed, it ticks menu items on the AutoMorf form, applies chromogen colour
' presets and validates the result with CheckSetupIntegrity. A missing file, an old header, a
' wrong tail length, a failed check or any runtime error leads to a rewritten setup via
' SalvaSetup, a restart message and End, which terminates the process; GestioneCheckPresets only
' syncs the preset menu items.
Option Strict Off
Option Explicit On
Partial Public Module Automorf1
    Public Sub CaricaSetup() ' FORM 1 module
        ' Runtime errors raised here or inside any called procedure without its own handler jump
        ' to CambiGrafica, so a failed read never leaves the program running on a half-loaded
        ' setup.
        On Error GoTo CambiGrafica
        Dim IfNotExist, ReadSize As Integer
        Dim StringLength As Short
        ' ReadSize works as a marker, not a byte count: it is 1 only while the version-dependent
        ' block further down is being read, and the error handler uses it to choose between a
        ' partial and a full default reset.
        ReadSize = 0
        Dim tmp, WorkSetupLongString As String
        Dim PathFileName As String = PathSetupMyProgram & "\" & NomeFileSetup
        ' Writing defaults first when no file exists means the FileOpen below always finds a file
        ' to read.
        If Not FileExists(PathFileName) Then
            CaricaDefaults(0)
            SalvaSetup()
        End If
        ' FreeFile supplies an unused file number; the file is opened binary, read-only and
        ' shared.
        IfNotExist = FreeFile()
        FileOpen(IfNotExist, PathFileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ' The header is consumed before the fields, so the first MyGet below starts on the first
        ' setup field.
        ReadFileCommonHeader(IfNotExist)
        ' Reads carry no field names, so the order of these MyGet calls is itself the file layout;
        ' inserting, removing or moving one read shifts every later value into the wrong variable.
        tmp = MyGet(IfNotExist) '(item 7)
        ValorePixelRedSfondoDef = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        ValorePixelGreenSfondoDef = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        ValorePixelBlueSfondoDef = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        NumeroNucleiGrandi = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        NumeroEventiContatore = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SmoothProfilo = MyVal(tmp) '(item 7)
        ' A copy of the loaded smoothing value is kept in MemoriaCicliSmoothProfilo alongside
        ' SmoothProfilo.
        MemoriaCicliSmoothProfilo = SmoothProfilo '(item 7) 
        tmp = MyGet(IfNotExist) '(item 7)
        DistanzaMinimaFraPunti = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        DistanzaChiusuraCerchio = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        NumPixNuovaFinestra = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        NumPixAllargamentoFinestra = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        FlagEnhance = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        FlagKernel = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        CutOffLarghezzaRidimensionamento = MyVal(tmp) '(item 7)
        ' For example, a stored 100 becomes 2048, while a stored 1500 is kept unchanged.
        If CutOffLarghezzaRidimensionamento = 100 Then CutOffLarghezzaRidimensionamento = 2048 '(item 7) UPDATE A 2048 SE VECCHIO SETUP
        tmp = MyGet(IfNotExist) '(item 7)
        LarghezzaBordoImmaginiFileNuc = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        ' Both image prefixes are kept as raw text and are not passed through MyVal.
        PrefissoImmaginiCircolari = tmp '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        PrefissoRicomposizioneImmaginiNucleari = tmp '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SogliaMinimaGl = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SogliaMassimaGl = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SogliaMinimaRed = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SogliaMassimaRed = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SogliaMinimaGreen = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SogliaMassimaGreen = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SogliaMinimaBlue = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SogliaMassimaBlue = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        LarghezzaImmagineComposizioneNuclei = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        AltezzaImmagineComposizioneNuclei = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        FlagCalibrazioneAttiva = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        NumMaxGruppi = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        NumeroMassimoNuclei = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        NumMaxNumeriNellaRiga = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        MaxPuntiProfilo = MyVal(tmp) '(item 7)
        MaxPuntiProfiloAccumulo = MaxPuntiProfilo '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        CutOffSmall1 = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        CutOffSmall2 = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        CutOffSmall3 = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SeparatoreNumerico = MyVal(tmp) '(item 7)
        ' MenuItem151 and MenuItem152 act as an exclusive pair: 0 ticks the first, and any nonzero
        ' value ticks the second.
        If SeparatoreNumerico = 0 Then '(item 43)
            AutoMorf.MenuItem151.Checked = True '(item 43)
            AutoMorf.MenuItem152.Checked = False '(item 43)
        Else '(item 43)
            AutoMorf.MenuItem151.Checked = False '(item 43)
            AutoMorf.MenuItem152.Checked = True '(item 43)
        End If '(item 43)
        tmp = MyGet(IfNotExist) '(item 7)
        FlagTipoAOI = MyVal(tmp) '(item 7)
        ' Same pairing for the area-of-interest type: 0 ticks MenuItem155, and any other value
        ' ticks MenuItem156.
        If FlagTipoAOI = 0 Then '(item 7)
            AutoMorf.MenuItem155.Checked = True '(item 46)
            AutoMorf.MenuItem156.Checked = False '(item 46)
        Else '(item 7)
            AutoMorf.MenuItem155.Checked = False '(item 46)
            AutoMorf.MenuItem156.Checked = True '(item 46)
        End If '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        AreaDefaultCellule = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        Millisecondi = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SogliaAttivaIniziale = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        NumeroLoopConteggioAutomatico = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        NumeroGLLooopConteggioAutomatico = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        RangeSelezionePositivaRed = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        RangeSelezionePositivaGreen = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        RangeSelezionePositivaBlue = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        ColorFineTuningAA = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        ColorFineTuningBB = CShort(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        PointSquareGlob = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        FlagGestioneBackgroundPeriferico = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        AmpiezzaAreaBianca = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        IntensitàDetectionAreeBianche = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        CutOffMinimoGrandezzaZonePeriferiche = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        ZoomSourceAreaSide = MyVal(tmp) '(item 7)
        ' The zoom menu labels are refreshed as soon as each zoom side is read, so they reflect
        ' the loaded value.
        SetZoomSourceAreaMenuLabels(ZoomSourceAreaSide) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        ZoomFinalAreaSide = MyVal(tmp) '(item 7)
        SetZoomFinalAreaMenuLabels(ZoomFinalAreaSide) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        FlagIlluminazione = MyVal(tmp) '(item 7)
        ' Both items are cleared first, so a value other than 1 or 2 leaves neither of them
        ' ticked.
        AutoMorf.MenuItem170.Checked = False : AutoMorf.MenuItem171.Checked = False
        Select Case FlagIlluminazione
            Case 1 : AutoMorf.MenuItem170.Checked = True
            Case 2 : AutoMorf.MenuItem171.Checked = True
        End Select
        tmp = MyGet(IfNotExist) '(item 7)
        FlagColorMask = MyVal(tmp) '(item 7)
        ' Values 1, 2 and 3 also set ColoreAreeMyMASK; any other value leaves all three items
        ' unticked and the mask colour as it was.
        AutoMorf.MenuItem212.Checked = False : AutoMorf.MenuItem213.Checked = False : AutoMorf.MenuItem214.Checked = False
        Select Case FlagColorMask
            Case 1 : AutoMorf.MenuItem212.Checked = True : ColoreAreeMyMASK = System.Drawing.Color.Blue
            Case 2 : AutoMorf.MenuItem213.Checked = True : ColoreAreeMyMASK = System.Drawing.Color.Green
            Case 3 : AutoMorf.MenuItem214.Checked = True : ColoreAreeMyMASK = RossoScuro
        End Select
        tmp = MyGet(IfNotExist) '(item 7)
        FlagFitToScreen = MyVal(tmp) '(item 7)
        ' PercentageResize is not assigned in this procedure before this point, so the test sees
        ' the value it held on entry; at 100 the stored fit mode is overridden to 1.
        If PercentageResize = 100 Then FlagFitToScreen = 1 '(item 7)
        AutoMorf.MenuItem216.Checked = False : AutoMorf.MenuItem217.Checked = False
        Select Case FlagFitToScreen
            Case 1 : AutoMorf.MenuItem216.Checked = True
            Case 2 : AutoMorf.MenuItem217.Checked = True
        End Select
        tmp = MyGet(IfNotExist) '(item 7)
        FlagReferenceLymphocyteAreaSelection = MyVal(tmp) '(item 7)
        ' While ReadSize is 1, a read error sends the handler down the partial path, which keeps
        ' the fields already read and fills only this block with fixed defaults.
        ReadSize = 1 '(item 7) SET POINTER OF VERSION dependent VARIABLES
        tmp = MyGet(IfNotExist) '(item 7)
        LymphocyteRangeMin = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        LymphocyteRangeMax = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        FlagLayerMaskCleaning = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        FlagActiveArea = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SogliaSegnalazioneColorataAreaOttimale = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        DefaultRangeSelezionePositivaRed = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        DefaultRangeSelezionePositivaGreen = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        DefaultRangeSelezionePositivaBlue = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        DefaultColorFineTuningAA = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        DefaultColorFineTuningBB = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        FlagCromogeno = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        ' Hue min and max are read twice; the second pair overwrites the first, yet both reads
        ' must stay to keep the following fields aligned.
        HueMinSetup = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        HueMaxSetup = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        HueMinSetup = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        HueMaxSetup = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SatMinSetup = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        SatMaxSetup = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        LitMinSetup = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        LitMaxSetup = MyVal(tmp) '(item 7)
        tmp = MyGet(IfNotExist) '(item 7)
        CutOffDensitàMassimaCelluleTrovate = MyVal(tmp) '(item 7)
        ReadSize = 0 '(item 7) RESET POINTER
        ' Reset closes every open file, including this one, before defaults are written; End then
        ' stops the process, so nothing after this line runs for a header version below 4.
        If NumeroVersioneCommonHeader < 4 Then Reset() : CaricaDefaults(1) : SalvaSetup() : MsgRestartMyProgramVbNet("SETUP UPDATE") : End
        ' FileGet into a Short reads a 2-byte length; only a tail of exactly 80 characters is
        ' accepted, and anything else triggers the same reset-and-restart path.
        FileGet(IfNotExist, StringLength)
        If StringLength <> 80 Then Reset() : CaricaDefaults(1) : SalvaSetup() : MsgRestartMyProgramBasic("SETUP UPDATE") : End
        ' The buffer is pre-sized to the stored length, and the next FileGet fills it with that
        ' many characters.
        WorkSetupLongString = Space(StringLength)
        FileGet(IfNotExist, WorkSetupLongString, , False)
        ' Several variables tested below, such as NumeroTilesSort, the six transforms and
        ' FlagAutomaticAnalysisSpeed, are not read anywhere else in this procedure and hold
        ' whatever values they have after this call.
        OttieniVariabiliFineFileSetup(WorkSetupLongString)
        ReadSize = 0
        ' Values outside 3 to 9 fall back to 6; for example, 0 or 12 becomes 6, while 9 is kept.
        If NumeroTilesSort < 3 Or NumeroTilesSort > 9 Then NumeroTilesSort = 6 '(item 7)
        ' All six transforms equal to 32, the code of a space (the filler of an unwritten setup
        ' field), is treated as unset, and each is reset to 100.
        If BrightnessTransform = 32 And ContrastTransform = 32 And GammaTransform = 32 And _
           RedTransform = 32 And GreenTransform = 32 And BlueTransform = 32 Then
            BrightnessTransform = 100 : ContrastTransform = 100 : GammaTransform = 100 : RedTransform = 100
            GreenTransform = 100 : BlueTransform = 100
        End If
        ' 0 unticks both background items, 1 ticks white and 2 ticks black; any other value leaves
        ' both items as they were.
        Select Case FlagGestioneBackgroundPeriferico
            Case 0 : AutoMorf.MenuPeripheralBlackBackground.Checked = False : AutoMorf.MenuPeripheralWhiteBackground.Checked = False
            Case 1 : AutoMorf.MenuPeripheralBlackBackground.Checked = False : AutoMorf.MenuPeripheralWhiteBackground.Checked = True
            Case 2 : AutoMorf.MenuPeripheralBlackBackground.Checked = True : AutoMorf.MenuPeripheralWhiteBackground.Checked = False
        End Select
        ' Any nonzero crop width ticks the crop-borders item.
        If FlagLarghezzaCropBordo = 0 Then 'item 19
            AutoMorf.MenuCropBorders.Checked = False
        Else
            AutoMorf.MenuCropBorders.Checked = True
        End If
        ' MenuItem56 is disabled only when all four blank coordinates are zero; a single nonzero
        ' coordinate enables it.
        If BlankTopX = 0 And BlankTopY = 0 And BlankBottomX = 0 And BlankBottomY = 0 Then
            AutoMorf.MenuItem56.Enabled = False
        Else
            AutoMorf.MenuItem56.Enabled = True
        End If

        AutoMorf.MenuItem242.Checked = False : AutoMorf.MenuItem243.Checked = False : AutoMorf.MenuItem142.Checked = False
        ' The speed flag also sets FlagIsolaRegioniType: 0 or 1 gives 0, and 2 gives 1; any other
        ' value leaves FlagIsolaRegioniType unchanged and all three items unticked.
        Select Case FlagAutomaticAnalysisSpeed
            Case 0 : AutoMorf.MenuItem242.Checked = True : FlagIsolaRegioniType = 0
            Case 1 : AutoMorf.MenuItem243.Checked = True : FlagIsolaRegioniType = 0
            Case 2 : AutoMorf.MenuItem142.Checked = True : FlagIsolaRegioniType = 1
        End Select
        ' The file is closed here, and everything after this point works only on variables and
        ' menus.
        FileClose(IfNotExist)

        AutoMorf.MenuItem228.Checked = False : AutoMorf.MenuItem229.Checked = False : AutoMorf.MenuItem238.Checked = False
        Select Case FlagLayerMaskCleaning
            Case 0 : AutoMorf.MenuItem228.Checked = True
            Case 1 : AutoMorf.MenuItem229.Checked = True
            Case 2 : AutoMorf.MenuItem238.Checked = True
        End Select

        AutoMorf.MenuItem233.Checked = False : AutoMorf.MenuItem234.Checked = False : AutoMorf.MenuItem235.Checked = False
        Select Case FlagCromogeno
            Case 0 : AutoMorf.MenuItem233.Checked = True
            Case 1 : AutoMorf.MenuItem234.Checked = True
            Case 2 : AutoMorf.MenuItem235.Checked = True
        End Select

        AutoMorf.MenuItem255.Checked = False : AutoMorf.MenuItem256.Checked = False

        ' Algorithm 1 hides MenuItem260 and MenuItem263, while 2 to 5 show them and tick exactly
        ' one of MenuItem264 to MenuItem267; any other value leaves both MenuItem255 and
        ' MenuItem256 unticked.
        Select Case AutomaticDetectionAlgorithm
            Case 1
                AutoMorf.MenuItem256.Checked = True
                AutoMorf.MenuItem260.Visible = False : AutoMorf.MenuItem263.Visible = False
            Case 2
                AutoMorf.MenuItem255.Checked = True
                AutoMorf.MenuItem260.Visible = True : AutoMorf.MenuItem263.Visible = True
                AutoMorf.MenuItem264.Checked = True : AutoMorf.MenuItem265.Checked = False : AutoMorf.MenuItem266.Checked = False
                AutoMorf.MenuItem267.Checked = False
            Case 3
                AutoMorf.MenuItem255.Checked = True
                AutoMorf.MenuItem260.Visible = True : AutoMorf.MenuItem263.Visible = True
                AutoMorf.MenuItem264.Checked = False : AutoMorf.MenuItem265.Checked = True : AutoMorf.MenuItem266.Checked = False
                AutoMorf.MenuItem267.Checked = False
            Case 4
                AutoMorf.MenuItem255.Checked = True
                AutoMorf.MenuItem260.Visible = True : AutoMorf.MenuItem263.Visible = True
                AutoMorf.MenuItem264.Checked = False : AutoMorf.MenuItem265.Checked = False : AutoMorf.MenuItem266.Checked = True
                AutoMorf.MenuItem267.Checked = False
            Case 5
                AutoMorf.MenuItem255.Checked = True
                AutoMorf.MenuItem260.Visible = True : AutoMorf.MenuItem263.Visible = True
                AutoMorf.MenuItem264.Checked = False : AutoMorf.MenuItem265.Checked = False : AutoMorf.MenuItem266.Checked = False
                AutoMorf.MenuItem267.Checked = True
        End Select

        ' FlagAnalysisType is 0 for chromogen 0 or 1, and 1 for any other value, including values
        ' outside 0 to 2.
        Select Case FlagCromogeno
            Case 0 : FlagAnalysisType = 0
            Case 1 : FlagAnalysisType = 0
            Case Else : FlagAnalysisType = 1
        End Select

        ' For chromogen 0, 1 or 2, the hue, saturation and lightness ranges just read from the
        ' file are replaced by fixed preset values, and RGBSumBasic is set; for any other value,
        ' the file values stay.
        Select Case FlagCromogeno
            Case 0
                HueMinSetup = HueMinBrownDefaultA : HueMaxSetup = HueMaxBrownDefaultA : SatMinSetup = SatMinBrownDefaultA : SatMaxSetup = SatMaxBrownDefaultA
                LitMinSetup = LitMinBrownDefaultA : LitMaxSetup = LitMaxBrownDefaultA : RGBSumBasic = RGBSumBrownDefaultA
            Case 1
                HueMinSetup = HueMinRedA : HueMaxSetup = HueMaxRedA : SatMinSetup = SatMinRedA : SatMaxSetup = SatMaxRedA
                LitMinSetup = LitMinRedA : LitMaxSetup = LitMaxRedA : RGBSumBasic = RGBSumRedA
            Case 2
                HueMinSetup = HueMinBrownNewA : HueMaxSetup = HueMaxBrownNewA : SatMinSetup = SatMinBrownNewA : SatMaxSetup = SatMaxBrownNewA
                LitMinSetup = LitMinBrownNewA : LitMaxSetup = LitMaxBrownNewA : RGBSumBasic = RGBSumBrownNewA
        End Select

        ' The Basic working ranges are copied from the Setup values only after the presets have
        ' been applied, so the two sets agree.
        HueMinBasic = HueMinSetup
        HueMaxBasic = HueMaxSetup
        SaturationMinBasic = SatMinSetup
        SaturationMaxBasic = SatMaxSetup
        LightnessMinBasic = LitMinSetup
        LightnessMaxBasic = LitMaxSetup
        CaricaDefaultDirezionali_1()
        CaricaDefaultDirezionali_2()
        ' Fit mode and resize are forced to 1 and 100 here, so the two restart tests below fire
        ' only if the calls in between change them.
        FlagFitToScreen = 1 'item 7
        PercentageResize = 100 'item 7

        ImpostaKernel(FlagKernel)
        ' A zero width or height is replaced by 1200 x 1920 and saved at once, so the next start
        ' reads nonzero values.
        If LarghezzaImmagineComposizioneNuclei = 0 Or AltezzaImmagineComposizioneNuclei = 0 Then
            LarghezzaImmagineComposizioneNuclei = 1200 : AltezzaImmagineComposizioneNuclei = 1920 : SalvaSetup()
        End If

        ' TrovaValoreAssolutoIngrandimento runs before the resize tests below, which read
        ' PercentageResize and FlagFitToScreen afterwards.
        TrovaValoreAssolutoIngrandimento()
        GestioneCheckPresets()

        'Se c'è stato un cambiamento grafico da una scheda ad un'altra e quindi c'è stata una variazione in PercentageResize
        'e quindi in FlagFitToScreen, occorre risalvare il setup con la nuova deviazione percentuale effettuata

        If FlagFitToScreen = 1 And PercentageResize <> 100 Then
            PercentageResize = 100 : SalvaSetup() : MsgRestartMyProgramBasic("") : End
        End If
        ' Fit mode 2 with a resize of 0 is replaced by fit mode 1 with a resize of 100, then saved
        ' before the restart.
        If FlagFitToScreen = 2 And PercentageResize = 0 Then
            FlagFitToScreen = 1 : PercentageResize = 100 : SalvaSetup()
            MsgRestartMyProgramBasic("") : End
        End If

        ' Validation runs last, after presets and tail values are applied; a failure discards the
        ' whole setup and restarts with CaricaDefaults(0).
        If Not CheckSetupIntegrity() Then
            Reset()
            CaricaDefaults(0)
            SalvaSetup()
            MsgRestartMyProgramVbNet("")
            End
        End If

        ' Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub

CambiGrafica:
        ' If the error came from the version-dependent block, only that block gets fixed defaults
        ' plus the chromogen 0 preset; the fields read before it are kept and saved.
        If ReadSize = 1 Then
            ReadSize = 0
            Reset()
            LymphocyteRangeMin = DefaultLymphocyteRangeMin : LymphocyteRangeMax = DefaultLymphocyteRangeMax
            FlagLayerMaskCleaning = 2 : FlagActiveArea = 1
            SogliaSegnalazioneColorataAreaOttimale = 1
            DefaultRangeSelezionePositivaRed = 20 : DefaultRangeSelezionePositivaGreen = 20 : DefaultRangeSelezionePositivaBlue = 20
            DefaultColorFineTuningAA = 8 : DefaultColorFineTuningBB = 5
            FlagCromogeno = 0
            HueMinSetup = HueMinBrownDefaultA : HueMaxSetup = HueMaxBrownDefaultA : SatMinSetup = SatMinBrownDefaultA : SatMaxSetup = SatMaxBrownDefaultA
            LitMinSetup = LitMinBrownDefaultA : LitMaxSetup = LitMaxBrownDefaultA : RGBSumBasic = RGBSumBrownDefaultA
            CutOffDensitàMassimaCelluleTrovate = DefaultCutOffDensitàMassimaCellule
            SalvaSetup()
            MsgRestartMyProgramVbNet("SETUP UPDATE")
            End
        End If
        ' Any error outside that block replaces the whole setup with CaricaDefaults(0) before the
        ' restart.
        Reset()
        CaricaDefaults(0)
        SalvaSetup()
        MsgRestartMyProgramVbNet("")
        End
    End Sub

    ''' <summary>
    ''' Ticks one of MenuItem269 to MenuItem273 by matching three values against five fixed
    ''' combinations, and the first match wins. For example, 7, 170 and 370 tick only MenuItem271.
    ''' If no combination matches, all five items are unticked.
    ''' </summary>
    Public Sub GestioneCheckPresets()

        If StartRangeSelezionePositivaElabComposita = 5 And LitMaxBrownDefaultA = 180 And RGBSumBrownDefaultA = 380 Then
            AutoMorf.MenuItem269.Checked = True : AutoMorf.MenuItem270.Checked = False : AutoMorf.MenuItem271.Checked = False : AutoMorf.MenuItem272.Checked = False : AutoMorf.MenuItem273.Checked = False : Exit Sub
        End If

        If StartRangeSelezionePositivaElabComposita = 5 And LitMaxBrownDefaultA = 175 And RGBSumBrownDefaultA = 375 Then
            AutoMorf.MenuItem269.Checked = False : AutoMorf.MenuItem270.Checked = True : AutoMorf.MenuItem271.Checked = False : AutoMorf.MenuItem272.Checked = False : AutoMorf.MenuItem273.Checked = False : Exit Sub
        End If

        If StartRangeSelezionePositivaElabComposita = 7 And LitMaxBrownDefaultA = 170 And RGBSumBrownDefaultA = 370 Then
            AutoMorf.MenuItem269.Checked = False : AutoMorf.MenuItem270.Checked = False : AutoMorf.MenuItem271.Checked = True : AutoMorf.MenuItem272.Checked = False : AutoMorf.MenuItem273.Checked = False : Exit Sub
        End If

        If StartRangeSelezionePositivaElabComposita = 8 And LitMaxBrownDefaultA = 160 And RGBSumBrownDefaultA = 365 Then
            AutoMorf.MenuItem269.Checked = False : AutoMorf.MenuItem270.Checked = False : AutoMorf.MenuItem271.Checked = False : AutoMorf.MenuItem272.Checked = True : AutoMorf.MenuItem273.Checked = False : Exit Sub
        End If

        If StartRangeSelezionePositivaElabComposita = 5 And LitMaxBrownDefaultA = 150 And RGBSumBrownDefaultA = 360 Then
            AutoMorf.MenuItem269.Checked = False : AutoMorf.MenuItem270.Checked = False : AutoMorf.MenuItem271.Checked = False : AutoMorf.MenuItem272.Checked = False : AutoMorf.MenuItem273.Checked = True : Exit Sub
        End If

        AutoMorf.MenuItem269.Checked = False : AutoMorf.MenuItem270.Checked = False : AutoMorf.MenuItem271.Checked = False : AutoMorf.MenuItem272.Checked = False : AutoMorf.MenuItem273.Checked = False

    End Sub

    ''' <summary>
    ''' Returns False if any one range check fails, and every check runs regardless. All bounds are
    ''' inclusive: ColorFineTuningBB of 9 passes, and 0 fails. The hue, saturation and lightness
    ''' Setup values are each checked against the Range bounds, not against each other, so a minimum
    ''' above its maximum still passes. CutOffDensitàMassimaCelluleTrovate has only an upper limit.
    ''' </summary>
    Public Function CheckSetupIntegrity() As Boolean

        Dim TestFLAG As Boolean = True

        If RangeSelezionePositivaRed < 0 Or RangeSelezionePositivaRed > 128 Then TestFLAG = False
        If RangeSelezionePositivaGreen < 0 Or RangeSelezionePositivaGreen > 128 Then TestFLAG = False
        If RangeSelezionePositivaBlue < 0 Or RangeSelezionePositivaBlue > 128 Then TestFLAG = False
        If ColorFineTuningAA < 1 Or ColorFineTuningAA > 40 Then TestFLAG = False
        If ColorFineTuningBB < 1 Or ColorFineTuningBB > 9 Then TestFLAG = False
        If HueMinSetup < HueMinRange Or HueMinSetup > HueMaxRange Then TestFLAG = False
        If HueMaxSetup < HueMinRange Or HueMaxSetup > HueMaxRange Then TestFLAG = False
        If SatMinSetup < SatMinRange Or SatMinSetup > SatMaxRange Then TestFLAG = False
        If SatMaxSetup < SatMinRange Or SatMaxSetup > SatMaxRange Then TestFLAG = False
        If LitMinSetup < LitMinRange Or LitMinSetup > LitMaxRange Then TestFLAG = False
        If LitMaxSetup < LitMinRange Or LitMaxSetup > LitMaxRange Then TestFLAG = False
        If RGBSumBasic < 0 Or RGBSumBasic > 765 Then TestFLAG = False
        If CutOffDensitàMassimaCelluleTrovate > 65000 Then TestFLAG = False

        Return TestFLAG

    End Function

End Module
