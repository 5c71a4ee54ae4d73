Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class FormCalibration
	Inherits System.Windows.Forms.Form

	' Dimensioni del form a riposo (impostate dal Load, ripristinate a fine calibrazione)
	Dim FormCalibrationWidth, FormCalibrationHeight As Integer
	Dim ValoreMinimoVScroll, ValoreMassimoVScroll As Short

	' ------------------------------------
	' menu
	' ------------------------------------

	Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
		'EXIT
		Me.Close()
	End Sub

	''' <summary>
	''' Refresh menu: the same sequence the Load runs once the form is laid out.
	''' </summary>
	Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
		UpdateMagnificationMenusFormCalibration()
		SetMenuFlags()
		ImpostaTitoloFormCalibration()
		SettaColoriFormCalibration()
		HideGroupBox()
		DisplayGroupBox()
	End Sub

	''' <summary>
	''' Update calibration file: writes the calibrations in memory to the calibration file.
	''' </summary>
	Private Sub MenuItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem56.Click
		Automorf1.SalvaCalibrazione()
		Automorf1.MsgFormMessage = "INFO: CALIBRATION FILE HAS BEEN UPDATED"
		Automorf1.ButtonsFormMessage = 1
		Automorf1.ApriFormMessage(1)
	End Sub

	''' <summary>
	''' Enter data manually, magnifications 1 to 6.
	''' </summary>
	Private Sub PrimoMenuManualSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrimoMenuManualSet.Click
		InserisciDatiManualmente(1)
	End Sub

	Private Sub SecondoMenuManualSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondoMenuManualSet.Click
		InserisciDatiManualmente(2)
	End Sub

	Private Sub TerzoMenuManualSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerzoMenuManualSet.Click
		InserisciDatiManualmente(3)
	End Sub

	Private Sub QuartoMenuManualSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuartoMenuManualSet.Click
		InserisciDatiManualmente(4)
	End Sub

	Private Sub QuintoMenuManualSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuintoMenuManualSet.Click
		InserisciDatiManualmente(5)
	End Sub

	Private Sub SestoMenuManualSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SestoMenuManualSet.Click
		InserisciDatiManualmente(6)
	End Sub

	''' <summary>
	''' The user types the pixel sizes (micron per pixel) of both axes, then may load an image of
	''' that calibration for its size and resolution (DPI), which activation needs. The values are
	''' stored as PassoSuccessivoMisurazione stores a measured one, and saved. An empty entry
	''' (Cancel) changes nothing.
	''' </summary>
	Private Sub InserisciDatiManualmente(ByVal IndiceLoc As Integer)
		Dim PixelXLoc As Double
		Dim PixelYLoc As Double
		Dim CR As String

		CR = Chr(13) & Chr(10)

		PixelXLoc = InputPixelSize(IndiceLoc, "X", PixelXCalibrazione(IndiceLoc))
		If PixelXLoc = 0 Then Exit Sub

		' Finché Y non è impostato si propone il valore di X (pixel quadrati)
		If PixelYCalibrazione(IndiceLoc) <> 0 Then
			PixelYLoc = InputPixelSize(IndiceLoc, "Y", PixelYCalibrazione(IndiceLoc))
		Else
			PixelYLoc = InputPixelSize(IndiceLoc, "Y", PixelXLoc)
		End If
		If PixelYLoc = 0 Then Exit Sub

		' <Load resolution>
		Automorf1.MsgFormMessage = "LOAD RESOLUTION: DO YOU WANT TO LOAD AN IMAGE USED FOR THIS CALIBRATION?" & vbLf & vbLf & _
		"(ITS SIZE AND RESOLUTION ARE STORED WITH THE CALIBRATION; WITHOUT THEM THE CALIBRATION CANNOT BE ACTIVATED)"
		Automorf1.ButtonsFormMessage = 11
		Automorf1.ApriFormMessage(1)
		If Automorf1.ResponseFormMessage = 1 Then
			CaricaRisoluzioneImmagine(IndiceLoc)
		End If

		Select Case IndiceLoc
			Case 1
				Automorf1.PixelXCal1 = PixelXLoc
				Automorf1.PixelYCal1 = PixelYLoc
			Case 2
				Automorf1.PixelXCal2 = PixelXLoc
				Automorf1.PixelYCal2 = PixelYLoc
			Case 3
				Automorf1.PixelXCal3 = PixelXLoc
				Automorf1.PixelYCal3 = PixelYLoc
			Case 4
				Automorf1.PixelXCal4 = PixelXLoc
				Automorf1.PixelYCal4 = PixelYLoc
			Case 5
				Automorf1.PixelXCal5 = PixelXLoc
				Automorf1.PixelYCal5 = PixelYLoc
			Case 6
				Automorf1.PixelXCal6 = PixelXLoc
				Automorf1.PixelYCal6 = PixelYLoc
		End Select
		Automorf1.SalvaCalibrazione()
		Automorf1.SettaPixelAttivo()

		UpdateMagnificationMenusFormCalibration()
		SetMenuFlags()
		HideGroupBox()
		DisplayGroupBox()

		Automorf1.MsgFormMessage = "Magnification " & Automorf1.Magnification(IndiceLoc) & CR & CR & _
		"Axis X:  1 Pixel = " & Trim(Str(PixelXLoc)) & " micron" & CR & _
		"Axis Y:  1 Pixel = " & Trim(Str(PixelYLoc)) & " micron"
		Automorf1.ButtonsFormMessage = 129
		Automorf1.ApriFormMessage(1)
	End Sub

	''' <summary>
	''' Asks the size of one pixel along an axis. Returns micron per pixel, or 0 for Cancel or for
	''' an entry that is not a number greater than zero.
	''' </summary>
	Private Function InputPixelSize(ByVal IndiceLoc As Integer, ByVal AsseLoc As String, ByVal ValoreAttualeLoc As Double) As Double
		Dim ValoreLoc As Double

		Automorf1.MIBLabel = "Magnification " & Automorf1.Magnification(IndiceLoc) & ", axis " & AsseLoc & ": enter the pixel size (micron per pixel)"
		If ValoreAttualeLoc <> 0 Then
			Automorf1.MIBDefValue = Trim(Str(ValoreAttualeLoc))
		Else
			Automorf1.MIBDefValue = ""
		End If
		Dim FormInput As MyInputBox
		FormInput = New MyInputBox
		FormInput.ShowDialog()

		If Automorf1.MIBOutputValue = "" Then Return 0

		' Val legge solo un numero: un testo dà 0 e viene rifiutato
		ValoreLoc = Val(Automorf1.DaVirgolaAPunto(Automorf1.MIBOutputValue))
		If ValoreLoc <= 0 Then
			Beep()
			Automorf1.MsgFormMessage = "WARNING: THE PIXEL SIZE MUST BE A NUMBER GREATER THAN ZERO"
			Automorf1.ButtonsFormMessage = 1
			Automorf1.ApriFormMessage(1)
			Return 0
		End If

		Return ValoreLoc
	End Function

	''' <summary>
	''' Load resolution: the size and DPI of a chosen image are stored for magnification IndiceLoc
	''' (both axes, as one image gives both). Returns 0 when stored, 1 otherwise.
	''' </summary>
	Private Function CaricaRisoluzioneImmagine(ByVal IndiceLoc As Integer) As Byte
		On Error GoTo GestioneErrori

		Dim ImmagineLoc As System.Drawing.Image
		Dim sr1 As System.IO.Stream

		Dim OFD1 As OpenFileDialog = New OpenFileDialog()
		OFD1.InitialDirectory = Automorf1.PathImmaginiInAcquisizione
		OFD1.Title = "Open a " & Automorf1.Magnification(IndiceLoc) & " magnification calibration image (load resolution)"
		OFD1.Filter = Automorf1.ActiveFileExt & " files (*." & Automorf1.ActiveFileExt & ")|*." & Automorf1.ActiveFileExt & ""
		OFD1.RestoreDirectory = True

		If OFD1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
			Return 1
		End If

		' Letta da stream: il file non resta bloccato
		sr1 = OFD1.OpenFile()
		ImmagineLoc = System.Drawing.Image.FromStream(sr1)
		Automorf1.ImageWidthCalibration(IndiceLoc) = ImmagineLoc.Width
		Automorf1.ImageHeightCalibration(IndiceLoc) = ImmagineLoc.Height
		Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = Automorf1.RisoluzioneDpi(ImmagineLoc, OFD1.FileName, False)
		Automorf1.ImageVerticalDPIResolution(IndiceLoc) = Automorf1.RisoluzioneDpi(ImmagineLoc, OFD1.FileName, True)
		ImmagineLoc.Dispose()
		sr1.Close()

		Return 0

GestioneErrori:
		Automorf1.MsgFormMessage = "LOAD IMAGE ERROR"
		Automorf1.ButtonsFormMessage = 1
		Automorf1.ApriFormMessage(1)
		Return 1
	End Function

	' ------------------------------------
	' misura
	' ------------------------------------

	''' <summary>
	''' X axis: the traced horizontal line is LineaPixel pixels long. The user enters the micron
	''' number it spans; the result is micron per pixel, 0 for none (no line, Cancel, an entry
	''' that is not greater than zero).
	''' </summary>
	Private Function ImpostaAsseX(ByVal LineaPixel As Double) As Double
		Return ImpostaAsse(LineaPixel, "X")
	End Function

	Private Function ImpostaAsseY(ByVal LineaPixel As Double) As Double
		Return ImpostaAsse(LineaPixel, "Y")
	End Function

	Private Function ImpostaAsse(ByVal LineaPixel As Double, ByVal AsseLoc As String) As Double
		Dim MicronLoc As Double

		If LineaPixel <= 0 Then Return 0

		Automorf1.MIBLabel = "Magnification " & Automorf1.TextIngrandimento & ", axis " & AsseLoc & ": enter the micron number of this " & Trim(Str(CInt(LineaPixel))) & " pixel long line"
		Automorf1.MIBDefValue = ""
		Dim FormInput As MyInputBox
		FormInput = New MyInputBox
		FormInput.ShowDialog()

		If Automorf1.MIBOutputValue = "" Then Return 0

		MicronLoc = Val(Automorf1.DaVirgolaAPunto(Automorf1.MIBOutputValue))
		If MicronLoc <= 0 Then
			Beep()
			Automorf1.MsgFormMessage = "WARNING: THE MICRON NUMBER MUST BE GREATER THAN ZERO" & vbLf & vbLf & "CALIBRATION HAS NOT BEEN SET"
			Automorf1.ButtonsFormMessage = 1
			Automorf1.ApriFormMessage(1)
			Return 0
		End If

		Return MicronLoc / LineaPixel
	End Function

	''' <summary>
	''' The "replace this calibration?" question before an axis is measured again. Returns 1 when
	''' the user keeps the old calibration, 0 to go on (also when that axis is not set yet).
	''' </summary>
	Private Function ConfermaSceltaTaratura(ByVal IndiceLoc As Integer, ByVal DirezioneLinea As Byte) As Byte
		Dim PixelLoc As Double
		Dim AsseLoc As String

		If DirezioneLinea = 1 Then
			PixelLoc = PixelXCalibrazione(IndiceLoc)
			AsseLoc = "HORIZONTAL <X>"
		Else
			PixelLoc = PixelYCalibrazione(IndiceLoc)
			AsseLoc = "VERTICAL <Y>"
		End If

		If PixelLoc = 0 Then Return 0

		Automorf1.MsgFormMessage = "WARNING: THE " & AsseLoc & " AXIS OF MAGNIFICATION " & Automorf1.Magnification(IndiceLoc) & " IS ALREADY CALIBRATED (1 Pixel = " & Trim(Str(PixelLoc)) & " micron)." & vbLf & vbLf & _
		"DO YOU WANT TO REPLACE THIS CALIBRATION?"
		Automorf1.ButtonsFormMessage = 139
		Automorf1.ApriFormMessage(1)
		If Automorf1.ResponseFormMessage = 1 Then
			Return 0
		End If

		Return 1
	End Function

	''' <summary>
	''' Brings the form back from the calibration image (maximized, menu hidden) to its size at Load,
	''' with the menus and the group boxes refreshed.
	''' </summary>
	Private Sub ResetPosizioneWindowFormCalibrazione()
		PictureBox1.Visible = False
		NascondiScrollBar()
		Me.WindowState = FormWindowState.Normal
		Me.TopMost = True
		Me.Width = FormCalibrationWidth
		Me.Height = FormCalibrationHeight
		Me.Left = Int((Automorf1.LarghezzaSchermoGlobale - FormCalibrationWidth) / 2)
		Me.Top = Int((Automorf1.AltezzaSchermoGlobale - FormCalibrationHeight) / 2)
		MostraItemMenuForm()

		Automorf1.LineaTracciata = 0

		UpdateMagnificationMenusFormCalibration()
		SetMenuFlags()
		ImpostaTitoloFormCalibration()
		SettaColoriFormCalibration()
		HideGroupBox()
		DisplayGroupBox()
		Application.DoEvents()
	End Sub

	Private Sub ImpostaTitoloFormCalibration()
		If Automorf1.FlagCalibrazioneAttiva Then
			Me.Text = Automorf1.TitoloSinteticoProgramma & "  -  calibration: " & Automorf1.Magnification(Automorf1.FlagCalibrazioneAttiva)
		Else
			Me.Text = "Calibration"
		End If
	End Sub

	' ------------------------------------
	' stato dei menu
	' ------------------------------------

	''' <summary>
	''' Writes the status items of every magnification menu: X and Y pixel size and the size and
	''' resolution of the calibration image.
	''' </summary>
	Private Sub SetMenuFlags()
		PrimoMenuDimensioneX.Text = TestoDimensionePixel("X", Automorf1.PixelXCal1)
		PrimoMenuDimensioneY.Text = TestoDimensionePixel("Y", Automorf1.PixelYCal1)
		PrimoMenuImageSize.Text = TestoRisoluzioneImmagine(1)

		SecondoMenuDimensioneX.Text = TestoDimensionePixel("X", Automorf1.PixelXCal2)
		SecondoMenuDimensioneY.Text = TestoDimensionePixel("Y", Automorf1.PixelYCal2)
		SecondoMenuImageSize.Text = TestoRisoluzioneImmagine(2)

		TerzoMenuDimensioneX.Text = TestoDimensionePixel("X", Automorf1.PixelXCal3)
		TerzoMenuDimensioneY.Text = TestoDimensionePixel("Y", Automorf1.PixelYCal3)
		TerzoMenuImageSize.Text = TestoRisoluzioneImmagine(3)

		QuartoMenuDimensioneX.Text = TestoDimensionePixel("X", Automorf1.PixelXCal4)
		QuartoMenuDimensioneY.Text = TestoDimensionePixel("Y", Automorf1.PixelYCal4)
		QuartoMenuImageSize.Text = TestoRisoluzioneImmagine(4)

		QuintoMenuDimensioneX.Text = TestoDimensionePixel("X", Automorf1.PixelXCal5)
		QuintoMenuDimensioneY.Text = TestoDimensionePixel("Y", Automorf1.PixelYCal5)
		QuintoMenuImageSize.Text = TestoRisoluzioneImmagine(5)

		SestoMenuDimensioneX.Text = TestoDimensionePixel("X", Automorf1.PixelXCal6)
		SestoMenuDimensioneY.Text = TestoDimensionePixel("Y", Automorf1.PixelYCal6)
		SestoMenuImageSize.Text = TestoRisoluzioneImmagine(6)
	End Sub

	Private Function TestoDimensionePixel(ByVal AsseLoc As String, ByVal PixelLoc As Double) As String
		If PixelLoc = 0 Then
			Return AsseLoc & " pixel size: not set"
		End If
		Return AsseLoc & " pixel size: " & Trim(Str(PixelLoc)) & " micron"
	End Function

	Private Function TestoRisoluzioneImmagine(ByVal IndiceLoc As Integer) As String
		If Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96 Or Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96 Then
			Return "Image resolution: not set"
		End If
		Return "Image resolution: " & Trim(Str(Automorf1.ImageWidthCalibration(IndiceLoc))) & " x " & Trim(Str(Automorf1.ImageHeightCalibration(IndiceLoc))) & " pixel  (" & _
		Trim(Str(CInt(Automorf1.ImageHorizontalDPIResolution(IndiceLoc)))) & " x " & Trim(Str(CInt(Automorf1.ImageVerticalDPIResolution(IndiceLoc)))) & " dpi)"
	End Function

	''' <summary>
	''' Puts back the menu of magnification IndiceLoc: its label (between asterisks when active) and
	''' its activate item, enabled only for a calibration that is set and not active.
	''' </summary>
	Private Sub RipristinaMenuCalibrazione(ByVal IndiceLoc As Integer)
		Select Case IndiceLoc
			Case 1
				RipristinaMenuIngrandimento(1, PrimoMenu, PrimoMenuAttiva)
			Case 2
				RipristinaMenuIngrandimento(2, SecondoMenu, SecondoMenuAttiva)
			Case 3
				RipristinaMenuIngrandimento(3, TerzoMenu, TerzoMenuAttiva)
			Case 4
				RipristinaMenuIngrandimento(4, QuartoMenu, QuartoMenuAttiva)
			Case 5
				RipristinaMenuIngrandimento(5, QuintoMenu, QuintoMenuAttiva)
			Case 6
				RipristinaMenuIngrandimento(6, SestoMenu, SestoMenuAttiva)
		End Select
	End Sub

	Private Sub RipristinaMenuIngrandimento(ByVal IndiceLoc As Integer, ByVal MenuLoc As MenuItem, ByVal MenuAttivaLoc As MenuItem)
		If Automorf1.Magnification(IndiceLoc) <> "" Then
			If Automorf1.FlagCalibrazioneAttiva = IndiceLoc Then
				MenuLoc.Text = "* " & Automorf1.Magnification(IndiceLoc) & " *"
			Else
				MenuLoc.Text = Automorf1.Magnification(IndiceLoc)
			End If
		End If
		MenuAttivaLoc.Enabled = MenuAttivaAbilitato(IndiceLoc)
	End Sub

	''' <summary>
	''' Activate items follow the calibration data: enabled when both axes and both resolutions
	''' are set (neither is -96, as Label1_Click asks) and that magnification is not the active one.
	''' </summary>
	Private Sub ImpostaAttivazioneMenu()
		PrimoMenuAttiva.Enabled = MenuAttivaAbilitato(1)
		SecondoMenuAttiva.Enabled = MenuAttivaAbilitato(2)
		TerzoMenuAttiva.Enabled = MenuAttivaAbilitato(3)
		QuartoMenuAttiva.Enabled = MenuAttivaAbilitato(4)
		QuintoMenuAttiva.Enabled = MenuAttivaAbilitato(5)
		SestoMenuAttiva.Enabled = MenuAttivaAbilitato(6)
	End Sub

	Private Function MenuAttivaAbilitato(ByVal IndiceLoc As Integer) As Boolean
		If Automorf1.FlagCalibrazioneAttiva = IndiceLoc Then Return False
		Return PixelXCalibrazione(IndiceLoc) <> 0 And PixelYCalibrazione(IndiceLoc) <> 0 And Automorf1.ImageHorizontalDPIResolution(IndiceLoc) <> -96 And Automorf1.ImageVerticalDPIResolution(IndiceLoc) <> -96
	End Function

	Private Sub DisabilitaMenuCambia()
		PrimoMenuCambiaH.Enabled = False
		PrimoMenuCambiaV.Enabled = False
		SecondoMenuCambiaH.Enabled = False
		SecondoMenuCambiaV.Enabled = False
		TerzoMenuCambiaH.Enabled = False
		TerzoMenuCambiaV.Enabled = False
		QuartoMenuCambiaH.Enabled = False
		QuartoMenuCambiaV.Enabled = False
		QuintoMenuCambiaH.Enabled = False
		QuintoMenuCambiaV.Enabled = False
		SestoMenuCambiaH.Enabled = False
		SestoMenuCambiaV.Enabled = False
	End Sub

	Private Function PixelXCalibrazione(ByVal IndiceLoc As Integer) As Double
		Select Case IndiceLoc
			Case 1 : Return Automorf1.PixelXCal1
			Case 2 : Return Automorf1.PixelXCal2
			Case 3 : Return Automorf1.PixelXCal3
			Case 4 : Return Automorf1.PixelXCal4
			Case 5 : Return Automorf1.PixelXCal5
			Case 6 : Return Automorf1.PixelXCal6
		End Select
		Return 0
	End Function

	Private Function PixelYCalibrazione(ByVal IndiceLoc As Integer) As Double
		Select Case IndiceLoc
			Case 1 : Return Automorf1.PixelYCal1
			Case 2 : Return Automorf1.PixelYCal2
			Case 3 : Return Automorf1.PixelYCal3
			Case 4 : Return Automorf1.PixelYCal4
			Case 5 : Return Automorf1.PixelYCal5
			Case 6 : Return Automorf1.PixelYCal6
		End Select
		Return 0
	End Function

	' ------------------------------------
	' colori
	' ------------------------------------

	''' <summary>
	''' Theme colours from Automorf1 (OLE values). The six labels are the slots to click: always white
	''' with black text, so DisplayGroupBox can then mark the active slot on any theme.
	''' </summary>
	Private Sub SettaColoriFormCalibration()
		Me.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)

		Label1.BackColor = Automorf1.ColoreBianco
		Label2.BackColor = Automorf1.ColoreBianco
		Label3.BackColor = Automorf1.ColoreBianco
		Label4.BackColor = Automorf1.ColoreBianco
		Label5.BackColor = Automorf1.ColoreBianco
		Label6.BackColor = Automorf1.ColoreBianco

		Label1.ForeColor = Automorf1.ColoreNero
		Label2.ForeColor = Automorf1.ColoreNero
		Label3.ForeColor = Automorf1.ColoreNero
		Label4.ForeColor = Automorf1.ColoreNero
		Label5.ForeColor = Automorf1.ColoreNero
		Label6.ForeColor = Automorf1.ColoreNero

		GroupBox1.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
		GroupBox2.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
		GroupBox3.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
		GroupBox4.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
		GroupBox5.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
		GroupBox6.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
	End Sub

End Class
