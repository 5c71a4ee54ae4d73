' Sets up the main window when the program starts. The class constructor registers a handler for
' unhandled UI-thread exceptions, and DefInstance hands out a single form that is created on
' demand. The Load handler fills the colour-recognition thresholds and palette globals, creates
' the setup folder, stops a second copy of the program, clears its temporary files, sizes the work
' area to the screen, loads or creates the settings file, checks the data drive and its folder,
' and then passes control to CaricaAutomorf. Any error in Load jumps to label0, where StepError
' selects the message and the exit path. Option Compare Text makes string comparisons and InStr in
' this file ignore case.
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Math
Imports Microsoft.Win32
Imports System.Security.Principal

Partial Public Class AutoMorf
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Both menu items are hidden in the Load handler before the form is shown.
	''' </summary>
	Friend WithEvents MenuItem167 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem201 As System.Windows.Forms.MenuItem

#Region "Upgrade Support "
	''' <summary>
	''' The shared instance that DefInstance returns; the setter can replace it directly.
	''' </summary>
	Private Shared m_vb6FormDefInstance As AutoMorf
	''' <summary>
	''' True only while the getter is running the constructor, so code can tell a DefInstance build
	''' from any other construction.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As AutoMorf
		Get
			' A disposed form counts as missing, so reading DefInstance after the window has
			' closed builds a new one rather than returning the dead object.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New AutoMorf()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 

	' Mono's X11 driver raises a NullReferenceException in XplatUIX11.SetCursor on a cursor message
	' for a window that has just closed: the program goes on past that one. Any other error gets
	' what Mono gives it without a handler: the error window, or its text and the end. It is added
	' once, when the main window's class is first used.
	Shared Sub New()
		AddHandler System.Windows.Forms.Application.ThreadException, AddressOf ErroreNonGestito
	End Sub

	Private Shared Sub ErroreNonGestito(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
		' Only a NullReferenceException whose stack trace passes through XplatUIX11.SetCursor is
		' ignored; the same exception type raised anywhere else still reaches the dialog or the
		' console.
		If TypeOf e.Exception Is NullReferenceException AndAlso e.Exception.StackTrace.Contains("XplatUIX11.SetCursor") Then Exit Sub
		If SystemInformation.UserInteractive Then
			Call New ThreadExceptionDialog(e.Exception).ShowDialog()
		Else
			Console.WriteLine(e.Exception.ToString())
			System.Windows.Forms.Application.Exit()
		End If
	End Sub

	Public Sub AutoMorf_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Every failure below jumps to label0, and StepError records which guarded step was
		' running: 3 for the setup folder, 2 for reading the settings file, 1 for the data folder,
		' and 0 for everything else.
		On Error GoTo label0
		'VARIABILI GLOBALI AD 20/10/2010

		Automorf1.HueMinRange = 1 'Tonalità minima per filtrazione di Hue
		' Hue, saturation and luminance use a 1..240 scale here, while the RGB limit below is 255.
		Automorf1.HueMaxRange = 240 'Tonalità massima per filtrazione di Hue

		Automorf1.SatMinRange = 1 'Saturazione minima per filtrazione di Hue
		Automorf1.SatMaxRange = 240 'Saturazione massima per filtrazione di Hue

		Automorf1.LitMinRange = 1 'Luminanza minima per filtrazione di Hue
		Automorf1.LitMaxRange = 240 'Luminanza massima per filtrazione di Hue

		Automorf1.SatLitMaxRange = 240 'Saturazione e Luminanza massima per filtrazione di Hue

		Automorf1.RGBMaxRange = 255

		'PER OGNI COLORE DI RIFERIMENTO CHE DEVE ESSERE RICONOSCIUTO VANNO INSERITE LE COSTANTI
		'DI HUE, SATURAZIONE E LUMINANZA MASSIMA E MINIMA, E LA COSTANTE RGB MASSIMA CHE HA UN
		'RUOLO FONDAMENTALE PER TOGLIERE I COLORI CHIARI (ES BIANCO ECCETERA)

		'VARIABILI GLOBALI PER IL RICONOSCIMENTO DEL COLORE BROWN (OCRA)

		Automorf1.BROWN1HueMinGlobal = 22
		Automorf1.BROWN1HueMaxGlobal = 196
		' Both brown entries and the red entry reuse the global minimums for saturation and
		' luminance, so changing SatMinRange or LitMinRange moves all three.
		Automorf1.BROWN1SatMinGlobal = Automorf1.SatMinRange
		Automorf1.BROWN1SatMaxGlobal = 170
		Automorf1.BROWN1LitMinGlobal = Automorf1.LitMinRange
		Automorf1.BROWN1LitMaxGlobal = 170
		Automorf1.BROWN1RGBMaxGlobal = 325

		Automorf1.BROWN2HueMinGlobal = 30
		Automorf1.BROWN2HueMaxGlobal = 170

		Automorf1.BROWN2SatMinGlobal = Automorf1.SatMinRange
		Automorf1.BROWN2SatMaxGlobal = 180

		Automorf1.BROWN2LitMinGlobal = Automorf1.LitMinRange
		Automorf1.BROWN2LitMaxGlobal = 180
		Automorf1.BROWN2RGBMaxGlobal = 500

		'VARIABILI GLOBALI PER IL RICONOSCIMENTO DEL COLORE RED (ROSSO)

		Automorf1.REDHueMinGlobal = 20
		Automorf1.REDHueMaxGlobal = 180

		Automorf1.REDSatMinGlobal = Automorf1.SatMinRange
		Automorf1.REDSatMaxGlobal = Automorf1.SatMaxRange

		Automorf1.REDLitMinGlobal = Automorf1.LitMinRange
		Automorf1.REDLitMaxGlobal = Automorf1.LitMaxRange
		Automorf1.REDRGBMaxGlobal = 550

		'VARIABILI GLOBALI COLORI FORM
		Automorf1.BackFormLight1 = RGB(143, 174, 182)
		Automorf1.ForeColorLight1 = RGB(0, 0, 0)
		Automorf1.BackFormDark1 = RGB(32, 42, 68)
		Automorf1.ForeColorDark1 = RGB(255, 255, 255)

		Automorf1.BackFormLight2 = RGB(194, 210, 189)
		Automorf1.ForeColorLight2 = RGB(0, 0, 0)
		Automorf1.BackFormDark2 = RGB(0, 50, 0)
		Automorf1.ForeColorDark2 = RGB(57, 255, 20) 'NEON GREEN

		Dim sStart, MessageTitle, MessageInstruction, MessageInfo As String
		Dim StepError As Byte = 0

		SetProgramCulture()
		AutomorfIntestazione.AssegnazioneGeneraleNomiProgramma()
		' This call comes after AssegnazioneGeneraleNomiProgramma and ahead of every use of
		' ProgramGlobalString and CurrentProgramVersion in this method.
		MagicNumber = CSng(MyVal(CurrentProgramVersion))
		MainProgramPath = My.Application.Info.DirectoryPath
		PathSetupMyProgram = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & ProgramGlobalString
		If MyDirExists(PathSetupMyProgram) = False Then
			' Set just before MkDir and cleared right after, so only a failure in that one call is
			' reported as the setup-folder error.
			StepError = 3
			MkDir(PathSetupMyProgram)
			StepError = 0
		End If

		TempFolder = IO.Path.GetTempPath()
		NumeroMassimoFilesFolder = 12000
		ContatoreTilesElaborati = 0
		NumeroTiles = 3
		' Bounds are inclusive, so with three tiles this gives 3 rows by 892 columns, because 99 ×
		' 3 × 3 = 891.
		ReDim DensitàCellulePositiveTile(2, 99 * NumeroTiles * NumeroTiles)

		Dim arrayResults() As Process

		arrayResults = Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName)

		' The list includes the current process, so an upper bound above 0 means at least two
		' processes share this name. End stops the program at once, without the usual form closing
		' events.
		If arrayResults.GetUpperBound(0) > 0 Then
			MsgFormMessage = "WARNING: AN INSTANCE OF " & ProgramGlobalString & " IS RUNNING ALREADY"
			MsgBox(MsgFormMessage)
			End
		End If

		'PULIZIA DEI FILE TEMPORANEI DEL PROGRAMMA
		Dim IndiceFile As Integer
		Dim FileTemporanei() As String = IO.Directory.GetFiles(TempFolder, "*.*")
		' The match is on the whole path, so the folder part counts as well as the file name. If a
		' file cannot be deleted, for example because it is locked, control goes to label0 with
		' StepError at 0 and takes the general error branch.
		For IndiceFile = 0 To UBound(FileTemporanei)
			If InStr(UCase(FileTemporanei(IndiceFile)), "DRABEMEX_") <> 0 Then
				FileIO.FileSystem.DeleteFile(FileTemporanei(IndiceFile))
			End If
		Next IndiceFile

		' This gives 12001 slots, indices 0 to 12000.
		ReDim ArrayHistoryImageFile(NumeroMassimoFilesFolder)

		' The checkpoint numbers rise through this method, 1 to 8 and then 99 at the very end, so
		' the last number written shows how far loading got.
		WriteDRABEMEXLog(1)
		WriteDRABEMEXLog(2)

		PercentualeDownsizeGlobal = 100
		CutOffLarghezzaRidimensionamento = 2048

		'VARIABILI GLOBALI FLAG
		FlagJumpCheckActivation = True

		MenuItem167.Visible = False
		MenuItem201.Visible = False
		NumeroMinimoFilesStat = 9

		FlagPresenzaInstallazioneExcel = isInstalled(MSApp.Excel)

		WriteDRABEMEXLog(3)

		FlagNoDisplayAdministrator = True

		'DIMENSIONI DELLO SCHERMO AL NETTO DELLA BARRA DELLE APPLICAZIONI
		Dim CorrezioneAltezzaAppBar As Integer
		CorrezioneAltezzaAppBar = 5
		Dim RettangoliTaskBar(100) As Rectangle
		' The 101-element array declared above is replaced by the array that FindDockedTaskBars
		' returns; only the height of its first rectangle is used.
		RettangoliTaskBar = FindDockedTaskBars(AltezzaAppBar)
		AltezzaAppBar = RettangoliTaskBar(0).Height
		' For example, a 1920×1080 screen with a 40-pixel bar gives 1080 − 40 + 5 = 1045 for the
		' height, and the image area becomes 1920 − 209 = 1711 wide and 1045 − 20 = 1025 high.
		AltezzaSchermoGlobale = Screen.PrimaryScreen.Bounds.Height - AltezzaAppBar + CorrezioneAltezzaAppBar
		LarghezzaSchermoGlobale = Screen.PrimaryScreen.Bounds.Width
		Dim MargineLarghezzaImmagine, MargineAltezzaImmagine As Integer
		MargineLarghezzaImmagine = 209
		MargineAltezzaImmagine = 20
		LarghezzaImmagineAdattataAlloSchermo = LarghezzaSchermoGlobale - MargineLarghezzaImmagine
		AltezzaImmagineAdattataAlloSchermo = AltezzaSchermoGlobale - MargineAltezzaImmagine

		WriteDRABEMEXLog(4)

		'VARIABILE MAIN FORM INIZIO
		MainFormWidth = 800

		MainFormHeight = 400

		Width = MainFormWidth
		Height = MainFormHeight
		TopMost = True
		StartPosition = FormStartPosition.CenterScreen 'CENTER MAINFORM
		ShowInTaskbar = True

		Dim RedOrange, OrangeG, MyColoreBluChiaro, MyColoreBluChiaro1, WhiteOrig, MyColoreBluChiaro3 As Color
		Dim MyColoreBluChiaro4, DarkCyanBlue, MyColoreBluChiaro6, MyBlueDark1, BrownM, GialloLimone As Color
		Dim MyColoreMarrone1, YellowOrig, YellowDark1a, MyColoreMarrone3, MyColoreGrigioMedio, MyColoreGrigioChiaro As Color
		Dim MyColoreGrigioVeroScuro, MyColoreMarrone1a, BlackSantis, RedPoint, RedScurissimo, MyColoreRossoCarico As Color
		Dim MyColoreRossoCarico1, MyverdeScuro1, MyverdeScuro2, DarkGreenPure, LightGreenNeon As Color

		' FromOle turns the integer from RGB or QBColor into a Color; QBColor picks from the
		' 16-colour palette by index.
		RedOrange = ColorTranslator.FromOle(RGB(255, 79, 56))
		OrangeG = Color.Orange
		MyColoreBluChiaro = ColorTranslator.FromOle(RGB(0, 200, 255))
		MyColoreBluChiaro1 = ColorTranslator.FromOle(RGB(240, 240, 245))
		WhiteOrig = Color.White
		MyColoreBluChiaro3 = ColorTranslator.FromOle(RGB(248, 248, 248))
		MyColoreBluChiaro4 = ColorTranslator.FromOle(QBColor(9))
		DarkCyanBlue = Color.CadetBlue
		MyColoreBluChiaro6 = ColorTranslator.FromOle(RGB(3, 255, 237))
		MyBlueDark1 = Color.DarkBlue
		BrownM = ColorTranslator.FromOle(QBColor(13))
		GialloLimone = ColorTranslator.FromOle(RGB(255, 255, 0))
		MyColoreMarrone1 = ColorTranslator.FromOle(QBColor(14))
		YellowOrig = Color.Yellow
		YellowDark1a = ColorTranslator.FromOle(RGB(255, 220, 0))
		MyColoreMarrone3 = ColorTranslator.FromOle(RGB(254, 239, 14))
		MyColoreGrigioMedio = ColorTranslator.FromOle(RGB(192, 192, 192))
		MyColoreGrigioChiaro = ColorTranslator.FromOle(RGB(230, 230, 230))
		MyColoreGrigioVeroScuro = ColorTranslator.FromOle(RGB(170, 170, 170))
		MyColoreMarrone1a = ColorTranslator.FromOle(RGB(155, 100, 60))
		BlackSantis = Color.Black
		RedPoint = ColorTranslator.FromOle(RGB(255, 70, 160))
		RedScurissimo = Color.Red
		MyColoreRossoCarico = ColorTranslator.FromOle(QBColor(12))
		MyColoreRossoCarico1 = ColorTranslator.FromOle(RGB(128, 5, 5))
		MyverdeScuro1 = ColorTranslator.FromOle(RGB(0, 255, 64))
		MyverdeScuro2 = ColorTranslator.FromOle(RGB(57, 255, 20))
		DarkGreenPure = Color.DarkGreen

		LightGreenNeon = ColorTranslator.FromOle(RGB(39, 232, 51))

		RossoScuro = ColorTranslator.FromOle(RGB(180, 6, 1))

		ColoreProfiloNucleare = MyColoreRossoCarico
		ColoreTracciaContinua = YellowDark1a

		ColoreAltriProfili = MyverdeScuro1

		ColoreCancellazione = MyColoreBluChiaro4
		ColoreVisualizzazioneSingoloNucleo = WhiteOrig

		ColoreTracciaManuale1 = WhiteOrig
		ColoreTracciaManuale2 = YellowOrig
		ColoreTracciaManuale3 = OrangeG
		ColoreTracciaManuale4 = MyColoreBluChiaro

		ColoreSogliaElaborazioneNuc = RedScurissimo
		ColoreAreeMyMASK = RedScurissimo
		ColoreAreeMyInvertedMASK = WhiteOrig
		ColoreAreeTrueColor = BrownM
		ColoreAreeRosso = RedScurissimo
		ColoreAreeVerde = MyverdeScuro1
		ColoreAreeBlu = MyColoreBluChiaro4
		ColoreVerdeSemaforo = LightGreenNeon
		ColoreRossoSemaforo = RedScurissimo
		ColoreGialloSemaforo = MyColoreMarrone3
		ColoreGrigioChiaro = MyColoreGrigioChiaro

		ColoreLinfocitiSogliatiAutomaticamente = RedOrange
		ColoreLinfocitiTrovatiAutomaticamente = MyverdeScuro2
		MyColoreGialloChiaro = ColorTranslator.FromOle(RGB(249, 253, 91))

		PercentageBlender = 50

		ColoreSfondoBlenderBrown = MyColoreGrigioVeroScuro
		ColoreLinfocitiSogliatiImmagineTestBrown = RossoScuro
		ColoreLinfocitiInModificaImmagineTestBrown = MyColoreRossoCarico1


		ColoreSfondoBlenderRed = MyColoreGrigioVeroScuro
		ColoreLinfocitiSogliatiImmagineTestRed = RossoScuro
		ColoreLinfocitiInModificaImmagineTestRed = MyColoreRossoCarico1

		ColorePrimoPunto = GialloLimone

		ColoreTracciaAutomatica = BrownM
		ColoreMarkersCut = MyColoreMarrone1
		ColoreMarkersFill = WhiteOrig

		ColoreMarkerAreaNucleo = RedPoint

		ColoreAOI = DarkCyanBlue

		' These calls run after all the palette assignments above, so any of those globals they
		' read are already set.
		SettaColoreBordoRettangoli()

		ColoreAreeSbiancate1 = ColorTranslator.FromOle(BackFormDark1)
		ColoreAreeSbiancate2 = ColorTranslator.FromOle(BackFormDark2)

		ColoreAOIAzzerate1 = ColoreAreeSbiancate1
		ColoreAOIAzzerate2 = ColoreAreeSbiancate2

		ColoreBianco = WhiteOrig
		ColoreNero = BlackSantis

		FlagIlluminazione = 2

		ImpostaColoriAttivi(1)

		SettaColoriFormAutomorf()

		' Processes pending window messages so the recoloured form can repaint before the slower
		' loading steps that follow.
		Application.DoEvents()

		WriteDRABEMEXLog(5)

		'SESSIONE VARIABILI GLOBALI

		NomeFileSettingsDriveDatiElaborazioniColore = ProgramGlobalString & "_LocalSettings.dat"

		NomeFileTransferSetup = ProgramGlobalString & "_BackupSetup.dat"
		NomeFileCalibrazione = ProgramGlobalString & "_Calibration.dat"
		NomeFileMyProgramCounter = ProgramGlobalString & "_Counter.dat"
		NomeFileConversione = ProgramGlobalString & "_Files.dat"

		NomeFileAbMagnify = ProgramGlobalString & "_Labels.dat"
		NomeFilePath = ProgramGlobalString & "_Paths.dat"
		NomeFileSetup = ProgramGlobalString & "_Setup.dat"
		NomeFileMyProgramRenameSequence = ProgramGlobalString & "_FileRenameSequence.dat"
		NomeFileMyProgramColorDefault = ProgramGlobalString & "_DefaultColorData.dat"
		NomeFileMyProgramColorSaved = ProgramGlobalString & "_SavedColorData.dat"
		NomeFileMyProgramColorSavedTemp = ProgramGlobalString & "_SavedColorData.tmp" 'ADDITIONAL FILE TO UPDATE VALUES
		NomeFileMyProgramImageAdjustments = ProgramGlobalString & "_ImageAdjustments.dat"
		NomeFileSetBianco = ProgramGlobalString & "_SavedWhiteBalance.dat"
		NomeFileAttivazione = ProgramGlobalString & "_ActivationCodes.txt"
		NomeFileLog = ProgramGlobalString & "_Log.txt"
		NomeFileChromogenPresets = ProgramGlobalString & "_Presets.bin"

		NomeFileLogAdministrator1 = ProgramGlobalString & "_AdministratorLog.txt"
		NomeFileLogAdministrator2 = ProgramGlobalString & "_AdministratorLog2.txt"

		GP = "YOUR_GP_KEY"
		GG = "YOUR_GG_KEY"
		GA = "DRABEMEX"

		MessageAppActivation = ""

		DefaultStringaSedeCampionamento1 = "MyNick:" & Space(20)
		DefaultStringaSedeCampionamento2 = "SearchString1:" & Space(20)
		DefaultStringaSedeCampionamento3 = "SearchString2:" & Space(20)
		DefaultStringaSedeCampionamento4 = "SearchString3:" & Space(20)

		WriteDRABEMEXLog(6)

		DefaultSourceAreaSide = 200 'SIDE RECTANGLE OF SOURCE AREA
		DefaultFinalAreaSide = 400 'SIDE RECTANGLE OF FINAL AREA

		Dim LocationStringMyProgramFolderRadix As String


		LocationStringMyProgramFolderRadix = PathSetupMyProgram & "\" & NomeFileSettingsDriveDatiElaborazioniColore

		' When the file exists it is read with StepError 2, so a read error leads to the branch
		' that deletes it and writes defaults. When it is missing, defaults are written at once,
		' so the next start finds a file.
		If FileExists(LocationStringMyProgramFolderRadix) Then
			StepError = 2
			CaricaFileSettingsDriveDatiElaborazioniColore()
			StepError = 0
		Else
			CaricaDefaultSettingsDriveDatiElaborazioniColore(0)
			SalvaFileSettingsDriveDatiElaborazioniColore()
		End If

		' This check runs after the settings are loaded or defaulted. Every path through the block
		' ends the program. Only a response of 1 followed by SetMyProgramDriveName returning True
		' saves the settings first, so the new drive is used on the next start.
		If MyDirExists(CommonDrive) = False Then
			MsgFormMessage = "WARNING: THE APP CANNOT ACCESS " & CommonDrive & " DRIVE"
			MsgFormMessage = MsgFormMessage & vbLf & vbLf & "DO YOU WANT TO CHANGE DEFAULT DRIVE?"
			ButtonsFormMessage = 11
			ApriFormMessage(1)

			If ResponseFormMessage = 1 Then
				If SetMyProgramDriveName() = True Then 'NECESSARIO SALVARE IMPOSTAZIONI PER POI CARICARLE!
					SalvaFileSettingsDriveDatiElaborazioniColore()
					MsgRestartMyProgramVbNet("")
					End
				End If
			End If
			MsgRestartMyProgramVbNet("")
			End
		End If


		WriteDRABEMEXLog(7)

		' No separator is added between the parts, so with "D:\" the folder becomes "D:\" followed
		' by the program name.
		PathRadiceDatiMyProgram = CommonDrive & ProgramGlobalString
		If MyDirExists(PathRadiceDatiMyProgram) = False Then
			StepError = 1
			MkDir(PathRadiceDatiMyProgram)
			StepError = 0
		End If

		WriteDRABEMEXLog(8)

		DefaultFileExt = "TIF"
		DisableX(Me)

		' Loading continues in CaricaAutomorf only after the folders and settings above are in
		' place.
		CaricaAutomorf(eventArgs)

		WriteDRABEMEXLog(99)
		' Keeps normal execution from running on into the error handler.
		Exit Sub

label0:
		' Error 5 is tested before StepError, so it takes this branch for any guarded step except
		' reading the settings file.
		If Err.Number = 5 And StepError <> 2 Then
			Beep()
			sStart = "THERE IS A PROBLEM: DRABEMEX CANNOT CREATE/ACCESS THE FOLDERS WHERE IT STORES DATA!"
			MessageTitle = "Does the antivirus prevent the creation of folders?"
			MessageInstruction = "Do you have system administrator rights?"
			MessageInfo = "INFO: DRABEMEX cannot work if <Controlled folder access> is enabled by Windows Defender or other antivirus. However, you can disable the function or add/manage protected folder in your antivirus settings."

			MsgBox(sStart & vbLf & vbLf & MessageTitle & vbLf & MessageInstruction & vbLf & vbLf & MessageInfo, MsgBoxStyle.OkOnly, "OncoImmunoQuantifier")
			MsgRestartMyProgramVbNet("Operations outside the program are required")
			TerminateErrorC(Err)

		ElseIf StepError = 3 Then
			Beep()
			sStart = "WARNING: THE APP CANNOT CREATE <" & PathSetupMyProgram & "> FOLDER"
			MessageTitle = "Do you have system administrator rights?"
			MessageInstruction = "Does the antivirus prevent the creation of folders?"

			MsgBox(sStart & vbLf & vbLf & MessageTitle & vbLf & MessageInstruction, MsgBoxStyle.OkOnly, "OncoImmunoQuantifier")
			MsgRestartMyProgramVbNet("Operations outside the program are required")
			TerminateErrorC(Err)

		ElseIf StepError = 1 Then
			sStart = "WARNING: THE APP CANNOT CREATE <" & ProgramGlobalString & "> SYSTEM FOLDER INSIDE MYDOCUMENTS FOLDER"

			MsgBox(sStart, MsgBoxStyle.OkOnly, "OncoImmunoQuantifier")
			MsgRestartMyProgramVbNet("Operations outside the program are required")
			TerminateErrorC(Err)

		Else
			' The unreadable settings file is deleted before the defaults are written, so the
			' restart begins from a freshly saved file.
			If StepError = 2 Then
				Reset() 'NECESSARIO CHIUDERE I SISTEMI DI I/O PER LAVORARE SUL DATO
				OnlyKill(1, LocationStringMyProgramFolderRadix)
				CaricaDefaultSettingsDriveDatiElaborazioniColore(0)
				SalvaFileSettingsDriveDatiElaborazioniColore()
				MsgRestartMyProgramVbNet("")
				End
			End If

			Beep()

			' Every other error, including one raised by code that runs with StepError at 0, shows
			' its upper-cased text tagged with the method name and then ends the program.
			TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Load Automorf1)"
			rit = DisplayMessaggio(TestoMessaggio, 0)

			End

		End If

	End Sub

End Class
