' Runs the main form's startup and a few of its handlers, sharing state through program-wide
' variables. CaricaAutomorf builds three CRC8 machine keys, creates or reads the activation file
' and checks its keys. It then sets drawing and analysis defaults and loads the
' antibody/magnification, path, calibration and setup files in that order. While each loader runs,
' the counter j is set so the error handler knows which file to delete. Ctrl+F10/F11/F12 toggle
' two administrator flags or open the full menu after a password, and double-clicking the picture
' reports each RGB channel's range.
Option Compare Text
Imports System.Math
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.IO
Imports System.Management
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO

Partial Public Class AutoMorf
    Inherits System.Windows.Forms.Form

#Region " Component Designer generated code "

    ''' <summary>
    ''' Startup drives these items: 226 is checked when no calibration is active, 231 is disabled on
    ''' a failed activation check, 241 depends on magnification and chromogen, and 244/245 get fixed
    ''' check states.
    ''' </summary>
    Friend WithEvents MenuItem226 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem231 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem241 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem244 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem245 As System.Windows.Forms.MenuItem

#End Region

    ''' <summary>
    ''' Must run before the user works, since later code reads the globals and files it prepares.
    ''' Any error jumps to the handler at the end, which either resumes, deletes a setup file, or
    ''' ends the program.
    ''' </summary>
    Sub CaricaAutomorf(ByVal eventArgs As System.EventArgs)
        On Error GoTo CaricaAutomorf_Error
        WriteDRABEMEXLog(09)

        Dim Risultato As Integer
        Dim StringaComputer As String
        Dim StringaComputerPuntata As String
        Dim FileTmp As String
        Dim Keyboard As String
        Dim i As Short
        Dim j As Short
        Dim riftmp As Integer
        ' GetComputerName fills a 120-character buffer. The name is cut at the first null
        ' character and lowercased, and an empty name becomes "0" so the third key always has
        ' input.
        L = 120
        StringaComputer = Space(L)
        Risultato = GetComputerName(StringaComputer, L)
        i = InStr(StringaComputer, vbNullChar)
        FileTmp = LCase(MyLeft(StringaComputer, i - 1))
        If FileTmp = "" Then FileTmp = "0"
        StringaComputerPuntata = FileTmp
        ' Three CRC8 values are built from the drive serial number, the MAC address and the
        ' computer name, in that order.
        ComputerKeyNumber1 = Crc8(MyGetDriveSerialNumber())
        ComputerKeyNumber2 = Crc8(MyGetMacAddress())
        ComputerKeyNumber3 = Crc8(StringaComputerPuntata)
        WriteDRABEMEXLog(10)
        ' The activation flags start at their passing values, and only the failed checks below
        ' overwrite them. The menu test at the end compares against those failure values.
        FlagActivation1 = True
        FlagActivation2 = 253
        FlagActivation3 = 127290
        InstallationKey = ""
        ActivationKey = New String("0"c, 12)
        FileTmp = PathSetupMyProgram & "\" & NomeFileAttivazione
        ' A missing activation file, or one without an installation key, gets a newly created key
        ' written to disk, with the twelve zeros that a later start reads as the activation key.
        If FileExists(FileTmp) Then
            LoadACT(FileTmp)
            If InstallationKey = "" Then
                InstallationKey = CreateInstallationKey()
                WriteACT("")
            End If
        Else
            InstallationKey = CreateInstallationKey()
            WriteACT("")
        End If
        ' With FlagJumpCheckActivation set, both key checks are skipped, so the flags keep their
        ' passing values and MenuItem231 stays enabled.
        If FlagJumpCheckActivation Then
            GoTo NoVerificaAttivazione
        End If
        ' A rejected installation key leads to a new key. Any existing activation file is renamed
        ' to ".old", after any earlier ".old" file is deleted so Rename has a free name. The first
        ' flag set is then marked as failed.
        If Not CheckInstallationKey(InstallationKey) Then
            InstallationKey = ""
            ActivationKey = ""
            If FileExists(FileTmp) Then
                Keyboard = FileTmp & ".old"
                If Not FileExists(Keyboard) Then
                    Rename(FileTmp, Keyboard)
                Else
                    Kill(Keyboard)
                    Rename(FileTmp, Keyboard)
                End If
            End If
            InstallationKey = CreateInstallationKey()
            WriteACT("")
            FlagActivation1 = False
            FlagActivation2 = 12
            FlagActivation3 = -89123
        End If
        ' Only a successful activation check clears MessageAppActivation. Otherwise its text stays
        ' appended to the window title below.
        If Not CheckActivationKey(InstallationKey, ActivationKey) Then
            FlagActivation1 = False
            FlagActivation2 = 14
            FlagActivation3 = 972240
        Else
            MessageAppActivation = ""
        End If
NoVerificaAttivazione:
        WriteDRABEMEXLog(11)
        Text = TitoloEstesoProgramma & MessageAppActivation
        Dim HexCode As String
        Dim Number As Integer
        Dim unicodeVal As New UInt32
        ' Each hex code point is parsed to an integer and turned into a one-character string,
        ' which is kept in the named global for later display text.
        HexCode = "00B5"
        Number = Int32.Parse(HexCode, System.Globalization.NumberStyles.HexNumber)
        unicodeVal = Convert.ToUInt32(Number)
        MicronChar = Char.ConvertFromUtf32(unicodeVal).ToString()
        HexCode = "00B2"
        Number = Int32.Parse(HexCode, System.Globalization.NumberStyles.HexNumber)
        unicodeVal = Convert.ToUInt32(Number)
        PotenzaChar = Char.ConvertFromUtf32(unicodeVal).ToString()
        HexCode = "2022"
        Number = Int32.Parse(HexCode, System.Globalization.NumberStyles.HexNumber)
        unicodeVal = Convert.ToUInt32(Number)
        PuntinoChar = Char.ConvertFromUtf32(unicodeVal).ToString()
        NumeroAOIAzzeranti = 0
        ReDim PosizioneAOIAzzerante(64)
        DefaultCutOffMinimoGrandezzaZonePeriferiche = 20000
        DefaultIntensitàDetectionAreeBianche = 15
        DefaultAmpiezzaAreaBianca = 3
        CutOffMinimoGLImmagineBianca = 200
        FlagInibisciRidimensionamentoCalibrazione = False
        NumeroMassimoRettangoli = 3200
        NumeroMinimoLinfocitiPerAutoTune = 10
        MaxPuntiBordoFlood = 8000
        RangeCancellazione = 4
        ' The erase diameter follows the range: 4 * 1.5 = 6.
        DiametroPuntoCancellazione = RangeCancellazione * 1.5
        DiametroPuntoPiccolo = 2
        DiametroPuntoErase = 6
        DiametroPuntoFisso = 5
        DiametroPuntoTracciaAutomatica = 3
        SpessoreLineaAltriProfili = 2
        SpessoreLineaProfili = 2
        SpessoreLineaSoglia = 2
        SpessoreTracciaContinua = 2
        SpessoreTracciaManuale = 4
        ' Both file headers start with two null characters, then a name line and a version line,
        ' each ended by CR LF.
        HeaderFileMorfo = vbNullChar & vbNullChar & "Automorf32 " & Chr(13) & Chr(10) & "v01" & Chr(13) & Chr(10)
        HeaderFileOutInOutput = vbNullChar & vbNullChar & "IpWin Blob Outline " & Chr(13) & Chr(10) & "v30" & Chr(13) & Chr(10)
        ' ReDim(6) allows indices 0 to 6. Slots 1 to 6 hold the six entries, matching calibration
        ' indices 1 to 6, while 0 means no calibration.
        ReDim Antibody(6)
        ReDim CellMeanArea(6)
        ReDim Magnification(6)
        riftmp = FreeFile()
        StringaSedeCampionamento1 = ""
        StringaSedeCampionamento2 = ""
        StringaSedeCampionamento3 = ""
        StringaSedeCampionamento4 = ""
        FlagCalibrazioneAttiva = 0
        ' The default cell area comes from the reference radius as a circle, r² × π. For example,
        ' r = 5 gives about 78.54.
        AreaDefaultCellule = RaggioLinfocitaRiferimento * RaggioLinfocitaRiferimento * PI
        For i = 1 To 6
            Antibody(i) = ""
            CellMeanArea(i) = AreaDefaultCellule
        Next
        For i = 1 To 6
            Magnification(i) = ""
        Next
        FileTmp = PathSetupMyProgram & "\" & NomeFileAbMagnify
        ' j = 1 tells the error handler that the antibody/magnification file is loading. A missing
        ' file is written with the defaults just set, and the user is told the program still needs
        ' setting up.
        If FileExists(FileTmp) Then
            j = 1
            riftmp = CaricaAbMagnificationFile()
            j = 0
        Else
            SalvaAbMagnificationFile()
            Beep()
            FileTmp = "INFO: YOU NEED TO INITIALIZE " & ProgramGlobalString & "  (SEE  <Help " & Freccia & " First steps>)."
            StringaComputerPuntata = "HOWEVER YOU CAN TRY THE APP WITHOUT INITIALIZATION CLICKING " & ApreComando & "File" & Freccia & "Test of graphics files" & ChiudeComando & "."
            MsgFormMessage = FileTmp & vbLf & vbLf & StringaComputerPuntata
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If
        UpdateMagnificationMenusFormAutomorf()

        WriteDRABEMEXLog(12)
        Dim IndiceCalibrazione As Integer
        ReDim AutomaticResizePercentageArray(6)
        ReDim ImageWidthCalibration(6)
        ReDim ImageHeightCalibration(6)
        ReDim ImageHorizontalDPIResolution(6)
        ReDim ImageVerticalDPIResolution(6)
        ' Calibration image sizes and DPI start at zero for all six slots, before
        ' CaricaCalibrazione runs.
        For IndiceCalibrazione = 1 To 6
            ImageWidthCalibration(IndiceCalibrazione) = 0
            ImageHeightCalibration(IndiceCalibrazione) = 0
            ImageHorizontalDPIResolution(IndiceCalibrazione) = 0
            ImageVerticalDPIResolution(IndiceCalibrazione) = 0
        Next
        CaricaFileConversione()
        ExtGeneraleFilesImmagini = "." & ActiveFileExt
        ' With j = 2, the handler resumes at the next statement, so a failing path load does not
        ' stop startup.
        j = 2
        CaricaPathFile()
        j = 0
        WriteDRABEMEXLog(13)
        ' The temporary file paths are built after CaricaPathFile has run, so they use the
        ' PathFilesTmp value as it stands at that point.
        FileDat1 = PathFilesTmp & "\" & "FileDat1.tmp"
        FileDat2 = PathFilesTmp & "\" & "FileDat2.tmp"
        FileDat3 = PathFilesTmp & "\" & "FileDat3.tmp"
        FondoDoc = 0
        DestraDoc = 0
        Cima = 0
        Fondo = 0
        Sinistra = 0
        Destra = 0
        FlagAbort = 0

        FileBmpTmp01 = PathFilesTmp & "\TEMPBMP01.TMP"
        FileBmpTmp02 = PathFilesTmp & "\TEMPBMP02.TMP"
        FileBmpTmp03 = PathFilesTmp & "\TEMPBMP03.TMP"
        FileBmpTmp04 = PathFilesTmp & "\TEMPBMP04.TMP"
        FileBmpTmp05 = PathFilesTmp & "\TEMPBMP05.TMP"
        FileBmpTmp06 = PathFilesTmp & "\TEMPBMP06.TMP"
        FileBmpTmp07 = PathFilesTmp & "\TEMPBMP07.TMP"
        FileBmpTmp08 = PathFilesTmp & "\TEMPBMP08.TMP"
        FileBmpTmp09 = PathFilesTmp & "\TEMPBMP09.TMP"
        FileBmpTmp10 = PathFilesTmp & "\TEMPBMP10.TMP"
        FileBmpTmp11 = PathFilesTmp & "\TEMPBMP11.TMP"
        FileBmpTmp12 = PathFilesTmp & "\TEMPBMP12.TMP"
        FileBmpTmp13 = PathFilesTmp & "\TEMPBMP13.TMP"
        FileBmpTmp14 = PathFilesTmp & "\TEMPBMP14.TMP"
        FileBmpTmp15 = PathFilesTmp & "\TEMPBMP15.TMP"
        FileBmpTmp16 = PathFilesTmp & "\TEMPBMP16.TMP"
        FileBmpTmp17 = PathFilesTmp & "\TEMPBMP17.TMP"
        FileBmpTmp18 = PathFilesTmp & "\TEMPBMP18.TMP"
        FileBmpTmp19 = PathFilesTmp & "\TEMPBMP19.TMP"
        FileBmpTmp20 = PathFilesTmp & "\TEMPBMP20.TMP"
        ' Pixel values stay within 1 to 254 so the border value 0 and the background value 255
        ' remain distinct from image pixels.
        ODBlack = 0
        ODReference = 255
        PixelMinAssoluto = 1
        PixelMaxAssoluto = 254
        ValorePixelBordo = 0
        ValorePixelSfondo = 255
        AutoCutOffBiancoBackground = 0
        CutOffFissoBiancoBackground = 215
        DefaultPointSquare = CInt(2)
        IdentificativoProgramma = "M"
        FattoreRidimensionamento = 0
        PixelX = 0
        PixelY = 0
        PixelXAttivo = 1
        PixelYAttivo = 1
        ' Both points start at -1, which lies outside the pixel indices that start at 0.
        Point1X = -1
        Point1Y = -1
        Point2X = -1
        Point2Y = -1
        ' j = 3 marks the calibration load for the error handler.
        j = 3
        CaricaCalibrazione()
        j = 0
        WriteDRABEMEXLog(14)
        DefaultCutOffDensitàMassimaCellule = 3000
        DefaultCutOffDensitàMassimaElabComposita = 1000
        DefaultPercentageElabComposita = 20
        DefaultStartRangeSelezionePositivaElabComposita = 5
        ReDim HueMinPreset(6)
        ReDim HueMaxPreset(6)
        ReDim SatMinPreset(6)
        ReDim SatMaxPreset(6)
        ReDim LitMinPreset(6)
        ReDim LitMaxPreset(6)
        ReDim RGBSumPreset(6)


        ' j = 4 marks the setup load. If a chromogen presets file sits in the capture folder and
        ' loads, the setup is saved at once so the presets persist.
        j = 4
        CaricaSetup()
        j = 0
        FileTmp = PathImmaginiInAcquisizione & "\" & NomeFileChromogenPresets
        If FileExists(FileTmp) Then
            If CaricaChromogenPresets() Then
                SalvaSetup()
                MsgFormMessage = "OK: PRESETS FILE LOADED FROM CAPTURE IN PROGRESS FOLDER"
                Dim Risultato_msgbox As MsgBoxResult
                Risultato_msgbox = MsgBox(MsgFormMessage)
            End If
        End If
        WriteDRABEMEXLog(15)
        ' MenuItem241 is enabled only when the magnification flag is off and FlagCromogeno is 0.
        MenuItem241.Visible = True
        If FlagIngrandimentoMinoreDiDieci Then
            MenuItem241.Enabled = False
        Else
            If FlagCromogeno = 0 Then
                MenuItem241.Enabled = True
            Else
                MenuItem241.Enabled = False
            End If
        End If
        SetLoopHueSaturation()
        FlagEnabledFileCheck = 1
        MenuItem244.Checked = False
        MenuItem245.Checked = True
        GestioneMenuItemsOptionsAutomorf()
        ' The radius is recomputed from the current area as √(area/π). With an unchanged area of
        ' 78.54 it returns 5 again.
        RaggioLinfocitaRiferimento = Sqrt(AreaDefaultCellule / PI)
        ' Labels 1 to 9 are the choices for the reference area, and slot 0 is unused.
        ReDim LabelChooseAreaReference(9)
        LabelChooseAreaReference(1) = "Fixed standard value (default)"
        LabelChooseAreaReference(2) = "Value from <." & Ext2GlobalString & "> files: overall mean lymphocyte area"
        LabelChooseAreaReference(3) = "Value from <." & Ext2GlobalString & "> files: overall mean lymphocyte area for the corresponding antibody"
        LabelChooseAreaReference(4) = "Value from <." & Ext2GlobalString & "> files: overall mean lymphocyte area for the corresponding site"
        LabelChooseAreaReference(5) = "Value from <." & Ext2GlobalString & "> files: overall mean lymphocyte area for corresponding antibody + site"
        LabelChooseAreaReference(6) = "Value from <." & Ext2GlobalString & "> files: mean lymphocyte area of each case"
        LabelChooseAreaReference(7) = "Value from <." & Ext2GlobalString & "> files: mean lymphocyte area of each case for the corresponding antibody"
        LabelChooseAreaReference(8) = "Value from <." & Ext2GlobalString & "> files: mean lymphocyte area of each case for the corresponding site"
        LabelChooseAreaReference(9) = "Value from <." & Ext2GlobalString & "> files: mean lymphocyte area of each case for corresponding antibody + site"
        ReDim FormDisplayerText(9)
        ImpostaColoriAttivi(1)
        SettaColoriFormAutomorf()
        WriteDRABEMEXLog(16)
        ' Any nonzero calibration index is true here and adds that magnification to the short
        ' title.
        If FlagCalibrazioneAttiva Then
            Text = TitoloSinteticoProgramma & "  -  calibration: " & Magnification(FlagCalibrazioneAttiva) & MessageAppActivation
        End If
        CancellazioneInizialeDati()
        ResettaProgramma()
        WriteDRABEMEXLog(17)
        SettaPixelAttivo()
        PixelX = PixelXAttivo
        PixelY = PixelYAttivo
        TextIngrandimento = Magnification(FlagCalibrazioneAttiva)
        MenuItem226.Checked = False
        MenuItem66.Checked = False
        MenuItem72.Checked = False
        MenuItem78.Checked = False
        MenuItem84.Checked = False
        MenuItem90.Checked = False
        MenuItem96.Checked = False

        ' Exactly one magnification menu item is checked, matching FlagCalibrazioneAttiva from 0
        ' to 6. Any other value leaves all of them unchecked.
        Select Case FlagCalibrazioneAttiva
            Case 0
                MenuItem226.Checked = True
            Case 1
                MenuItem66.Checked = True
            Case 2
                MenuItem72.Checked = True
            Case 3
                MenuItem78.Checked = True
            Case 4
                MenuItem84.Checked = True
            Case 5
                MenuItem90.Checked = True
            Case 6
                MenuItem96.Checked = True
        End Select

        FormAttivo = 1
        ' Two tests are needed because each failed check writes its own value set. Matching either
        ' set, or FlagActivation1 being False, disables MenuItem231.
        If Not FlagActivation1 Or FlagActivation2 = 12 Or FlagActivation3 = -89123 Then
            MenuItem231.Enabled = False
        End If
        If Not FlagActivation1 Or FlagActivation2 = 14 Or FlagActivation3 = 972240 Then
            MenuItem231.Enabled = False
        End If
        WriteDRABEMEXLog(18)

        Exit Sub

' The cleanup branch runs only for error 5 while a loader marked by j is active. It deletes that
' loader's file, shows a message and ends the program, so the next start rebuilds defaults.
CaricaAutomorf_Error:
        If j = 2 Then
            Resume Next
        End If
        If Err.Number = 5 And j Then
            Select Case j
                Case 1
                    Keyboard = PathSetupMyProgram & "\" & NomeFileAbMagnify
                    FileTmp = "Antibodies and magnifications"
                    OnlyKill(1, Keyboard)
                Case 2
                    Keyboard = PathSetupMyProgram & "\" & NomeFilePath
                    FileTmp = "Directories"
                    OnlyKill(1, Keyboard)
                Case 3
                    Keyboard = PathSetupMyProgram & "\" & NomeFileCalibrazione
                    FileTmp = "Calibration"
                    OnlyKill(1, Keyboard)
                Case 4
                    Keyboard = PathSetupMyProgram & "\" & NomeFileSetup
                    FileTmp = "Setup"
                    OnlyKill(1, Keyboard)
            End Select
            TestoMessaggio = "It is safe not to modify " & FileTmp & " file"
            rit = DisplayMessaggio(TestoMessaggio, 0)
            End
        End If
        ' Every other error is shown in upper case with its source tag, and the program then ends.
        Beep()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Load Automorf2)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End
    End Sub

#Region "ASS routines"
    ''' <summary>
    ''' Acts only while Ctrl is held, as read by VerificaPressioneShiftAltCtrl.
    ''' </summary>
    Private Sub AutoMorf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim Stato As String

        VerificaPressioneShiftAltCtrl()
        If CtrlPress Then
            Select Case e.KeyCode
                Case Keys.F10
                    ' The message says DISABLED when FlagAdministratorEnabled_1 becomes True and
                    ' ENABLED when it becomes False.
                    If Not FlagAdministratorEnabled_1 Then
                        FlagAdministratorEnabled_1 = True
                        Stato = "DISABLED"
                    Else
                        FlagAdministratorEnabled_1 = False
                        Stato = "ENABLED"
                    End If
                    MsgFormMessage = "FILE CHECK HAS BEEN " & Stato
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                ' Unlike F10, the F11 message matches the new flag value.
                Case Keys.F11
                    If Not FlagAdministratorEnabled_2 Then
                        FlagAdministratorEnabled_2 = True
                        Stato = "ENABLED"
                    Else
                        FlagAdministratorEnabled_2 = False
                        Stato = "DISABLED"
                    End If
                    MsgFormMessage = "ADMINISTRATOR STATUS HAS BEEN " & Stato
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                ' The password dialog opens only after a confirmation answer of 1. The full menu
                ' is then shown only if EnteredPassword equals GG.
                Case Keys.F12
                    MsgFormMessage = "DO YOU WANT TO SHOW FULL MENU (N.B.: DEBUG PURPOSE FOR THE TEAM OF PROGRAM DEVELOPERS)?"
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    If ResponseFormMessage = 1 Then
                        Dim FormP As New FormPassw
                        FormP.ShowDialog()

                        ' Option Compare Text makes this comparison case-insensitive.
                        If EnteredPassword <> GG Then
                            Exit Sub
                        End If
                        FlagNoDisplayAdministrator = False
                        FullMenuDisplay()
                        Refresh()
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The main form is hidden while the modal About dialog is open and shown again when it closes.
    ''' </summary>
    Private Sub _MenuPrin_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MenuPrin_4.Click
        Dim FormProgramInformation As AboutDRABEMEX

        Visible = False
        FormProgramInformation = New AboutDRABEMEX
        FormProgramInformation.ShowDialog()
        Visible = True
    End Sub

    ''' <summary>
    ''' Close runs the form's closing path, then End stops the whole process even if other forms are
    ''' still open.
    ''' </summary>
    Private Sub _MenuFile_13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MenuFile_13.Click
        MsgFormMessage = "DO YOU WANT TO QUIT?"
        ButtonsFormMessage = 11
        ApriFormMessage(1)
        If ResponseFormMessage = 1 Then
            Close()
            End
        End If
    End Sub

    ''' <summary>
    ''' Scans every pixel of MyBitmapOutput with GetPixel, column by column, under a wait cursor
    ''' that DoEvents lets repaint.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        Dim Indicex As Integer
        Dim Indicey As Integer
        Dim PixelColor As Color
        Dim Red, Green, Blue As Byte
        ' Minimums start at 255 and maximums at 0, so the first pixel sets all six. An all-white
        ' image reports 255 for every value.
        Dim RedMin As Byte = 255
        Dim RedMax As Byte = 0
        Dim GreenMin As Byte = 255
        Dim GreenMax As Byte = 0
        Dim BlueMin As Byte = 255
        Dim BlueMax As Byte = 0
        Dim messaggio As String

        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        For Indicex = 0 To MyBitmapOutput.Width - 1
            For Indicey = 0 To MyBitmapOutput.Height - 1
                PixelColor = MyBitmapOutput.GetPixel(Indicex, Indicey)
                Red = PixelColor.R
                Green = PixelColor.G
                Blue = PixelColor.B
                If RedMin > Red Then
                    RedMin = Red
                End If
                If RedMax < Red Then
                    RedMax = Red
                End If
                If GreenMin > Green Then
                    GreenMin = Green
                End If
                If GreenMax < Green Then
                    GreenMax = Green
                End If
                If BlueMin > Blue Then
                    BlueMin = Blue
                End If
                If BlueMax < Blue Then
                    BlueMax = Blue
                End If
            Next
        Next
        Cursor = Cursors.Default
        Application.DoEvents()
        ' Str puts a leading space before positive numbers, so the text reads like "Red min = 12".
        messaggio = "Red min =" & Str(RedMin) & vbLf & "Red max =" & Str(RedMax) & vbLf & "Green min =" & Str(GreenMin) & vbLf & "Green max =" & Str(GreenMax) & vbLf & "Blue min =" & Str(BlueMin) & vbLf & "Blue max =" & Str(BlueMax)
        MsgBox(messaggio, MsgBoxStyle.OkOnly)

    End Sub
#End Region 'End ASS Routine
End Class
