Imports System.IO
Imports Microsoft.Win32
Imports System.Windows.Forms.Clipboard
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Management

Partial Module Automorf1

    Dim nValore As Single

    Public Sub InizializzaFileImageData()
        Dim NumFil As Integer
        Dim FlagModeSogliaAna As Byte
        Dim FlagColorSelectAna As Byte
        NumFil = FreeFile()                                                     'Trova un file libero
        FlagAnalysisType = 0
        NumeroAOIAzzeranti = 0
        LunghezzaSpazioRiservato = 80
        ' The reserved area holds 80 null characters. Its length is stored beside it so readers
        ' can skip it.
        FreeSpaceString = New String(vbNullChar, LunghezzaSpazioRiservato)
        FlagModeSogliaAna = 0
        ' FlagAnalysisType was just set to 0, so a new file always gets the colour flag
        ' SOGLIA_ASSENTE (255). CheckFileImageData counts that flag as colour data present.
        If FlagAnalysisType = 0 Then
            FlagColorSelectAna = SOGLIA_ASSENTE
        Else
            FlagColorSelectAna = 0
        End If
        ' The layout written here, in this order, is: common header, reset-AOI count (Short),
        ' reserved length (Short), reserved characters, then two Byte flags. Every reader expects
        ' exactly this order.
        FileOpen(NumFil, NomeFileImageData, OpenMode.Binary)
        WriteFileCommonHeader(NumFil)
        FilePut(NumFil, NumeroAOIAzzeranti)
        FilePut(NumFil, LunghezzaSpazioRiservato)
        ' In Binary mode the string is written with no length prefix. Readers learn its size only
        ' from the Short written just before it.
        FilePut(NumFil, FreeSpaceString)
        FilePut(NumFil, FlagModeSogliaAna)
        FilePut(NumFil, FlagColorSelectAna)
        FileClose(NumFil)
    End Sub

    ''' <summary>
    ''' Returns 0 when the file was missing and has just been created, 1 with neither AOI nor colour
    ''' data, 2 with AOI only, 3 with colour only and 4 with both. Any other flag combination
    ''' returns 5. A colour flag of SOGLIA_ASSENTE counts as colour present.
    ''' </summary>
    Public Function CheckFileImageData() As Byte
        Dim NumFil As Integer
        Dim FlagAOILoc As Byte
        Dim FlagColorLoc As Byte
        Dim FileStatus As Byte

        FlagAOILoc = 0
        FlagColorLoc = 0
        FileStatus = 5

        If FileExists(NomeFileImageData) = False Then
            InizializzaFileImageData()
            FileStatus = 0
            Return FileStatus
        End If

        NumFil = FreeFile()                                                                             'Trova un file libero
        FileOpen(NumFil, NomeFileImageData, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        LeggiParteInizialeFileImageData(NumFil, NumeroAOIAzzeranti, PosizioneAOIAzzerante, FreeSpaceString, FlagAOILoc, FlagColorLoc)
        FileClose(NumFil)
        If FlagAOILoc = 0 And FlagColorLoc = 0 Then
            FileStatus = 1
            Return FileStatus
        End If
        If FlagAOILoc = 1 And FlagColorLoc = 0 Then
            FileStatus = 2
            Return FileStatus
        End If
        If FlagAOILoc = 0 And (FlagColorLoc = 1 Or FlagColorLoc = SOGLIA_ASSENTE) Then
            FileStatus = 3
            Return FileStatus
        End If
        If FlagAOILoc = 1 And (FlagColorLoc = 1 Or FlagColorLoc = SOGLIA_ASSENTE) Then
            FileStatus = 4
            Return FileStatus
        End If

        Return FileStatus
    End Function

    ''' <summary>
    ''' The fields between the header and the two flags exist only from header version 4; older
    ''' files go straight to the flags. PosizioneAOIAzzerante is filled from index 1, so it must be
    ''' sized for the stored count. LunghezzaSpazioRiservato is not a parameter, so this updates the
    ''' module field.
    ''' </summary>
    Public Sub LeggiParteInizialeFileImageData(ByVal NumFil As Integer, ByRef NumeroAOIAzzeranti As Short, ByRef PosizioneAOIAzzerante() As Short, ByRef FreeSpaceString As String, ByRef FlagAOILoc As Byte, ByRef FlagColorLoc As Byte)

        ReadFileCommonHeader(NumFil)
        If NumeroVersioneCommonHeader >= 4 Then
            FileGet(NumFil, NumeroAOIAzzeranti)
            If NumeroAOIAzzeranti > 0 Then                                                 '<-- Lettura posizioni AOI azzerate in fase di rielaborazione digitale dell'immagine
                Dim i As Integer
                For i = 1 To NumeroAOIAzzeranti
                    FileGet(NumFil, PosizioneAOIAzzerante(i))
                Next
            End If
            FileGet(NumFil, LunghezzaSpazioRiservato)
            FreeSpaceString = Space(LunghezzaSpazioRiservato)
            FileGet(NumFil, FreeSpaceString)
        End If
        FileGet(NumFil, FlagAOILoc)
        FileGet(NumFil, FlagColorLoc)

    End Sub

    Public Sub LoadImageData(ByVal ActionLoc As Integer)
        'Legge dal Filedati (in formato ".ImageData") le AOI e i colori
        '
        'N.B.: Il parametro "ActionLoc" indica il tipo di informazioni di cui si richiede il ripristino
        '       ActionLoc = 0  ==>  Lettura del tipo di AOI, della ContaAOI, del numero di vertici per ogni AOI, delle coordinate dei vertici
        '       ActionLoc = 1  ==>  Lettura dei colori precedentemente selezionati
        '       ActionLoc = 3  ==>  Nessuna lettura perchè trattasi di revisione e non di analisi "Focused Image Acquisition" 
        Dim TratLoc As Integer
        Dim FlagAOILoc As Byte
        Dim ColorConfigCodeLoc As Integer
        Dim X1 As Short
        Dim Y1 As Short
        Dim ColorLabelAssociatedLoc As Byte
        Dim nChecksumStoredLoc As Integer
        Dim ColorConfigCodeLoc2 As Integer
        Dim ColorSelectCodeLoc As Short
        Dim AreaSogliaLabelLoc As Short
        Dim BrownClickAreaMinLoc As Short
        Dim BrownClickAreaMaxLoc As Short
        Dim NumeroRegioniBrownLoc As Short
        Dim NumeroAOIBrownLoc As Short
        Dim NumeroRegioniElaboratoSoloSogliaLoc As Short
        Dim FlagLabelAttiveLoc As Byte
        Dim FlagDatiILSonoPresentiLoc As Byte
        Dim FlagAnaPeriferiaLoc As Byte
        Dim FlagPixelMarcatoLoc As Byte
        Dim AreaMaxLabelLoc As Short
        Dim AreaMinLoc As Short
        Dim AreaMaxLoc As Short
        Dim NumeroAOIVitali As Integer
        Dim NumeroAOISat As Integer
        Dim NumeroAOIMed As Integer
        Dim NumeroAOIAltre As Integer
        Dim NumeroAOIBrownALoc As Short
        Dim NumeroAOIBrownBLoc As Short
        Dim NumeroAOIAstrociteLoc As Integer
        Dim NumeroAOIVasoLoc As Short
        Dim ColorCodeLoc As Short
        Dim TotNumberPafLoc As Short
        Dim FlagPafLoc As Byte
        Dim FlagLabelBrownALoc As Byte
        Dim FlagLabelBrownBLoc As Byte
        Dim FlagLabelAstrociteLoc As Byte
        Dim FlagLabelVasoLoc As Byte
        Dim N1 As Short
        Dim FlagBilanciamentoBiancoLoc As Byte
        Dim AddressOffset As Integer
        Dim i As Integer
        Dim j As Integer
        Dim c1Loc As Single
        Dim c2Loc As Single
        Dim DeveEsserePresenteLoc As Byte
        Dim CromogenoTemp As Integer
        Dim NumFil As Integer
        Dim FlagModeSogliaAna As Byte
        Dim FlagColorSelectAna As Byte
        Dim a_b As Byte
        Dim c_b As Byte
        Dim d_b As Byte
        Dim e_b As Byte
        Dim ColorCodeStringLoc As UInt16
        Dim ColorCodeLoc2 As Integer
        Dim ColorCodeLoc3 As Short
        Dim NumeroAOILoc3 As Short
        Dim ColorCodeLoc4 As Short
        Dim CorrezioneBiancoRedLoc As Integer
        Dim CorrezioneBiancoGreenLoc As Integer
        Dim CorrezioneBiancoBlueLoc As Integer
        Dim ColorFineTuningAALoc As Integer, ColorFineTuningBBLoc As Integer
        Dim ColorFineTuningAA_Byte0_Loc As Byte, ColorFineTuningAA_Byte1_Loc As Byte, ColorFineTuningAA_Byte2_Loc As Byte, ColorFineTuningAA_Byte3_Loc As Byte
        Dim ByteArrayLoc(3) As Byte
        Dim ColorFineTuningAALoc2 As UInt16
        Dim HueMinSetupLoc As Integer
        Dim HueMaxSetupLoc As Integer
        Dim SatMinSetupLoc As Integer
        Dim SatMaxSetupLoc As Integer
        Dim LitMinSetupLoc As Integer
        Dim LitMaxSetupLoc As Integer
        Dim FlagCromogenoLoc As Integer
        Dim FlagAnalysisTypeLoc As Integer
        Dim RGBSumBasicLoc As Integer
        Dim CutOffRGBSumLoc As Integer
        Dim MsgA As String
        Dim MsgB As String
        Dim CromogenoInDefaultInizialeTesto As String
        Dim CromogenoInFileTesto As String
        Dim MsgC As String
        Dim MsgD4 As String
        Dim response As Short
        Dim exitValue As Short
        Dim CromogenoInDefaultIniziale As Integer

        Dim RangeSogliaRedLoc As Integer, RangeSogliaGreenLoc As Integer, RangeSogliaBlueLoc As Integer
        Dim breakCodeLoc As Byte
        Dim CorrLuminosita As Byte

        On Error GoTo GestioneErrore

        MsgA = ""                                           'Inizializzazione a stringa vuota
        MsgB = ""                                           'Inizializzazione a stringa vuota
        MsgC = ""                                           'Inizializzazione a stringa vuota
        MsgD4 = ""                                          'Inizializzazione a stringa vuota
        CromogenoInDefaultInizialeTesto = ""                'Inizializzazione a stringa vuota
        CromogenoInFileTesto = ""                           'Inizializzazione a stringa vuota
        ' This must be captured before the file is read, because the Case 1 block overwrites
        ' FlagCromogeno with the value stored in the file.
        CromogenoInDefaultIniziale = FlagCromogeno          'Read the initial "FlagCromogeno" (between Brown#1, Red/Other and Brown#2) set into software configuration


        ' A missing file is created empty and nothing is loaded; the AOI and colour globals keep
        ' their current values.
        If FileExists(NomeFileImageData) = False Then                                                                           'Se NON ESISTE il file dati generale ("~Extension1~.ImageData")
            InizializzaFileImageData()
            Exit Sub
        End If

        NumFil = FreeFile()                                                                                                     'Trova un file libero

        ' Version 0 files are converted in place. UpdateOldImageData closes the file and saves it
        ' in the current format, then Continue Do reopens it with the same file number and reads
        ' the header again. A file still at version 0 after the save would be converted again.
        Do
            FileOpen(NumFil, NomeFileImageData, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ReadFileCommonHeader(NumFil)
            Select Case NumeroVersioneCommonHeader
                Case 0
                    UpdateOldImageData(NumFil)
                    ' With ActionLoc 1 the conversion has already loaded the colour values, so the
                    ' file is not reopened.
                    If ActionLoc = 1 Then                                               'Revisione
                        Exit Sub
                    End If
                    Continue Do
                ' Versions 1 to 3 store no reset-AOI block. The count is cleared so a value left
                ' from a previous image is not used.
                Case 1
                    NumeroAOIAzzeranti = 0
                Case 2
                    NumeroAOIAzzeranti = 0
                Case 3
                    NumeroAOIAzzeranti = 0
                ' Versions 4 and 5 share this layout.
                Case 4
                    FileGet(NumFil, NumeroAOIAzzeranti)
                    If NumeroAOIAzzeranti > 0 Then                                                 '<-- Lettura posizioni AOI azzerate in fase di rielaborazione digitale dell'immagine
                        For i = 1 To NumeroAOIAzzeranti
                            FileGet(NumFil, PosizioneAOIAzzerante(i))
                        Next
                    End If
                    FileGet(NumFil, LunghezzaSpazioRiservato)
                    ' In Binary mode FileGet fills a String only up to its current length. The
                    ' buffer is therefore sized to the stored length first; an empty buffer would
                    ' read nothing and shift every later field.
                    FreeSpaceString = Space(LunghezzaSpazioRiservato)
                    FileGet(NumFil, FreeSpaceString)
                Case 5
                    FileGet(NumFil, NumeroAOIAzzeranti)
                    If NumeroAOIAzzeranti > 0 Then                                                 '<-- Lettura posizioni AOI azzerate in fase di rielaborazione digitale dell'immagine
                        For i = 1 To NumeroAOIAzzeranti
                            FileGet(NumFil, PosizioneAOIAzzerante(i))
                        Next
                    End If
                    FileGet(NumFil, LunghezzaSpazioRiservato)
                    FreeSpaceString = Space(LunghezzaSpazioRiservato)
                    FileGet(NumFil, FreeSpaceString)
            End Select

            FileGet(NumFil, FlagAOILoc)
            ' Reset AOI positions count as AOI data even when the stored flag is 0.
            If NumeroAOIAzzeranti > 0 Then
                FlagAOILoc = 1
            End If
            FileGet(NumFil, FlagColorSelectAna)
            ' From here the file stays open, and each branch below must close it.
            If FlagAOILoc = 0 And FlagColorSelectAna = 0 Then                                                           'Se esiste il file generale ma non risultano memorizzati dati circa AOI e colore
                ContaAOI = 0
                ContaSelezioniColori = 0
                FileClose(NumFil)
                Exit Sub
            End If

            Exit Do
        Loop

        ' ActionLoc picks one section. For 1 the AOI block is skipped by reading it, and for 0 the
        ' colour data is never read.
        Select Case ActionLoc
            Case 0
                If FlagAOILoc = 0 Then
                    ContaAOI = 0
                    FileClose(NumFil)
                    Exit Sub
                Else
                    FileGet(NumFil, FlagTipoAOIAttiva)
                    FileGet(NumFil, NumeroAOIVitali)
                    FileGet(NumFil, NumeroAOISat)
                    FileGet(NumFil, ContaAOI)
                    ' Arrays are filled from index 1. NumeroPuntiAOI, MemoXAOI and MemoYAOI must
                    ' already be sized for the stored counts, otherwise error 9 sends control to
                    ' the file-reset path.
                    For i = 1 To ContaAOI
                        FileGet(NumFil, NumeroPuntiAOI(i))
                        For j = 1 To NumeroPuntiAOI(i)
                            FileGet(NumFil, X1)
                            FileGet(NumFil, Y1)
                            MemoXAOI(i, j) = X1
                            MemoYAOI(i, j) = Y1
                        Next
                    Next
                    FileClose(NumFil)
                    ' Both coordinates scale by the width ratio alone, which keeps the aspect.
                    ' Example: original width 2000, resized 1000, vertex (600, 451) gives (300,
                    ' 225.5). CShort rounds half to even, so the result is (300, 226).
                    If LarghezzaImmagineRidimensionata <> LarghezzaImmagineOriginale Then
                        For i = 1 To ContaAOI
                            For j = 1 To NumeroPuntiAOI(i)
                                X1 = MemoXAOI(i, j)
                                Y1 = MemoYAOI(i, j)
                                c1Loc = X1 / LarghezzaImmagineOriginale * LarghezzaImmagineRidimensionata
                                c2Loc = Y1 / LarghezzaImmagineOriginale * LarghezzaImmagineRidimensionata
                                MemoXAOI(i, j) = CShort(c1Loc)
                                MemoYAOI(i, j) = CShort(c2Loc)
                            Next
                        Next
                    End If
                    Exit Sub
                End If
            Case 1
                If FlagColorSelectAna = 0 Then
                    ContaSelezioniColori = 0
                    FileClose(NumFil)
                    Exit Sub
                End If
                ' These reads walk over the AOI block into throwaway variables: a Byte, two
                ' Integers, a Short count, then for each AOI a Short count and pairs of Shorts.
                ' That is the same layout Case 0 reads, so the colour data after it starts at the
                ' right offset. Changing any of these types or counts misaligns every later field.
                If FlagAOILoc <> 0 Then
                    FileGet(NumFil, CorrLuminosita)             'Lettura "CorrLuminosita" (attributo non più utilizzato)
                    FileGet(NumFil, NumeroAOIAstrociteLoc)      'Lettura "NumeroAOIAstrociteLoc" (attributo non più utilizzato)
                    FileGet(NumFil, NumeroAOIAstrociteLoc)      'Lettura "NumeroAOIVasoLoc" (attributo non più utilizzato)
                    FileGet(NumFil, N1)                         'Lettura "N1" (parametro non più utilizzato)
                    For i = 1 To N1                             'Ciclo di lettura
                        FileGet(NumFil, NumeroAOILoc3)          'Lettura "NumeroAOILoc3"
                        For j = 1 To NumeroAOILoc3              '  "      "  "  attributi specifici per ogni AOI (non più utilizzati)
                            FileGet(NumFil, ColorCodeLoc3)
                            FileGet(NumFil, ColorCodeLoc3)
                        Next
                    Next
                End If
                'Start read new color analysis data from file
                breakCodeLoc = SOGLIA_ASSENTE
                ' breakCodeLoc is SOGLIA_ASSENTE only around this first read. If it raises an
                ' error, the handler only closes the file and the sub returns with no message and
                ' no reset. Any later error takes the reset path.
                FileGet(NumFil, CorrezioneBiancoRed)
                breakCodeLoc = 0
                FileGet(NumFil, CorrezioneBiancoGreen)
                FileGet(NumFil, CorrezioneBiancoBlue)
                ReDim ByteArrayLoc(3)                                                   'Inizializza "ByteArrayLoc" separatamente per via dell'errore: "()"..supporta 1 dimensione.
                FileGet(NumFil, ColorFineTuningAA_Byte0_Loc)
                FileGet(NumFil, ColorFineTuningAA_Byte1_Loc)
                FileGet(NumFil, ColorFineTuningAA_Byte2_Loc)
                FileGet(NumFil, ColorFineTuningAA_Byte3_Loc)
                ByteArrayLoc(0) = ColorFineTuningAA_Byte0_Loc
                ByteArrayLoc(1) = ColorFineTuningAA_Byte1_Loc
                ByteArrayLoc(2) = ColorFineTuningAA_Byte2_Loc
                ByteArrayLoc(3) = ColorFineTuningAA_Byte3_Loc
                ' ToUInt16 uses only the first two of the four bytes, in machine order, which is
                ' little-endian on Windows. Bytes 34h 12h 00h 00h give 1234h = 4660. Bytes 2 and 3
                ' are still read so the file position moves on by four.
                ColorFineTuningAALoc2 = BitConverter.ToUInt16(ByteArrayLoc, 0)
                ColorFineTuningAA = ColorFineTuningAALoc2                               'Byte(80)   (ColorFineTuningAA = ColorFineTuningAALoc2 = Valore del canale Verde preso come riferimento per compensazione differenza Rosso-Blu)
                FileGet(NumFil, ColorFineTuningBB)                                      'Byte(82)   (ColorFineTuningBB = Valore assoluto a partire dal quale la tripletta Rosso-Verde-Blu NON CONSIDERAT APARTE ROSSO-BLU)
                FileGet(NumFil, RangeSelezionePositivaRed)                              'Byte(84)   (Valore di flessibilita intorno ai valori R-G-B delle selezioni rosso-verde-blu positive)
                FileGet(NumFil, RangeSelezionePositivaGreen)                            'Byte(86)   Range di implementazione in realtà compensato multiplicativamente (nel senso che a partire dalla vecchia versione
                FileGet(NumFil, RangeSelezionePositivaBlue)                             'Byte(88)   77 in poi il range effettivo dipende in parte crescente anche dalla luminosità del pixel che deve essere selezionato o meno).
                FileGet(NumFil, ContaSelezioniColori)                                   'Byte(90)
                ' The same 1-based sizing applies to the three colour arrays.
                For j = 1 To ContaSelezioniColori
                    FileGet(NumFil, RedColoreSelezionato(j))
                    FileGet(NumFil, GreenColoreSelezionato(j))
                    FileGet(NumFil, BlueColoreSelezionato(j))
                Next
                If NumeroVersioneCommonHeader > 0 Then
                    FileGet(NumFil, FlagCromogeno)
                    FileGet(NumFil, FlagAnalysisType)
                    FileGet(NumFil, HueMinSetupLoc)
                    FileGet(NumFil, HueMaxSetupLoc)
                    ' Hue min and max are stored twice. Both pairs must be read to stay aligned,
                    ' and the second pair is the one kept. FlagCromogeno and FlagAnalysisType
                    ' above go straight into the globals.
                    FileGet(NumFil, HueMinSetupLoc)
                    FileGet(NumFil, HueMaxSetupLoc)
                    FileGet(NumFil, SatMinSetupLoc)
                    FileGet(NumFil, SatMaxSetupLoc)
                    FileGet(NumFil, LitMinSetupLoc)
                    FileGet(NumFil, LitMaxSetupLoc)
                    FileGet(NumFil, CutOffRGBSumLoc)
                    HueMinSetup = HueMinSetupLoc
                    HueMaxSetup = HueMaxSetupLoc
                    HueMinSetup = HueMinSetupLoc
                    HueMaxSetup = HueMaxSetupLoc
                    SatMinSetup = SatMinSetupLoc
                    SatMaxSetup = SatMaxSetupLoc
                    LitMinSetup = LitMinSetupLoc
                    LitMaxSetup = LitMaxSetupLoc
                    CutOffRGBSum = CutOffRGBSumLoc
                End If

                FileClose(NumFil)
                FlagPresenzaDatiBilanciamentoBianco = True

                ' Same chromogen: no warning is shown and the setup is left unchanged.
                If FlagCromogeno = CromogenoInDefaultIniziale Then Exit Sub

                'Default Setup cromogen and FlagCromogeno stored in the Image data files are different
                'Give warning messages on the new applied cromogen
                'Count of Image Data file set (extention .AOFC? and .LBTC?) also identify the kind of analysis
                MsgA = "WARNING: MISMATCH BETWEEN SETUP CHROMOGEN AND FILE CHROMOGEN"                                                                   'Initialize MsgA
                MsgFormMessage = MsgA
                'Dynamic if the form messages have to be horizzonthally or vertically oriented based if the message text is wider than higher or not
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                MsgA = "INFO: CROMOGEN COLOR OF THE SETUP WILL BE RESTORED TO CHROMOGEN"                                           'Initialize MsgA
                MsgB = "COLOR OF THE PREVIOUS ANALYSIS. TO CHANGE THE CHROMOGEN OF THE CASE"
                MsgC = "YOU MUST CANCEL THE PREVIOUS ANALYSIS, SELECTING <Delete analyses>."
                MsgD4 = "DO YOU WANT TO CONTINUE ANYWAY?"

                MsgFormMessage = MsgA & vbLf & vbLf & MsgB & vbLf & vbLf & MsgC & vbLf & vbLf & MsgD4
                'Dynamic if the form messages have to be horizzonthally or vertically oriented based if the message text is wider than higher or not
                ButtonsFormMessage = 11
                ApriFormMessage(1)
                ' Response 2 restarts the program, and End stops the process at once.
                If ResponseFormMessage = 2 Then
                    MsgRestartMyProgramBasic("")
                    End
                    Exit Sub
                End If


                ' From here the file chromogen replaces the setup one and is saved. The menu
                ' checks follow it: 0, 1 and 2 map to MenuItem233, 234 and 235, and any other
                ' value leaves all three unchecked.
                SalvaSetup()                                        'SalvaSetup
                AutoMorf.MenuItem233.Checked = False
                AutoMorf.MenuItem234.Checked = False
                AutoMorf.MenuItem235.Checked = False
                Select Case FlagCromogeno
                    Case 0
                        AutoMorf.MenuItem233.Checked = True 'Activate manually the Setup control
                    Case 1
                        AutoMorf.MenuItem234.Checked = True 'Activate manually the Setup control
                    Case 2
                        AutoMorf.MenuItem235.Checked = True 'Activate manually the Setup control
                End Select

                ' The note naming both chromogens is shown only when the file marks a focused
                ' field acquisition (FlagAnalysisType 1).
                If FlagAnalysisType = 1 Then            'Focused Field Acquisition
                    Select Case CromogenoInDefaultIniziale
                        Case 0
                            CromogenoInDefaultInizialeTesto = "BROWN #1"
                        Case 1
                            CromogenoInDefaultInizialeTesto = "RED / OTHER"
                        Case 2
                            CromogenoInDefaultInizialeTesto = "BROWN #2"
                    End Select
                    Select Case FlagCromogeno
                        Case 0
                            CromogenoInFileTesto = "BROWN #1"
                        Case 1
                            CromogenoInFileTesto = "RED / OTHER"
                        Case 2
                            CromogenoInFileTesto = "BROWN #2"
                    End Select

                    MsgA = "INFO: SETUP CHROMOGEN (= " & CromogenoInDefaultInizialeTesto & ") HAS BEEN UPDATED TO CHROMOGEN EMBEDDED IN FILE (= " & CromogenoInFileTesto & ")"                                           'Initialize MsgA
                    MsgC = "(NOTE: TO SET THE SETUP CHROMOGEN, YOU MUST DELETE THE <." & Ext1GlobalString & "> AND <." & Ext2GlobalString & "> FILES OF THIS IMAGE)"

                    MsgFormMessage = MsgA & vbLf & vbLf & MsgC
                    'Dynamic if the form messages have to be horizzonthally or vertically oriented based if the message text is wider than higher or not
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)                      'N.B.: FlagAnalysisType (01 = focused)

                End If
                Exit Sub
        End Select
        FileClose(NumFil)
        Exit Sub

GestioneErrore:
        ' Error 5 or 9 (invalid call or argument, index out of range, as when a stored count
        ' exceeds an array bound) is treated as a broken file. Counts are cleared, Reset closes
        ' every open file, the data file is deleted and the program restarts. Any other error
        ' shows its text and ends the process.
        If breakCodeLoc = SOGLIA_ASSENTE Then
            FileClose(NumFil)
        Else
            If Err.Number = 5 Or Err.Number = 9 Then
                FileClose(NumFil)
                MsgFormMessage = "WARNING: FILE ERROR."
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                ContaAOI = 0
                NumeroAOIAzzeranti = 0
                ContaSelezioniColori = 0
                Reset()
                OnlyKill(1, NomeFileImageData)
                MsgRestartMyProgramBasic("(YOU MUST REPEAT LAST ANALYSIS)")
                End
            Else
                TestoMessaggio = UCase(ErrorToString(Err.Number)) & " - N°" & Str(Err.Number) & " (LoadImageData)"
                rit = DisplayMessaggio(TestoMessaggio, 0)
                End
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts a version 0 file, whose two flags follow the header directly with no reset-AOI
    ''' block. Every branch closes the file before SaveImageData(1) rewrites it, and the save runs
    ''' even when neither flag is set.
    ''' </summary>
    Private Sub UpdateOldImageData(ByVal NumFil As Integer)
        Dim FlagModeSogliaAna As Byte
        Dim FlagColorSelectAna As Byte
        Dim a_b As Byte
        Dim c_b As Byte
        Dim d_b As Byte
        Dim e_b As Byte
        Dim breakCodeLoc As Byte

        Dim CorrLuminosita As Byte
        Dim L1 As Integer
        Dim N1 As Short
        Dim k As Integer
        Dim j As Integer
        Dim i As Integer
        Dim NumeroAOILoc3 As Short
        Dim ColorCodeLoc4 As Short
        Dim ColorCodeLoc3 As Short
        Dim ColorFineTuningAA_Byte0_Loc As Byte
        Dim ColorFineTuningAA_Byte1_Loc As Byte
        Dim ColorFineTuningAA_Byte2_Loc As Byte
        Dim ColorFineTuningAA_Byte3_Loc As Byte
        Dim ByteArrayLoc(3) As Byte
        Dim ColorFineTuningAALoc2 As UInt16

        ' Old files are always treated as focused field acquisitions with no reset AOIs.
        FlagAnalysisType = 1
        NumeroAOIAzzeranti = 0
        FileGet(NumFil, FlagModeSogliaAna)
        FileGet(NumFil, FlagColorSelectAna)

        If FlagModeSogliaAna = 0 And FlagColorSelectAna = 0 Then
            ContaAOI = 0
            ContaSelezioniColori = 0
            FileClose(NumFil)

        Else
            If FlagColorSelectAna = 0 Then
                ContaSelezioniColori = 0
                FileClose(NumFil)

            Else
                ' This is the same walk over the AOI block as in LoadImageData: a Byte, two
                ' Integers, a Short count, then Short pairs for each AOI. It keeps the colour data
                ' that follows aligned.
                If FlagModeSogliaAna <> 0 Then
                    FileGet(NumFil, CorrLuminosita)                 '<-- Parametro "CorrLuminosita" letto ma NON UTILIZZATO ===== NON DEVE ESSERE MAI MODIFICATO SE QUESTA RIGA VIENE CASOMAI SPOSTATA, JUMPED 41 se non stato ancora implementato nuovo source
                    FileGet(NumFil, L1)                             '<-- "L1" letto ma NON UTILIZZATO ====== NON DEVE ESSERE MAI MODIFICATO SE QUESTA RIGA VIENE CASOMAI SPOSTATA, JUMPED 33 se non stato ancora implementato nuovo source
                    FileGet(NumFil, L1)
                    FileGet(NumFil, N1)
                    For i = 1 To N1
                        FileGet(NumFil, NumeroAOILoc3)
                        For j = 1 To NumeroAOILoc3
                            FileGet(NumFil, ColorCodeLoc3)
                            FileGet(NumFil, ColorCodeLoc3)
                        Next
                    Next
                End If

                'Start read new color analysis data from file
                breakCodeLoc = SOGLIA_ASSENTE
                FileGet(NumFil, CorrezioneBiancoRed)
                breakCodeLoc = 0
                FileGet(NumFil, CorrezioneBiancoGreen)
                FileGet(NumFil, CorrezioneBiancoBlue)

                ReDim ByteArrayLoc(3)
                FileGet(NumFil, ColorFineTuningAA_Byte0_Loc)
                FileGet(NumFil, ColorFineTuningAA_Byte1_Loc)
                FileGet(NumFil, ColorFineTuningAA_Byte2_Loc)
                FileGet(NumFil, ColorFineTuningAA_Byte3_Loc)

                ByteArrayLoc(0) = ColorFineTuningAA_Byte0_Loc
                ByteArrayLoc(1) = ColorFineTuningAA_Byte1_Loc
                ByteArrayLoc(2) = ColorFineTuningAA_Byte2_Loc
                ByteArrayLoc(3) = ColorFineTuningAA_Byte3_Loc
                ColorFineTuningAALoc2 = BitConverter.ToUInt16(ByteArrayLoc, 0)
                ColorFineTuningAA = ColorFineTuningAALoc2                                          '(ColorFineTuningAA = ColorFineTuningAALoc2 = Valore del canale Verde preso come riferimento per compensazione differenza Rosso-Blu)
                FileGet(NumFil, ColorFineTuningBB)                                              '(ColorFineTuningBB = Valore assoluto a partire dal quale la tripletta Rosso-Verde-Blu NON CONSIDERAT APARTE ROSSO-BLU)
                FileGet(NumFil, RangeSelezionePositivaRed)                                      '(Valore di flessibilita intorno ai valori R-G-B delle selezioni rosso-verde-blu positive)
                FileGet(NumFil, RangeSelezionePositivaGreen)                                   'Range di implementazione in realtà compensato multiplicativamente (nel senso che a partire dalla vecchia versione
                FileGet(NumFil, RangeSelezionePositivaBlue)                                    '     77 in poi il range effettivo dipende in parte crescente anche dalla luminosità del pixel che deve essere selezionato o meno).
                FileGet(NumFil, ContaSelezioniColori)
                For j = 1 To ContaSelezioniColori
                    FileGet(NumFil, RedColoreSelezionato(j))
                    FileGet(NumFil, GreenColoreSelezionato(j))
                    FileGet(NumFil, BlueColoreSelezionato(j))
                Next

                ' Version 0 files store no chromogen or HLS limits, so the brown #1 defaults are
                ' applied. Both RGBSumBasic and CutOffRGBSum take RGBSumBrownDefaultA.
                FlagCromogeno = 0
                HueMinSetup = HueMinBrownDefaultA
                HueMaxSetup = HueMaxBrownDefaultA
                SatMinSetup = SatMinBrownDefaultA
                SatMaxSetup = SatMaxBrownDefaultA
                LitMinSetup = LitMinBrownDefaultA
                LitMaxSetup = LitMaxBrownDefaultA
                RGBSumBasic = RGBSumBrownDefaultA
                CutOffRGBSum = RGBSumBrownDefaultA
                FileClose(NumFil)
                FlagPresenzaDatiBilanciamentoBianco = True          'By default, in the old files the color balancing (white patches) was always performed before the color marking.
            End If

        End If
        SaveImageData(1)

    End Sub

End Module
