' Packs analysis settings and six colour presets into a fixed 80-character record, which
' SalvaChromogenPresets writes and CaricaChromogenPresets reads back and hands to
' OttieniVariabiliFineFileSetup before deleting the file. StatisticaRGBPixelImmagine optionally
' rebuilds the global AOI mask, running CompletaPuntiAOI and then AOIManager for each AOI in turn.
' It then gathers per-channel minimum, maximum and mean over the selected pixels into module-level
' variables. The remaining routines are helpers for strings, files, rounding, culture and pixel
' colours. All of them work through shared module or global state rather than return values. With
' Option Compare Text, string comparisons that do not name a method ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Module Automorf1

    ''' <summary>
    ''' Builds the record by overwriting slices of an 80-space string with Mid assignments, which
    ''' write at most the stated length. Positions are: 1 algorithm, 2-3 cutoff, 4-5 percentage, 6-7
    ''' start range, 8 crop flag, 9 active preset, and 10-17 four two-character blank coordinates.
    ''' Presets 1-6 take 18-65, position 66 stays a space, 67-74 hold speed, tiles sort, brightness,
    ''' contrast, gamma, red, green and blue, and 75-80 stay spaces.
    ''' </summary>
    Private Function ImpostaStringaFineFileSetup() As String

        Dim StrAlgoritmo, StrCutOff, StrPercentuale, StrStartRange As String
        Dim StrCropBordo As String
        Dim NomeCampo As String
        Dim Contatore As Integer
        Dim Contatore2 As Integer
        Dim MascheraStringaComune As String

        Dim StrActivePreset, StrBlankTopX, StrBlankTopY, StrBlankBottomX As String
        Dim StrBlankBottomY, StrAnalysisSpeed, StrTilesSort, StrBrightness, StrContrast, StrGamma, StrRed, StrGreen, StrBlue As String

        Dim SerialString As String

        Dim utmp As Byte
        Dim ui As Integer
        Dim utmp2 As Short

        ' The length 80 must match the record length read in CaricaChromogenPresets; any position
        ' not written below keeps its space.
        MascheraStringaComune = Space(80)

        utmp = AutomaticDetectionAlgorithm
        StrAlgoritmo = CStr(utmp)
        ' CStr gives decimal text, and the one-character Mid keeps only its first character, so
        ' this field holds a digit rather than a raw byte.
        Mid(MascheraStringaComune, 1, 1) = StrAlgoritmo

        utmp2 = CutOffDensitàMassimaElabComposita
        ' Two-character fields take the text returned by MKI; the Mid length of 2 stores no more
        ' than two characters of it.
        StrCutOff = MKI(utmp2)
        Mid(MascheraStringaComune, 2, 2) = StrCutOff

        utmp2 = PercentageElabComposita
        StrPercentuale = MKI(utmp2)
        Mid(MascheraStringaComune, 4, 2) = StrPercentuale

        utmp2 = StartRangeSelezionePositivaElabComposita
        StrStartRange = MKI(utmp2)
        Mid(MascheraStringaComune, 6, 2) = StrStartRange

        utmp = FlagLarghezzaCropBordo
        ' Chr of the byte stores the character whose code is the value (0-255), one position per
        ' setting, rather than its decimal digits.
        StrCropBordo = CStr(Chr(utmp))
        Mid(MascheraStringaComune, 8, 1) = StrCropBordo

        utmp = ActivePreset
        StrActivePreset = CStr(Chr(utmp))
        Mid(MascheraStringaComune, 9, 1) = StrActivePreset

        utmp2 = BlankTopX
        StrBlankTopX = MKI(utmp2)
        Mid(MascheraStringaComune, 10, 2) = StrBlankTopX

        utmp2 = BlankTopY
        StrBlankTopY = MKI(utmp2)
        Mid(MascheraStringaComune, 12, 2) = StrBlankTopY

        utmp2 = BlankBottomX
        StrBlankBottomX = MKI(utmp2)
        Mid(MascheraStringaComune, 14, 2) = StrBlankBottomX

        utmp2 = BlankBottomY
        StrBlankBottomY = MKI(utmp2)
        Mid(MascheraStringaComune, 16, 2) = StrBlankBottomY

        ' Each preset uses 8 positions: hue min/max, saturation min/max and lightness min/max as
        ' one character each, then RGBSum as two. Preset 1 occupies 18-25, preset 2 occupies
        ' 26-33, and preset 6 occupies 58-65.
        Contatore = 18
        For ui = 1 To 6

            utmp = HueMinPreset(ui)
            Contatore2 = Contatore
            NomeCampo = CStr(Chr(utmp))
            Mid(MascheraStringaComune, Contatore2, 1) = NomeCampo

            utmp = HueMaxPreset(ui)
            Contatore2 = Contatore + 1
            NomeCampo = CStr(Chr(utmp))
            Mid(MascheraStringaComune, Contatore2, 1) = NomeCampo

            utmp = SatMinPreset(ui)
            Contatore2 = Contatore + 2
            NomeCampo = CStr(Chr(utmp))
            Mid(MascheraStringaComune, Contatore2, 1) = NomeCampo

            utmp = SatMaxPreset(ui)
            Contatore2 = Contatore + 3
            NomeCampo = CStr(Chr(utmp))
            Mid(MascheraStringaComune, Contatore2, 1) = NomeCampo

            utmp = LitMinPreset(ui)
            Contatore2 = Contatore + 4
            NomeCampo = CStr(Chr(utmp))
            Mid(MascheraStringaComune, Contatore2, 1) = NomeCampo

            utmp = LitMaxPreset(ui)
            Contatore2 = Contatore + 5
            NomeCampo = CStr(Chr(utmp))
            Mid(MascheraStringaComune, Contatore2, 1) = NomeCampo

            utmp2 = RGBSumPreset(ui)
            NomeCampo = MKI(utmp2)
            Contatore2 = Contatore + 6
            Mid(MascheraStringaComune, Contatore2, 2) = NomeCampo

            ' After six passes Contatore is 18 + 6*8 = 66.
            Contatore = Contatore + 8

        Next ui

        ' Skips position 66, so the trailing one-byte fields start at 67.
        Contatore = Contatore + 1

        utmp = FlagAutomaticAnalysisSpeed
        StrAnalysisSpeed = CStr(Chr(utmp))
        Contatore2 = Contatore
        Mid(MascheraStringaComune, Contatore2, 1) = StrAnalysisSpeed

        Contatore = Contatore + 1

        utmp = NumeroTilesSort
        StrTilesSort = CStr(Chr(utmp))
        Contatore2 = Contatore
        Mid(MascheraStringaComune, Contatore2, 1) = StrTilesSort

        Contatore = Contatore + 1

        utmp = BrightnessTransform
        StrBrightness = CStr(Chr(utmp))
        Contatore2 = Contatore
        Mid(MascheraStringaComune, Contatore2, 1) = StrBrightness

        Contatore = Contatore + 1

        utmp = ContrastTransform
        StrContrast = CStr(Chr(utmp))
        Contatore2 = Contatore
        Mid(MascheraStringaComune, Contatore2, 1) = StrContrast

        Contatore = Contatore + 1

        utmp = GammaTransform
        StrGamma = CStr(Chr(utmp))
        Contatore2 = Contatore
        Mid(MascheraStringaComune, Contatore2, 1) = StrGamma

        Contatore = Contatore + 1

        utmp = RedTransform
        StrRed = CStr(Chr(utmp))
        Contatore2 = Contatore
        Mid(MascheraStringaComune, Contatore2, 1) = StrRed

        Contatore = Contatore + 1

        utmp = GreenTransform
        StrGreen = CStr(Chr(utmp))
        Contatore2 = Contatore
        Mid(MascheraStringaComune, Contatore2, 1) = StrGreen

        Contatore = Contatore + 1

        utmp = BlueTransform
        StrBlue = CStr(Chr(utmp))
        Contatore2 = Contatore
        Mid(MascheraStringaComune, Contatore2, 1) = StrBlue

        SerialString = MascheraStringaComune

        Return SerialString

    End Function

    ''' <summary>
    ''' Raises each of the seven fields of the given preset to 1 when it is below 1, so a zero never
    ''' survives. Larger values are left as they are, and the index is not range-checked here.
    ''' </summary>
    Public Sub VerificaPresets(ByVal PresetAttivo As Byte)
        If (HueMinPreset(PresetAttivo) < 1) Then HueMinPreset(PresetAttivo) = 1
        If (HueMaxPreset(PresetAttivo) < 1) Then HueMaxPreset(PresetAttivo) = 1
        If (SatMinPreset(PresetAttivo) < 1) Then SatMinPreset(PresetAttivo) = 1
        If (SatMaxPreset(PresetAttivo) < 1) Then SatMaxPreset(PresetAttivo) = 1
        If (LitMinPreset(PresetAttivo) < 1) Then LitMinPreset(PresetAttivo) = 1
        If (LitMaxPreset(PresetAttivo) < 1) Then LitMaxPreset(PresetAttivo) = 1
        If (RGBSumPreset(PresetAttivo) < 1) Then RGBSumPreset(PresetAttivo) = 1
    End Sub

    Public Function CaricaChromogenPresets() As Boolean

        On Error GoTo errore_lettura

        Dim NomeFileRisorsa As String
        Dim FreeFileLoc As Integer
        Dim LunghezzaRecord As Short
        Dim StringaRecord As String

        ' FileGet fills a string variable with as many characters as it already holds, so
        ' pre-sizing it to 80 spaces makes exactly one record be read.
        LunghezzaRecord = 80
        StringaRecord = Space(LunghezzaRecord)

        '-CARICA LE VARIABILI DAL FILE CHROMOGENPRESETS--------------------------------------------------------

        NomeFileRisorsa = PathImmaginiInAcquisizione & "\" & NomeFileChromogenPresets
        FreeFileLoc = FreeFile()
        FileOpen(FreeFileLoc, NomeFileRisorsa, OpenMode.Binary)

        FileGet(FreeFileLoc, StringaRecord)
        ' Decoding of the 80-character record is delegated to OttieniVariabiliFineFileSetup.
        OttieniVariabiliFineFileSetup(StringaRecord)
        FileClose(FreeFileLoc)

        ' After a successful read, the presets file is removed with direct deletion, so the next
        ' load must find a freshly saved file.
        OnlyKill(1, NomeFileRisorsa)

        Return True

' Any error in opening, reading or decoding lands here and is reported only as False.
errore_lettura:

        Return False

    End Function

    ''' <summary>
    ''' Writes the record built by ImpostaStringaFineFileSetup at the start of the presets file and
    ''' returns False on any error.
    ''' </summary>
    Public Function SalvaChromogenPresets() As Boolean

        On Error GoTo errore_scrittura

        Dim NomeFileRisorsa As String
        Dim FreeFileLoc As Integer
        Dim StringaRecord As String

        '-SALVA LE VARIABILI NEL FILE CHROMOGENPRESETS--------------------------------------------------------

        NomeFileRisorsa = PathImmaginiInAcquisizione & "\" & NomeFileChromogenPresets
        FreeFileLoc = FreeFile()
        FileOpen(FreeFileLoc, NomeFileRisorsa, OpenMode.Binary)

        StringaRecord = ImpostaStringaFineFileSetup()
        ' In binary mode FilePut writes the string's characters with no length prefix, so the 80
        ' characters overwrite the first 80 bytes of the file.
        FilePut(FreeFileLoc, StringaRecord)

        FileClose(FreeFileLoc)

        Return True

errore_scrittura:

        Return False

    End Function

    ''' <summary>
    ''' FormMandante chooses which form supplies file names (1, 3 or 5). JumpAOIManager reuses the
    ''' existing ArrayMaskAOIGlobal instead of rebuilding it. FindType 0 counts every eligible
    ''' pixel, and FindType 1 also requires ArrayMaskElaborazioneAutoCount. Results land in the
    ''' global MinRed..MaxBlue and MnRed..MnBlue.
    ''' </summary>
    Public Sub StatisticaRGBPixelImmagine(ByVal FormMandante As Integer, ByVal BitmapWidthLoc As Integer, ByVal BitmapHeightLoc As Integer, ByVal FindType As Byte, ByVal JumpAOIManager As Boolean)
        Dim I, K As Integer
        Dim UpdWhiteCountLoc As Double
        Dim UpdTotRedLoc As Double
        Dim UpdTotGreenLoc As Double
        Dim UpdTotBlueLoc As Double
        Dim RedLoc As Integer
        Dim GreenLoc As Integer
        Dim BlueLoc As Integer

        Dim MinRedLoc As Integer = 255
        Dim MaxRedLoc As Integer = 0

        Dim MinGreenLoc As Integer = 255
        Dim MaxGreenLoc As Integer = 0

        Dim MinBlueLoc As Integer = 255
        Dim MaxBlueLoc As Integer = 0

        UpdWhiteCountLoc = 0
        UpdTotRedLoc = 0
        UpdTotGreenLoc = 0
        UpdTotBlueLoc = 0

        If Not JumpAOIManager Then

            '-AOI MANAGER START-----------------------------------------------------------------------------------
            '-----id CreaMaschera1-----
            '-Tutti i punti vengono prima settati a "ByteSogliaAssente", poi ogni AOI viene elaborata.
            '--------------------------
            ReDim ArrayMaskAOIGlobal(BitmapWidthLoc, BitmapHeightLoc)
            Select Case FormMandante
                Case 1
                    FormAutoCount.OttieniNomiFileContatoreAutomaticoAutocount()
                Case 5
                    FormAutoNew.OttieniNomiFileContatoreAutomaticoAutonew()
                Case 3
                    FormStabilo.OttieniNomiFileContatoreAutomaticoStabilo()
            End Select

            ' Image data is loaded before the AOI flags and masks are set, so the steps below work
            ' on the current image.
            LoadImageData(0)
            If (FormMandante = 1) Then FormAutoCount.SetAOIFlags()

            ' FlagTipoAOIAttiva flips the mask polarity: with 0, cells start at 0 and AOIs use 1;
            ' otherwise cells start at 1 and AOIs use 0.
            If (FlagTipoAOIAttiva = 0) Then
                ByteSogliaAssente = 0
                ByteSogliaPresente = 1
            Else
                ByteSogliaAssente = 1
                ByteSogliaPresente = 0
            End If

            ' ReDim with upper bounds W and H gives indices 0..W and 0..H, so these inclusive
            ' loops stay inside the array.
            For I = 0 To BitmapWidth
                For J = 0 To BitmapHeight
                    ArrayMaskAOIGlobal(I, J) = ByteSogliaAssente
                Next J
            Next I
            ' For each AOI, its outline is completed before AOIManager is called, and AOIs are
            ' handled in index order 1..ContaAOI.
            If (ContaAOI > 0) Then
                For I = 1 To ContaAOI
                    CompletaPuntiAOI(I)
                    AOIManager(I)
                Next I
            End If

        End If
        '-AOI MANAGER END----------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

        Select Case FindType

            Case 0

                For I = 0 To BitmapWidthLoc - 1
                    For K = 0 To BitmapHeightLoc - 1

                        ' A pixel contributes only when its mask cell is not SOGLIA_ASSENTE, is
                        ' exactly 0, and the pixel has not been marked in ArrayMaskPixelEliminati.
                        If ArrayMaskAOIGlobal(I, K) <> SOGLIA_ASSENTE Then
                            If (ArrayMaskAOIGlobal(I, K) = 0 And ArrayMaskPixelEliminati(I, K) = 0) Then
                                RedLoc = MatriceOriginaleRed(I, K)
                                GreenLoc = MatriceOriginaleGreen(I, K)
                                BlueLoc = MatriceOriginaleBlue(I, K)
                                UpdWhiteCountLoc = UpdWhiteCountLoc + 1
                                UpdTotRedLoc = UpdTotRedLoc + RedLoc
                                UpdTotGreenLoc = UpdTotGreenLoc + GreenLoc
                                UpdTotBlueLoc = UpdTotBlueLoc + BlueLoc

                                If RedLoc < MinRedLoc Then MinRedLoc = RedLoc
                                If RedLoc > MaxRedLoc Then MaxRedLoc = RedLoc

                                If GreenLoc < MinGreenLoc Then MinGreenLoc = GreenLoc
                                If GreenLoc > MaxGreenLoc Then MaxGreenLoc = GreenLoc

                                If BlueLoc < MinBlueLoc Then MinBlueLoc = BlueLoc
                                If BlueLoc > MaxBlueLoc Then MaxBlueLoc = BlueLoc

                            End If
                        End If

                    Next K
                Next I

            ' Same as case 0, but the pixel must also be flagged in
            ' ArrayMaskElaborazioneAutoCount.
            Case 1

                For I = 0 To BitmapWidthLoc - 1
                    For K = 0 To BitmapHeightLoc - 1

                        If ArrayMaskAOIGlobal(I, K) <> SOGLIA_ASSENTE Then
                            If (ArrayMaskAOIGlobal(I, K) = 0 And ArrayMaskPixelEliminati(I, K) = 0) Then
                                If ArrayMaskElaborazioneAutoCount(I, K) Then
                                    RedLoc = MatriceOriginaleRed(I, K)
                                    GreenLoc = MatriceOriginaleGreen(I, K)
                                    BlueLoc = MatriceOriginaleBlue(I, K)
                                    UpdWhiteCountLoc = UpdWhiteCountLoc + 1
                                    UpdTotRedLoc = UpdTotRedLoc + RedLoc
                                    UpdTotGreenLoc = UpdTotGreenLoc + GreenLoc
                                    UpdTotBlueLoc = UpdTotBlueLoc + BlueLoc

                                    If RedLoc < MinRedLoc Then MinRedLoc = RedLoc
                                    If RedLoc > MaxRedLoc Then MaxRedLoc = RedLoc

                                    If GreenLoc < MinGreenLoc Then MinGreenLoc = GreenLoc
                                    If GreenLoc > MaxGreenLoc Then MaxGreenLoc = GreenLoc

                                    If BlueLoc < MinBlueLoc Then MinBlueLoc = BlueLoc
                                    If BlueLoc > MaxBlueLoc Then MaxBlueLoc = BlueLoc
                                End If

                            End If
                        End If

                    Next K
                Next I

        End Select

        ' When no pixel is counted, the minima stay at 255 and the maxima at 0.
        MinRed = CByte(MinRedLoc)
        MaxRed = CByte(MaxRedLoc)
        MinGreen = CByte(MinGreenLoc)
        MaxGreen = CByte(MaxGreenLoc)
        MinBlue = CByte(MinBlueLoc)
        MaxBlue = CByte(MaxBlueLoc)

        ' Means are the channel sums divided by the pixel count; two pixels with red 100 and 201
        ' give MnRed 150.5. Sums are kept as Double so large images do not overflow.
        If UpdWhiteCountLoc > 0 Then
            MnRed = CSng(UpdTotRedLoc / UpdWhiteCountLoc)
            MnGreen = CSng(UpdTotGreenLoc / UpdWhiteCountLoc)
            MnBlue = CSng(UpdTotBlueLoc / UpdWhiteCountLoc)
        Else
            MnRed = 0
            MnGreen = 0
            MnBlue = 0
        End If

    End Sub

    ''' <summary>
    ''' Copies the stored AOI vertices into the working outline arrays and completes and orders them
    ''' with CompletaContornoNucleo, InserisciNuoviPunti and OrdinamentoFinale. It then copies the
    ''' result back, so the stored point count can grow.
    ''' </summary>
    Public Sub CompletaPuntiAOI(ByVal InputAOI As Short)

        Dim I As Integer

        ' Also refreshes the global image size from OriginalBitmap, which other code reads through
        ' BitmapWidth and BitmapHeight.
        BitmapWidth = OriginalBitmap.Width
        BitmapHeight = OriginalBitmap.Height
        LarghezzaImmaginePrincipale = BitmapWidth
        AltezzaImmaginePrincipale = BitmapHeight
        NumeroPuntiOggetto(InputAOI) = NumeroPuntiAOI(InputAOI)
        For I = 1 To CInt(NumeroPuntiOggetto(InputAOI))
            ArrayXOggetto(InputAOI, I) = MemoXAOI(InputAOI, I)
            ArrayYOggetto(InputAOI, I) = MemoYAOI(InputAOI, I)
        Next I

        CompletaContornoNucleo(0, 1, NumeroPuntiOggetto(InputAOI), True, InputAOI)
        InserisciNuoviPunti(InputAOI)
        OrdinamentoFinale(InputAOI)
        ' The count is updated before the copy-back loop so that every point added by the
        ' completion steps is stored.
        NumeroPuntiAOI(InputAOI) = NumeroPuntiOggetto(InputAOI)

        For I = 1 To NumeroPuntiAOI(InputAOI)
            MemoXAOI(InputAOI, I) = ArrayXOggetto(InputAOI, I)
            MemoYAOI(InputAOI, I) = ArrayYOggetto(InputAOI, I)
        Next I

    End Sub

    '****************************************************************
    'SCOPO.: Verifica se un determinato file esiste
    'INPUT.: Name=nome completo del file da verificare (path + nome file)
    'OUTPUT: TRUE=file esiste
    '        FALSE=file non esiste
    '****************************************************************
    Public Function FileExists(ByVal Name As String) As Boolean
        Dim Test As String
        Dim TestInfo As FileInfo

        Test = Name
        ' An empty name returns False without building a FileInfo, whose constructor rejects an
        ' empty path.
        If Test = "" Then
            FileExists = False

        Else
            TestInfo = New FileInfo(Name)
            If (TestInfo.Exists) Then
                FileExists = True

            Else
                FileExists = False

            End If

        End If

    End Function

    ''' <summary>
    ''' Reports only whether the reference is Nothing; a closed or disposed form still gives True.
    ''' </summary>
    Public Function FormExists(ByVal InputForm As System.Windows.Forms.Form) As Boolean

        FormExists = True
        If (InputForm Is Nothing) Then FormExists = False

    End Function

    '****************************************************************
    'SCOPO.: estrae n caratteri a partire dall'inizio della stringa
    'INPUT.: InputString=stringa da processare
    '        LenString  =numero di caratteri da estrarre
    'OUTPUT: n caratteri a partire da inizio stringa
    '****************************************************************
    Public Function MyLeft(ByRef InputString As String, ByRef LenString As Integer) As String
        Dim Lunghezza As Integer

        Lunghezza = Len(InputString)
        ' An empty input returns an empty string; a LenString larger than the input gives the
        ' whole string, because Mid stops at the end.
        If (Lunghezza = 0) Then
            MyLeft = ""

        Else
            MyLeft = Mid(InputString, 1, LenString)

        End If

    End Function

    '****************************************************************
    'SCOPO.: estrae n caratteri a partire dalla fine della stringa
    'INPUT.: InputString=stringa da processare
    '        LenString  =numero di caratteri da estrarre
    'OUTPUT: n caratteri a partire da fine stringa
    '****************************************************************
    Public Function MyRight(ByRef InputString As String, ByRef LenString As Integer) As String
        Dim Lunghezza As Integer

        Lunghezza = Len(InputString)
        If (Lunghezza = 0) Then
            MyRight = ""

        Else
            ' The start is length - n + 1, so "ABCDE" with 2 starts at 4 and gives "DE". If n
            ' exceeds the length, the start falls below 1, which Mid rejects with an exception.
            MyRight = Mid(InputString, (Lunghezza - LenString) + 1, LenString)

        End If

    End Function

    '****************************************************************
    'SCOPO.: cancella un file in due modi possibili:
    '        1) tipo=0: ridenomina il nome file e rimuove il file completamente dall'HD
    '           a) apre il file che si vuole eliminare in formato binary
    '           b) chiude il file
    '           c) ridenomina il file
    '           d) rimuove il file
    '        2) tipo=1: rimuove il file completamente dall'HD
    'INPUT.: KillType = 0: eliminazione dopo rinomina
    '                 = 1: eliminazione diretta
    '        NomeFile = nome del file da eliminare (file path + file name)
    'OUTPUT: /
    '****************************************************************
    Public Sub OnlyKill(ByVal KillType As Byte, ByRef NomeFile As String)
        On Error GoTo error_delete

        Dim CarattereRicercato As String
        Dim FileInput As String
        Dim I, J, LunghezzaFile As Integer
        Dim NomeBreve As String
        Dim Path As String
        Dim NomeTemporaneo As String

        ' Leading and trailing spaces are removed before the name is used for both the attribute
        ' change and the deletion.
        FileInput = Trim(NomeFile)

        Dim AttributeReturn As Integer
        AttributeReturn = SetFileAttributes(FileInput, NormalAttributes)
        ' When SetFileAttributes returns 0, the routine leaves without deleting anything.
        If (AttributeReturn = 0) Then Exit Sub

        Select Case KillType

            Case 0

                '-METODO 1--------------------------------------------------------------------
                Dim FreeFileLoc As Integer

                FreeFileLoc = FreeFile()
                ' The file is opened for writing and closed at once, before it is renamed.
                FileOpen(FreeFileLoc, FileInput, OpenMode.Binary, OpenAccess.Write)
                FileClose(FreeFileLoc)

                I = 0
                LunghezzaFile = CShort(Len(FileInput))
                J = LunghezzaFile
                ' Walks back from the last character to the final backslash, counting the name
                ' length in I. For "C:\dir\abc.txt" (14 characters) the backslash is at 7, giving
                ' I = 7, NomeBreve "abc.txt" and Path "C:\dir\". A name with no backslash drives J
                ' to 0, Mid then throws, and the handler ends the routine silently.
                Do Until (Mid(FileInput, J, 1) = "\")
                    J = J - 1
                    I = I + 1
                Loop

                NomeBreve = Right(FileInput, I)
                Path = Left(FileInput, LunghezzaFile - I)

                ' The temporary name keeps the folder and uses the first Len(NomeBreve) characters
                ' of MaskString, so it matches the original name's length.
                CarattereRicercato = Left(MaskString, Len(NomeBreve))
                NomeTemporaneo = Path & CarattereRicercato

                Application.DoEvents()
                ' DoEvents lets pending UI messages run between the rename and the deletion.
                Rename(FileInput, NomeTemporaneo)
                Application.DoEvents()
                Kill(NomeTemporaneo)
                Application.DoEvents()

            ' Direct deletion. Any KillType other than 0 or 1 changes only the attributes and
            ' deletes nothing.
            Case 1
                Kill(FileInput)

        End Select

        ' Every runtime error jumps past this exit to the empty handler, so failures are never
        ' reported to the caller.
        Exit Sub
error_delete:
    End Sub

    '*********************************************************************************
    'SCOPO.: justifica ad uno stesso margine sn, delle frasi ad uso commento.
    'INPUT.: Array delle stringhe.
    'OUTPUT: /
    '*********************************************************************************
    Public Sub MyCommonJustifyHelpText(ByRef ArrayLoc() As String)
        Dim Spazi As Integer
        Dim LunghezzaMassima As Integer
        Dim StringaComando As String
        Dim StringaInput As String
        Dim StringaOutput As String
        Dim StringaTemp As String
        Dim I, J, StringaLen As Integer
        Dim NumeroElementi As Integer
        Dim PercEff As Integer

        LunghezzaMassima = 0
        ' Element 0 is ignored; lines are read from index 1 to UBound. The longest length is
        ' measured on the untrimmed strings.
        NumeroElementi = UBound(ArrayLoc)
        For I = 1 To NumeroElementi
            StringaLen = Len(ArrayLoc(I))
            If StringaLen > LunghezzaMassima Then LunghezzaMassima = StringaLen
        Next I

        For I = 1 To NumeroElementi

            StringaInput = Trim(ArrayLoc(I))
            StringaLen = Len(StringaInput)
            ' Lines that are empty after trimming are left untouched, which also avoids dividing
            ' by a zero longest length.
            If StringaLen <> 0 Then

                ' Shortfall is measured on the trimmed line. A widened line is therefore stored
                ' trimmed, while an unchanged line keeps its original spacing.
                Spazi = LunghezzaMassima - StringaLen
                PercEff = CInt((Spazi * 100) / LunghezzaMassima)
                ' Only lines whose shortfall, as a percentage of the longest line, is at most
                ' 15 are widened. Other lines are left exactly as given, including any
                ' untrimmed spaces.
                If ((Spazi > 0) And (PercEff <= 15)) Then
                    StringaOutput = ""
                    ' Scans right to left and adds one extra space after each existing space until
                    ' the shortfall is used up, so the rightmost gaps widen first. With a longest
                    ' length of 20 and "aaaa bbbb cccc ddd" (18), Spazi is 2 and PercEff is 10.
                    ' The two rightmost gaps each get one space, giving 20 characters. A line with
                    ' fewer gaps than its shortfall stays shorter.
                    For J = StringaLen To 1 Step -1
                        StringaComando = Mid(StringaInput, J, 1)
                        StringaOutput = StringaComando & StringaOutput
                        If StringaComando = " " Then
                            If (Spazi > 0) Then
                                Spazi = Spazi - 1
                                StringaOutput = " " & StringaOutput
                            End If
                        End If
                    Next J
                    StringaTemp = ""
                    ArrayLoc(I) = StringaOutput
                Else
                End If

            End If

        Next I

    End Sub

    '*********************************************************************************
    'SCOPO.: dato il nome del file immagine che contiene il path completo, genera il
    '        nome del file in output corrispondente
    'INPUT.: full path + nome del file input.
    '        TipoOutputFile = 1: file immagini in formato bianco: root"-"rack".WHITE."Estensione
    '                       = 2: file immagini con estensione Ext2GlobalString
    'OUTPUT: full path + nome del file output corrispondente.
    '*********************************************************************************
    Public Function RicavaRootNomeFileImmagine(ByVal TipoOutputFile As Byte, ByVal InputFile As String) As String
        Dim RootString As String = ""
        Dim RackString As String = ""
        Dim SlideString As String = ""
        Dim OutputString As String = ""
        Dim I As Integer
        Dim K1, K2 As Integer
        Dim LunghezzaStringa As Integer
        Dim Iterazioni As Integer = 0
        Dim Result As Integer

        ' The result starts as an empty string, so an unrecognised TipoOutputFile returns "".
        RicavaRootNomeFileImmagine = OutputString
        Result = 0

        Select Case TipoOutputFile

            Case 1

                '-cerca il nome della slide nel file di ingresso------------------------------------------------------------
                I = 1
                LunghezzaStringa = Len(InputFile)
                Do While ((I < LunghezzaStringa) And (Result < 99))

                    Iterazioni = Iterazioni + 1
                    If Iterazioni = 100 Then
                        OutputString = ""
                        Return OutputString
                    End If

                    K1 = InStr(I, InputFile, "-", CompareMethod.Text)
                    If K1 <> 0 Then
                        Result = Result + 1
                        I = K1 + 1
                    End If

                    ' Root is everything before the fourth hyphen. For "a-b-c-d-e-R.tif" that is
                    ' "a-b-c-d".
                    If Result = 4 AndAlso K1 <> 0 Then
                        Dim Temp As Integer
                        Temp = K1 - 1
                        RootString = MyLeft(InputFile, Temp)
                    End If

                    ' Rack is the text between the fifth hyphen and the next "." after it, "R" in
                    ' the example; setting Result to 100 ends the loop.
                    If Result = 5 Then
                        K2 = InStr(I, InputFile, ".", CompareMethod.Text)
                        RackString = Mid(InputFile, K1 + 1, K2 - (K1 + 1))
                        Result = 100
                    End If

                Loop

                ' The example gives PathFilesImmagini\a-b-c-d-R.WHITE. followed by ActiveFileExt
                ' in upper case; the part between the fourth and fifth hyphens is dropped.
                SlideString = RootString & "-" & RackString & ".WHITE." & UCase(ActiveFileExt)
                OutputString = PathFilesImmagini & "\" & SlideString

            Case 2

                '-cerca il nome della slide nel file di ingresso------------------------------------------------------------
                I = 1
                LunghezzaStringa = Len(InputFile)
                Do While ((I < LunghezzaStringa) And (Result < 99))

                    Iterazioni = Iterazioni + 1
                    If Iterazioni = 100 Then
                        OutputString = ""
                        Return OutputString
                    End If

                    K1 = InStr(I, InputFile, "-", CompareMethod.Text)
                    If K1 <> 0 Then
                        Result = Result + 1
                        I = K1 + 1
                    End If

                    ' Here root stops before the third hyphen, so "a-b-c-d-e-R.tif" gives root
                    ' "a-b-c" and the result a-b-c-R followed by "." and Ext2GlobalString.
                    If Result = 3 AndAlso K1 <> 0 Then
                        Dim Temp As Integer
                        Temp = K1 - 1
                        RootString = MyLeft(InputFile, Temp)
                    End If

                    If Result = 5 Then
                        K2 = InStr(I, InputFile, ".", CompareMethod.Text)
                        RackString = Mid(InputFile, K1 + 1, K2 - (K1 + 1))
                        Result = 100
                    End If

                Loop

                SlideString = RootString & "-" & RackString & "." & Ext2GlobalString
                OutputString = PathFilesImmagini & "\" & SlideString

        End Select 'Case TipoOutputFile

        RicavaRootNomeFileImmagine = OutputString

    End Function

    ''' <summary>
    ''' Replaces all three channels with one gray level taken from red alone, (red - 25) / 2, so
    ''' green and blue do not affect the result. Red 125 gives 50.
    ''' </summary>
    Public Sub GrayPixelImmagine(ByRef RedLoc As Byte, ByRef GreenLoc As Byte, ByRef BlueLoc As Byte)

        Dim GreenTmp As Integer
        Dim BlueTmp As Integer

        Dim GrayScale As Integer
        Dim r, g, b As Integer

        r = RedLoc
        g = GreenLoc
        b = BlueLoc

        '-OTTIENI GRAYSCALE DAL LINFOCITA AUTOMATICO-----------------
        GrayScale = (((r - 25) / 2))
        ' Red values below 25 give a negative level, which is clamped to 0; Integer assignment
        ' rounds half-way results to the nearest even number.
        If GrayScale < 0 Then GrayScale = 0
        GreenTmp = (g / 2)
        BlueTmp = (b / 2)

        RedLoc = GrayScale
        GreenLoc = GrayScale
        BlueLoc = GrayScale

    End Sub

    ''' <summary>
    ''' Converts the pixel to luminance gray with weights 0.3, 0.59 and 0.11, then mixes
    ''' PercentualeMantenimento percent of that gray with the rest of ColoreFusione. With gray 200,
    ''' fusion red 100 and 75 percent, red becomes 150 + 25 = 175.
    ''' </summary>
    Public Sub ColorBlender(ByRef r1 As Byte, ByRef g1 As Byte, ByRef b1 As Byte, ByVal PercentualeMantenimento As Integer, ByVal ColoreFusione As System.Drawing.Color)

        Dim r, g, b As Integer
        Dim R2, G2, B2 As Integer
        Dim pm As Integer
        Dim Grayscale As Integer

        r = r1
        g = g1
        b = b1

        R2 = ColoreFusione.R
        G2 = ColoreFusione.G
        B2 = ColoreFusione.B
        ' pm is expected in 0..100. Values outside it can make a channel negative, which CByte
        ' rejects with an OverflowException.
        pm = PercentualeMantenimento

        '-PASSAGGIO AL GRAYSCALE-------------------------------------
        Grayscale = (0.3 * r + 0.59 * g + 0.11 * b)
        If Grayscale > 255 Then Grayscale = 255
        r = Grayscale
        g = Grayscale
        b = Grayscale
        '------------------------------------------------------------

        r = CSng(r * pm / 100) + CSng(R2 * (100 - pm) / 100)
        g = CSng(g * pm / 100) + CSng(G2 * (100 - pm) / 100)
        b = CSng(b * pm / 100) + CSng(B2 * (100 - pm) / 100)
        ' Channels are capped at 255 before the conversion back to Byte.
        If r > 255 Then r = 255
        If g > 255 Then g = 255
        If b > 255 Then b = 255

        r1 = CByte(r)
        g1 = CByte(g)
        b1 = CByte(b)

    End Sub

    Public Sub SettaColoreLinfocitiImmagineTest()

        ' Chromogens 0 and 2 share the brown colour set and 1 uses the red set; any other value
        ' leaves the current colours unchanged.
        Select Case FlagCromogeno

            Case 0 'DAB
                ColoreSfondoBlender = ColoreSfondoBlenderBrown
                ColoreLinfocitiTrovatiAutomaticamente = ColoreLinfocitiSogliatiImmagineTestBrown
                ColoreLinfocitiInModificaImmagineTest = ColoreLinfocitiInModificaImmagineTestBrown

            Case 1 'Giadi Rosso
                ColoreSfondoBlender = ColoreSfondoBlenderRed
                ColoreLinfocitiTrovatiAutomaticamente = ColoreLinfocitiSogliatiImmagineTestRed
                ColoreLinfocitiInModificaImmagineTest = ColoreLinfocitiInModificaImmagineTestRed

            Case 2 'Marrone Magenta
                ColoreSfondoBlender = ColoreSfondoBlenderBrown
                ColoreLinfocitiTrovatiAutomaticamente = ColoreLinfocitiSogliatiImmagineTestBrown
                ColoreLinfocitiInModificaImmagineTest = ColoreLinfocitiInModificaImmagineTestBrown

        End Select

    End Sub

    ''' <summary>
    ''' Sets en-US as the default thread culture, whose decimal separator is "." and whose group
    ''' separator is ",".
    ''' </summary>
    Public Sub SetProgramCulture()

        Dim MioCultureUSA As New System.Globalization.CultureInfo("en-US")
        System.Globalization.CultureInfo.DefaultThreadCurrentCulture = MioCultureUSA

    End Sub

    ''' <summary>
    ''' Turns a fractional remainder into a rounding carry: 0.5 or more gives 1, so 0.5 gives 1 and
    ''' 0.49 gives 0.
    ''' </summary>
    Public Function ArrotondaIntero(ByVal Resto As Double) As Integer

        If (Resto >= 0.5) Then
            ArrotondaIntero = 1
        Else
            ArrotondaIntero = 0
        End If

    End Function

    ''' <summary>
    ''' Rounds a numeric string half-up to an integer by text manipulation. "12.6" splits into "12"
    ''' and ".6"; "0.6" is at least 0.5, so the result is "13", while "12.4" gives "12".
    ''' </summary>
    Public Function ArrotondaAIntero(ByVal NumeroInput As String) As String
        On Error GoTo RoundError

        Dim I As Integer
        Dim PartenzaIntera As String
        Dim PartenzaDecimale As String
        Dim ValoreDecimale As Single
        Dim ValoreFinale As Integer

        PartenzaIntera = ""
        PartenzaDecimale = ""
        NumeroInput = DaVirgolaAPunto(NumeroInput)
        I = InStr(NumeroInput, CaratterePunto)
        ' A number with no CaratterePunto is returned as is, after the DaVirgolaAPunto conversion.
        If I = 0 Then
            PartenzaIntera = NumeroInput
            ArrotondaAIntero = PartenzaIntera
            Exit Function
        End If

        PartenzaIntera = Left(NumeroInput, I - 1)
        I = Len(NumeroInput) - Len(PartenzaIntera)
        PartenzaDecimale = "0" & Right(NumeroInput, I)
        ValoreDecimale = MyVal(PartenzaDecimale)
        If (ValoreDecimale < 0.5) Then 'arrotondamento all'intero INFERIORE
        Else 'arrotondamento all'intero SUPERIORE
            ValoreFinale = MyVal(PartenzaIntera)
            ValoreFinale = ValoreFinale + 1
            PartenzaIntera = Trim(Str(ValoreFinale))
        End If

        ArrotondaAIntero = PartenzaIntera
        Exit Function

' On any error a message box is shown and the input is returned after its DaVirgolaAPunto
' conversion.
RoundError:
        MsgBox("N.B.: Errore arrotondamento a intero")
        ArrotondaAIntero = NumeroInput
        Exit Function

    End Function

    ''' <summary>
    ''' Rounds a numeric string to one decimal digit. Values below 0.0000001, including zero and
    ''' negatives, give ".0"; integers gain ".0" ("12" becomes "12.0"); and a single decimal is kept
    ''' as is.
    ''' </summary>
    Public Function ArrotondaAUnaCifra(ByVal NumeroInput As String) As String
        On Error GoTo RoundError

        Dim LunDec As Integer
        Dim I As Integer
        Dim PartenzaIntera As String
        Dim PartenzaDecimale As String
        Dim ValoreDecimale, ValoreFinale As Double
        Dim ValoreIntero, ValoreIntermMezzo As ULong

        PartenzaIntera = ""
        PartenzaDecimale = ""
        NumeroInput = DaVirgolaAPunto(NumeroInput)
        ValoreDecimale = MyVal(NumeroInput)
        If ValoreDecimale < 0.0000001 Then
            PartenzaIntera = ".0"
            ArrotondaAUnaCifra = PartenzaIntera
            Exit Function
        End If

        I = InStr(NumeroInput, CaratterePunto)
        If ((I = 0)) Then
            PartenzaIntera = NumeroInput
            PartenzaIntera = PartenzaIntera & ".0"
            ArrotondaAUnaCifra = PartenzaIntera
            Exit Function
        End If

        ' LunDec counts the digits after the separator; for "3.46" it is 2.
        LunDec = Len(NumeroInput) - I
        Select Case LunDec

            Case 1
                PartenzaIntera = NumeroInput

            Case Is > 1
                ' Keeps the integer part and one decimal ("3.4") and compares the dropped digits
                ' with a 5 followed by zeros of the same length. "6" against "5" rounds up by 0.1,
                ' an exact "5" or "50" is left down, and "51" against "50" rounds up.
                PartenzaIntera = Left(NumeroInput, Len(NumeroInput) - (LunDec - 1))
                PartenzaDecimale = Right(NumeroInput, Len(NumeroInput) - Len(PartenzaIntera))
                ValoreIntero = MyVal(PartenzaDecimale)
                ValoreIntermMezzo = MyVal("5" & StrDup(Len(PartenzaDecimale) - 1, "0"))
                Select Case ValoreIntero
                    Case Is < ValoreIntermMezzo
                    Case ValoreIntermMezzo
                    Case Is > ValoreIntermMezzo
                        ValoreFinale = MyVal(PartenzaIntera)
                        ValoreFinale = ValoreFinale + 0.1
                        PartenzaIntera = Trim(Str(ValoreFinale))
                End Select

        End Select 'Case LunDec

        ' Str may return a whole number after rounding up, so ".0" is appended when the separator
        ' is missing.
        I = InStr(PartenzaIntera, CaratterePunto)
        If (I = 0) Then PartenzaIntera = PartenzaIntera & ".0"

        ArrotondaAUnaCifra = PartenzaIntera
        Exit Function

' Any error yields ".0".
RoundError:

        PartenzaIntera = ".0"
        ArrotondaAUnaCifra = PartenzaIntera
        Exit Function

    End Function

End Module
