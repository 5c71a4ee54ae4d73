' Saves and loads the program's settings as three binary files under PathSetupMyProgram: the main
' setup file, the colour-processing settings file and the conversion file. Every file starts with
' a common header and then holds a sequence of records, each written by MyPut as a Short length
' followed by its characters and read back by MyGet. Records carry no names, so each loader must
' read them in the exact order its saver wrote them. Values in the conversion file also pass
' through clsCompression2 encoding on save and decoding on load. Option Compare Text makes string
' comparisons here case-insensitive, including the Select Case on file extensions.
Option Compare Text
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Environment
Imports System.Security
Imports System.Management
Imports System.IO.Ports


Partial Public Module Automorf1


#Region "Variabili Globali"

    ''' <summary>
    ''' Rewrites the setup file from the current globals, then brings the AutoMorf menu state and
    ''' the active kernel in line with those same globals. Numbers are stored as text, so each
    ''' value's type on reload depends on the code that reads it. Adding, removing or reordering a
    ''' MyPut call changes the file layout for every value after it.
    ''' </summary>
    Sub SalvaSetup()

        Dim MyFileNum As Integer
        Dim ValueStr As String

        ' FreeFile returns a file number not yet in use, so this handle does not collide with
        ' other open files.
        MyFileNum = FreeFile()
        FileOpen(MyFileNum, PathSetupMyProgram & "\" & NomeFileSetup, OpenMode.Binary, OpenAccess.Write)
        WriteFileCommonHeader(MyFileNum)

        ' Str puts a leading space before non-negative numbers and always uses a period as decimal
        ' separator; Trim removes the space, so 21 is stored as the two characters "21" after a
        ' length of 2.
        ValueStr = Trim(Str(ValorePixelRedSfondoDef))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(ValorePixelGreenSfondoDef))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(ValorePixelBlueSfondoDef))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(NumeroNucleiGrandi))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(NumeroEventiContatore))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SmoothProfilo))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(DistanzaMinimaFraPunti))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(DistanzaChiusuraCerchio))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(NumPixNuovaFinestra))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(NumPixAllargamentoFinestra))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(FlagEnhance))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(FlagKernel))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(CutOffLarghezzaRidimensionamento))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LarghezzaBordoImmaginiFileNuc))
        MyPut(MyFileNum, ValueStr)
        ' The prefixes are already strings, so they are only trimmed, not converted.
        ValueStr = Trim(PrefissoImmaginiCircolari)
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(PrefissoRicomposizioneImmaginiNucleari)
        MyPut(MyFileNum, ValueStr)
        'Elaborazione area GL
        ValueStr = Trim(Str(SogliaMinimaGl))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SogliaMassimaGl))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SogliaMinimaRed))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SogliaMassimaRed))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SogliaMinimaGreen))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SogliaMassimaGreen))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SogliaMinimaBlue))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SogliaMassimaBlue))
        MyPut(MyFileNum, ValueStr)
        'fine elaborazione Area GL

        ValueStr = Trim(Str(LarghezzaImmagineComposizioneNuclei))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(AltezzaImmagineComposizioneNuclei))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(FlagCalibrazioneAttiva))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(NumMaxGruppi))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(NumeroMassimoNuclei))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(NumMaxNumeriNellaRiga))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(MaxPuntiProfilo))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(CutOffSmall1))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(CutOffSmall2))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(CutOffSmall3))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SeparatoreNumerico))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(FlagTipoAOI))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(AreaDefaultCellule))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(Millisecondi))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SogliaAttivaIniziale))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(NumeroLoopConteggioAutomatico))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(NumeroGLLooopConteggioAutomatico))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(RangeSelezionePositivaRed))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(RangeSelezionePositivaGreen))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(RangeSelezionePositivaBlue))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(ColorFineTuningAA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(ColorFineTuningBB))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(PointSquareGlob))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(FlagGestioneBackgroundPeriferico))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(AmpiezzaAreaBianca))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(IntensitàDetectionAreeBianche))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(CutOffMinimoGrandezzaZonePeriferiche))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(ZoomSourceAreaSide))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(ZoomFinalAreaSide))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(FlagIlluminazione))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(FlagColorMask))
        MyPut(MyFileNum, ValueStr)
        ' FlagFitToScreen is not stored directly but derived here: a PercentageResize of exactly
        ' 100 gives 1, any other value (for example 75.5) gives 2.
        If PercentageResize = 100.0# Then
            FlagFitToScreen = 1
        Else
            FlagFitToScreen = 2
        End If
        ValueStr = Trim(Str(FlagFitToScreen))
        MyPut(MyFileNum, ValueStr)

        'nuovo gennaio 2008
        ValueStr = Trim(Str(FlagReferenceLymphocyteAreaSelection))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LymphocyteRangeMin))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LymphocyteRangeMax))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(FlagLayerMaskCleaning))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(FlagActiveArea))
        MyPut(MyFileNum, ValueStr)

        'nuovo settembre 2009
        ValueStr = Trim(Str(SogliaSegnalazioneColorataAreaOttimale))
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(DefaultRangeSelezionePositivaRed))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(DefaultRangeSelezionePositivaGreen))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(DefaultRangeSelezionePositivaBlue))
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(DefaultColorFineTuningAA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(DefaultColorFineTuningBB))
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(FlagCromogeno))
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(HueMinSetup))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(HueMaxSetup))
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(HueMinSetup))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(HueMaxSetup))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SatMinSetup))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SatMaxSetup))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LitMinSetup))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LitMaxSetup))
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(CutOffDensitàMassimaCelluleTrovate))
        MyPut(MyFileNum, ValueStr)


        ' The end-of-file string is written after every value, so it always closes the record
        ' sequence.
        ValueStr = ImpostaStringaFineFileSetup()
        MyPut(MyFileNum, ValueStr)
        FileClose(MyFileNum)



        ' Exactly one of the two AOI menu items ends up checked: value 0 selects MenuItem155,
        ' every other value selects MenuItem156.
        If FlagTipoAOI = 0 Then
            AutoMorf.MenuItem155.Checked = True
            AutoMorf.MenuItem156.Checked = False
        Else
            AutoMorf.MenuItem155.Checked = False
            AutoMorf.MenuItem156.Checked = True
        End If

        ' Only 0, 1 and 2 are handled; any other value leaves both peripheral-background menu
        ' items as they were.
        Select Case FlagGestioneBackgroundPeriferico
            Case 0
                AutoMorf.MenuPeripheralBlackBackground.Checked = False
                AutoMorf.MenuPeripheralWhiteBackground.Checked = False
            Case 1
                AutoMorf.MenuPeripheralBlackBackground.Checked = False
                AutoMorf.MenuPeripheralWhiteBackground.Checked = True
            Case 2
                AutoMorf.MenuPeripheralBlackBackground.Checked = True
                AutoMorf.MenuPeripheralWhiteBackground.Checked = False
        End Select

        If FlagLarghezzaCropBordo = 0 Then
            AutoMorf.MenuCropBorders.Checked = False
        Else
            AutoMorf.MenuCropBorders.Checked = True
        End If
        ' MenuItem56 is disabled only when all four blank coordinates are zero; a single nonzero
        ' coordinate, such as BlankBottomY = 5, enables it. And evaluates all four comparisons.
        If (BlankTopX = 0 And BlankTopY = 0 And BlankBottomX = 0 And BlankBottomY = 0) Then
            AutoMorf.MenuItem56.Enabled = False
        Else
            AutoMorf.MenuItem56.Enabled = True
        End If

        ' Runs after the file is closed, so the kernel is applied even though it plays no part in
        ' writing the file.
        ImpostaKernel(FlagKernel)

    End Sub
    ''' <summary>
    ''' Resets the colour-processing globals to built-in values without touching any file: the RGB
    ''' ranges to 21, the fine-tuning bases to 8 and 5, and three threshold sets (default brown, new
    ''' brown, red) copied from the global constants.
    ''' </summary>
    Sub CaricaDefaultSettingsDriveDatiElaborazioniColore(ByVal LoadType As Byte)

        ' With LoadType 0 the drive is reset as well; any other LoadType keeps the current
        ' CommonDrive and resets only the colour values.
        If LoadType = 0 Then
            CommonDrive = "C:\"
        End If
        RangeRedBase = 21
        RangeGreenBase = 21
        RangeBlueBase = 21
        FineTuningAABase = 8
        FineTuningBBBase = 5
        ' Each set has seven values: hue, saturation and lightness minimum and maximum, plus an
        ' RGB sum limit.
        HueMinBrownDefaultA = BROWN1HueMinGlobal
        HueMaxBrownDefaultA = BROWN1HueMaxGlobal
        SatMinBrownDefaultA = BROWN1SatMinGlobal
        SatMaxBrownDefaultA = BROWN1SatMaxGlobal
        LitMinBrownDefaultA = BROWN1LitMinGlobal
        LitMaxBrownDefaultA = BROWN1LitMaxGlobal
        RGBSumBrownDefaultA = BROWN1RGBMaxGlobal

        HueMinBrownNewA = BROWN2HueMinGlobal
        HueMaxBrownNewA = BROWN2HueMaxGlobal
        SatMinBrownNewA = BROWN2SatMinGlobal
        SatMaxBrownNewA = BROWN2SatMaxGlobal
        LitMinBrownNewA = BROWN2LitMinGlobal
        LitMaxBrownNewA = BROWN2LitMaxGlobal
        RGBSumBrownNewA = BROWN2RGBMaxGlobal

        HueMinRedA = REDHueMinGlobal
        HueMaxRedA = REDHueMaxGlobal
        SatMinRedA = REDSatMinGlobal
        SatMaxRedA = REDSatMaxGlobal
        LitMinRedA = REDLitMinGlobal
        LitMaxRedA = REDLitMaxGlobal
        RGBSumRedA = REDRGBMaxGlobal

    End Sub

    ''' <summary>
    ''' Loads the colour-processing settings file into the same globals that
    ''' CaricaDefaultSettingsDriveDatiElaborazioniColore fills with defaults.
    ''' </summary>
    Sub CaricaFileSettingsDriveDatiElaborazioniColore()

        Dim MyFileNum As Integer
        Dim MyStr As String

        Dim FileSpec As String


        MyFileNum = FreeFile()
        FileSpec = PathSetupMyProgram & "\" & NomeFileSettingsDriveDatiElaborazioniColore

        ' Opened for shared read, so other handles may read the file at the same time.
        FileOpen(MyFileNum, FileSpec, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ' Finally closes the file even when a read fails; the exception still propagates to the
        ' caller, and the globals read before the failure keep their new values.
        Try
        ReadFileCommonHeader(MyFileNum)

        ' The drive comes first and is kept as text; every later record goes through MyVal.
        MyStr = MyGet(MyFileNum)
        CommonDrive = Trim(MyStr)

        MyStr = MyGet(MyFileNum)
        RangeRedBase = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        RangeGreenBase = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        RangeBlueBase = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        FineTuningAABase = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        FineTuningBBBase = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        HueMinBrownDefaultA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        HueMaxBrownDefaultA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        SatMinBrownDefaultA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        SatMaxBrownDefaultA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        LitMinBrownDefaultA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        LitMaxBrownDefaultA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        RGBSumBrownDefaultA = MyVal(MyStr)

        ' In the file the red set sits between the two brown sets, matching
        ' SalvaFileSettingsDriveDatiElaborazioniColore, not the order used in the defaults
        ' routine.
        MyStr = MyGet(MyFileNum)
        HueMinRedA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        HueMaxRedA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        SatMinRedA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        SatMaxRedA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        LitMinRedA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        LitMaxRedA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        RGBSumRedA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        HueMinBrownNewA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        HueMaxBrownNewA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        SatMinBrownNewA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        SatMaxBrownNewA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        LitMinBrownNewA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        LitMaxBrownNewA = MyVal(MyStr)

        MyStr = MyGet(MyFileNum)
        RGBSumBrownNewA = MyVal(MyStr)

        Finally
            FileClose(MyFileNum)
        End Try

        ' Derived after the Try block, so it is updated only when every record was read without an
        ' exception.
        GestPixBrown_CutOffRGBSumBasso = RGBSumBrownDefaultA


    End Sub
    ''' <summary>
    ''' Writes the colour-processing settings in the order
    ''' CaricaFileSettingsDriveDatiElaborazioniColore reads them: drive, three ranges, two
    ''' fine-tuning values, then the default brown, red and new brown sets of seven values each.
    ''' </summary>
    Sub SalvaFileSettingsDriveDatiElaborazioniColore()

        Dim MyFileNum As Integer
        Dim ValueStr As String
        Dim FileSpec As String

        MyFileNum = FreeFile()
        FileSpec = PathSetupMyProgram & "\" & NomeFileSettingsDriveDatiElaborazioniColore

        FileOpen(MyFileNum, FileSpec, OpenMode.Binary, OpenAccess.Write)

        WriteFileCommonHeader(MyFileNum)

        ValueStr = Trim(CommonDrive)
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(RangeRedBase))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(RangeGreenBase))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(RangeBlueBase))
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(FineTuningAABase))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(FineTuningBBBase))
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(HueMinBrownDefaultA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(HueMaxBrownDefaultA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SatMinBrownDefaultA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SatMaxBrownDefaultA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LitMinBrownDefaultA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LitMaxBrownDefaultA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(RGBSumBrownDefaultA))
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(HueMinRedA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(HueMaxRedA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SatMinRedA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SatMaxRedA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LitMinRedA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LitMaxRedA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(RGBSumRedA))
        MyPut(MyFileNum, ValueStr)

        ValueStr = Trim(Str(HueMinBrownNewA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(HueMaxBrownNewA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SatMinBrownNewA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(SatMaxBrownNewA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LitMinBrownNewA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(LitMaxBrownNewA))
        MyPut(MyFileNum, ValueStr)
        ValueStr = Trim(Str(RGBSumBrownNewA))
        MyPut(MyFileNum, ValueStr)

        FileClose(MyFileNum)
        ' Sets the same derived cutoff as the loader, so it matches the saved default brown RGB
        ' sum without a reload.
        GestPixBrown_CutOffRGBSumBasso = RGBSumBrownDefaultA


    End Sub
    ''' <summary>
    ''' Loads the input path, the image path and the active file extension from the conversion file,
    ''' first creating the file from defaults when it does not exist.
    ''' </summary>
    Sub CaricaFileConversione()

        Dim FileSpec As String
        Dim MyStr As String
        Dim MyNum As Short
        Dim MyFileNum As Integer


        ' Assigns a new instance to the shared HF field, which SalvaFileConversione also replaces
        ' when it runs.
        HF = New clsCompression2
        FileSpec = PathSetupMyProgram & "\" & NomeFileConversione
        MyFileNum = FreeFile()


        ' When the file is missing, both paths default to the setup folder and the extension to
        ' DefaultFileExt; saving these creates the file, which is then read back below like an
        ' existing one.
        If FileExists(FileSpec) = False Then
            InputPath = PathSetupMyProgram
            PathFilesImmaginiWincount32 = PathSetupMyProgram
            ActiveFileExt = DefaultFileExt
            SalvaFileConversione()
        End If

        FileOpen(MyFileNum, FileSpec, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ReadFileCommonHeader(MyFileNum)

        MyStr = MyGet(MyFileNum)
        InputPath = HF.DecodeData2(MyStr)
        MyStr = MyGet(MyFileNum)
        PathFilesImmaginiWincount32 = HF.DecodeData2(MyStr)
        MyStr = MyGet(MyFileNum)
        ' The extension is stored as a number: 0 gives BMP, 1 gives JPG, 2 gives TIF.
        MyNum = MyVal(HF.DecodeData2(MyStr))
        ' Any other code leaves ActiveFileExt unchanged.
        Select Case MyNum
            Case 0
                ActiveFileExt = "BMP"
            Case 1
                ActiveFileExt = "JPG"
            Case 2
                ActiveFileExt = "TIF"
        End Select

        MyStr = MyGet(MyFileNum)
        MyNum = MyVal(HF.DecodeData2(MyStr))
        FileClose(MyFileNum)


    End Sub
    ''' <summary>
    ''' Rewrites the conversion file with four encoded records: input path, image path, extension
    ''' code and a final number that is always 0.
    ''' </summary>
    Sub SalvaFileConversione()

        Dim FileSpec As String
        Dim MyStr As String, MyOutStr As String
        Dim MyNum As Short
        Dim MyFileNum As Integer

        HF = New clsCompression2
        FileSpec = PathSetupMyProgram & "\" & NomeFileConversione
        MyFileNum = FreeFile()

        ' Binary write mode opens an existing file without truncating it, so deleting first keeps
        ' bytes of a longer old file from remaining after the new records.
        If FileExists(FileSpec) Then Kill(FileSpec)

        FileOpen(MyFileNum, FileSpec, OpenMode.Binary, OpenAccess.Write)

        WriteFileCommonHeader(MyFileNum)

        MyStr = InputPath
        MyOutStr = HF.EncodeData2(MyStr)
        MyPut(MyFileNum, MyOutStr)

        MyStr = PathFilesImmaginiWincount32
        MyOutStr = HF.EncodeData2(MyStr)
        MyPut(MyFileNum, MyOutStr)

        ' Under Option Compare Text these comparisons ignore case, so "jpg" also maps to 1; an
        ' extension matching none of the three leaves MyNum at its initial 0, the BMP code.
        Select Case ActiveFileExt
            Case Is = "BMP"
                MyNum = 0
            Case Is = "JPG"
                MyNum = 1
            Case Is = "TIF"
                MyNum = 2
        End Select
        ' No Trim here, so code 1 is encoded as " 1" with its leading space.
        MyStr = Str(MyNum)
        MyOutStr = HF.EncodeData2(MyStr)
        MyPut(MyFileNum, MyOutStr)


        MyNum = 0
        MyStr = Str(MyNum)
        MyOutStr = HF.EncodeData2(MyStr)
        MyPut(MyFileNum, MyOutStr)

        FileClose(MyFileNum)

    End Sub


    ''' <summary>
    ''' Writes one record: the character count as a two-byte Short, then the characters themselves.
    ''' The Short prefix is what lets MyGet know how many characters to read back. For example,
    ''' "12.5" is written as 4 followed by the four characters.
    ''' </summary>
    Public Sub MyPut(ByVal NumFilLoc As Integer, ByVal OutputString As String)
        Dim MyLen As Short

        ' Len returns an Integer, so a string longer than 32767 characters does not fit in the
        ' Short and the conversion throws an OverflowException. An empty string is written as a
        ' length of 0 with no characters after it.
        MyLen = Len(OutputString)
        FilePut(NumFilLoc, MyLen)
        FilePut(NumFilLoc, OutputString, , False)

    End Sub
    ''' <summary>
    ''' Reads one record written by MyPut and returns its characters, advancing the file position
    ''' past it so the next call reads the following record.
    ''' </summary>
    Public Function MyGet(ByVal NumFilLoc As Integer) As String

        Dim OutStrLen As Short
        Dim OutputString As String

        FileGet(NumFilLoc, OutStrLen)
        ' In Binary mode FileGet fills a string with as many characters as it already holds, so
        ' the buffer is sized to the stored length; a length of 0 returns an empty string, and a
        ' negative length makes Space throw.
        OutputString = Space(OutStrLen)
        FileGet(NumFilLoc, OutputString, , False)
        Return (OutputString)

    End Function

#End Region

End Module
