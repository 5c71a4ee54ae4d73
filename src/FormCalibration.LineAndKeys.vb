' Runs the measuring step of the calibration window. The user marks two points on a reference
' image. The line between them is drawn straight into Automorf1.MyBitmapOutput and its pixel
' length is measured. Keys reach PictureBox1_KeyDown and pass through
' Automorf1.CommonKeyManagement, which turns them into zoom, marker nudges, stop or confirm. Each
' marker change reloads the image file and redraws both markers and the line, so old marks never
' pile up. The length travels through Automorf1.LineaTracciata to PassoSuccessivoMisurazione,
' which turns it into a microns-per-pixel value for one of six calibration slots and saves it;
' menu handlers show help or clear a slot.
Option Strict Off
Option Explicit On
Partial Friend Class FormCalibration
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Path of the unmarked image. It is reloaded from disk before every redraw, because markers
	''' and lines are painted into the bitmap itself.
	''' </summary>
	Dim NomeCompletoFileImmagineFormCalibration As String
	''' <summary>
	''' Calibration slot that a confirmed measurement is written to. Values 1 to 6 select the
	''' pixel-size fields; any other value skips those Select blocks but still indexes the size and
	''' DPI arrays.
	''' </summary>
	Dim NumeroIndiceAttivoFormCalibration As Integer
	''' <summary>
	''' Source image size and resolution, copied into the active slot when a measurement is saved.
	''' </summary>
	Dim ImmagineRetinoWidth As Integer
	Dim ImmagineRetinoHeight As Integer
	''' <summary>
	''' Image size at the current ZoomLoc. It is recomputed on each zoom step and reused unchanged
	''' when a zoom limit is hit.
	''' </summary>
	Dim ImmagineRidimensionataWidth As Integer
	Dim ImmagineRidimensionataHeight As Integer
	Dim RisoluzioneOrizzontaleImmagineRetino As Single
	Dim RisoluzioneVerticaleImmagineRetino As Single
	''' <summary>
	''' Title pieces. TracciaUnaLinea puts the rounded line length between the two record texts.
	''' </summary>
	Dim TestoRecordProceed1 As String
	Dim TestoRecordProceed2 As String
	Dim TestoSpostaPosizioneMarker As String
	''' <summary>
	''' Number placed where the line length goes when the key handler rebuilds the title with two
	''' points marked.
	''' </summary>
	Dim LineaMessaggio As Integer
	
	''' <summary>
	''' Returns the Euclidean distance between the two points and paints a black line between them
	''' one pixel per step. It steps along whichever axis its branch test picks and derives the
	''' other coordinate by proportion. It writes straight into the shared bitmap, so callers reload
	''' the image first to erase older lines.
	''' </summary>
	Private Function TracciaUnaLinea(ByVal P1XLoc As Integer, ByVal P1YLoc As Integer, ByVal P2XLoc As Integer, ByVal P2YLoc As Integer) As Double
		Dim ii As Integer
		Dim EndPoint As Double
		Dim LenghtDoble As Double
		Dim ContaPunti As Integer
		Dim XShowLenght As Integer
		Dim YShowLenght As Integer
		Dim XRel As Integer
		Dim YRel As Integer
		Dim ColoreReticolo As System.Drawing.Color
		
		' Replaced by the length on the next few lines. For example, (10,20) to (14,22) gives
		' sqrt(16+4) ≈ 4.47.
		TracciaUnaLinea = -1
		ContaPunti = 0
		ColoreReticolo = System.Drawing.Color.Black
		
		XShowLenght = P2XLoc - P1XLoc
		YShowLenght = P2YLoc - P1YLoc
		LenghtDoble = XShowLenght
		EndPoint = YShowLenght
		TracciaUnaLinea = System.Math.Sqrt((LenghtDoble ^ 2) + (EndPoint ^ 2))
		' The test compares signed differences, not magnitudes. For example, dx -10 and dy 2 fails
		' it and goes to the Y-stepping branch.
		If LenghtDoble > EndPoint Then
			If System.Math.Sign(XShowLenght) = 1 Then
				If System.Math.Sign(YShowLenght) = 1 Then
					' Trace for (10,20) to (14,22): ContaPunti runs 1 to 5 and Int(2*k/4) gives
					' 0,1,1,2,2. The pixels land at y 20,21,21,22,22 for x 10 to 14.
					For ii = P1XLoc To P2XLoc
						ContaPunti = ContaPunti + 1
						YRel = P1YLoc + Int(((YShowLenght * ContaPunti) / XShowLenght))
						Automorf1.MyBitmapOutput.SetPixel(ii, YRel, ColoreReticolo)
					Next ii
				Else
					' The absolute value is taken so the offset is subtracted. This keeps Int
					' working on a non-negative quotient, where it matches truncation.
					YShowLenght = System.Math.Abs(YShowLenght)
					For ii = P1XLoc To P2XLoc
						ContaPunti = ContaPunti + 1
						YRel = P1YLoc - Int(((YShowLenght * ContaPunti) / XShowLenght))
						Automorf1.MyBitmapOutput.SetPixel(ii, YRel, ColoreReticolo)
					Next ii
				End If
			Else
				' Mirror case for P2 left of P1: the loop counts down, with the same proportional
				' offset.
				XShowLenght = System.Math.Abs(XShowLenght)
				If System.Math.Sign(YShowLenght) = 1 Then
					For ii = P1XLoc To P2XLoc Step -1
						ContaPunti = ContaPunti + 1
						YRel = P1YLoc + Int(((YShowLenght * ContaPunti) / XShowLenght))
						Automorf1.MyBitmapOutput.SetPixel(ii, YRel, ColoreReticolo)
					Next ii
				Else
					YShowLenght = System.Math.Abs(YShowLenght)
					For ii = P1XLoc To P2XLoc Step -1
						ContaPunti = ContaPunti + 1
						YRel = P1YLoc - Int(((YShowLenght * ContaPunti) / XShowLenght))
						Automorf1.MyBitmapOutput.SetPixel(ii, YRel, ColoreReticolo)
					Next ii
				End If
			End If
		Else
			' Y-stepping counterpart of the block above, with the roles of X and Y swapped and the
			' same sign handling.
			If System.Math.Sign(YShowLenght) = 1 Then
				If System.Math.Sign(XShowLenght) = 1 Then
					For ii = P1YLoc To P2YLoc
						ContaPunti = ContaPunti + 1
						XRel = P1XLoc + Int(((XShowLenght * ContaPunti) / YShowLenght))
						Automorf1.MyBitmapOutput.SetPixel(XRel, ii, ColoreReticolo)
					Next ii
				Else
					XShowLenght = System.Math.Abs(XShowLenght)
					For ii = P1YLoc To P2YLoc
						ContaPunti = ContaPunti + 1
						XRel = P1XLoc - Int(((XShowLenght * ContaPunti) / YShowLenght))
						Automorf1.MyBitmapOutput.SetPixel(XRel, ii, ColoreReticolo)
					Next ii
				End If
			Else
				YShowLenght = System.Math.Abs(YShowLenght)
				If System.Math.Sign(XShowLenght) = 1 Then
					For ii = P1YLoc To P2YLoc Step -1
						ContaPunti = ContaPunti + 1
						XRel = P1XLoc + Int(((XShowLenght * ContaPunti) / YShowLenght))
						Automorf1.MyBitmapOutput.SetPixel(XRel, ii, ColoreReticolo)
					Next ii
				Else
					XShowLenght = System.Math.Abs(XShowLenght)
					For ii = P1YLoc To P2YLoc Step -1
						ContaPunti = ContaPunti + 1
						XRel = P1XLoc - Int(((XShowLenght * ContaPunti) / YShowLenght))
						Automorf1.MyBitmapOutput.SetPixel(XRel, ii, ColoreReticolo)
					Next ii
				End If
			End If
		End If
		' CInt rounds the length for display, so 4.47 shows as 4.
		Me.Text = TestoRecordProceed1 & Trim(Str(CInt(TracciaUnaLinea))) & TestoRecordProceed2 & TestoSpostaPosizioneMarker
	End Function
	
	''' <summary>
	''' Converts the confirmed line into microns per pixel for the active slot and saves it. It
	''' stores the image size and DPI alongside, then shows the result. Window position and
	''' FlagRetinoCaricato are reset on every call, even when nothing was stored.
	''' </summary>
	Private Sub PassoSuccessivoMisurazione()
		Dim TestoOutput As String
		Dim Testo1 As String
		Dim Testo2 As String
		Dim CR As String
		Dim LenghtPixel As Double
		
		TestoOutput = ""
		Testo1 = ""
		Testo2 = ""
		CR = Chr(13) & Chr(10)
		
		RipristinaMenuCalibrazione(NumeroIndiceAttivoFormCalibration)
		DisabilitaMenuCambia()
		
		' FlagDirezione 1 measures the X axis and 2 measures the Y axis. Any other value leaves
		' LenghtPixel at 0, so nothing is saved.
		If FlagDirezione = 1 Then
			LenghtPixel = ImpostaAsseX(Automorf1.LineaTracciata)
		ElseIf FlagDirezione = 2 Then 
			LenghtPixel = ImpostaAsseY(Automorf1.LineaTracciata)
		End If
		
		' Zero skips every store and message, leaving the slot as it was.
		If LenghtPixel <> 0 Then
			If FlagDirezione = 1 Then
				Select Case NumeroIndiceAttivoFormCalibration
					Case 1
						Automorf1.PixelXCal1 = LenghtPixel
						' An X measurement also fills Y while Y is still 0, so a slot measured
						' only along X has both axes set.
						If Automorf1.PixelYCal1 = 0 Then Automorf1.PixelYCal1 = LenghtPixel
					Case 2
						Automorf1.PixelXCal2 = LenghtPixel
						If Automorf1.PixelYCal2 = 0 Then Automorf1.PixelYCal2 = LenghtPixel
					Case 3
						Automorf1.PixelXCal3 = LenghtPixel
						If Automorf1.PixelYCal3 = 0 Then Automorf1.PixelYCal3 = LenghtPixel
					Case 4
						Automorf1.PixelXCal4 = LenghtPixel
						If Automorf1.PixelYCal4 = 0 Then Automorf1.PixelYCal4 = LenghtPixel
					Case 5
						Automorf1.PixelXCal5 = LenghtPixel
						If Automorf1.PixelYCal5 = 0 Then Automorf1.PixelYCal5 = LenghtPixel
					Case 6
						Automorf1.PixelXCal6 = LenghtPixel
						If Automorf1.PixelYCal6 = 0 Then Automorf1.PixelYCal6 = LenghtPixel
				End Select
			ElseIf FlagDirezione = 2 Then 
				' A Y measurement overwrites only Y, including a value earlier copied from X.
				Select Case NumeroIndiceAttivoFormCalibration
					Case 1
						Automorf1.PixelYCal1 = LenghtPixel
					Case 2
						Automorf1.PixelYCal2 = LenghtPixel
					Case 3
						Automorf1.PixelYCal3 = LenghtPixel
					Case 4
						Automorf1.PixelYCal4 = LenghtPixel
					Case 5
						Automorf1.PixelYCal5 = LenghtPixel
					Case 6
						Automorf1.PixelYCal6 = LenghtPixel
				End Select
			End If
			
			' Size and resolution are stored per slot next to the pixel sizes, then everything is
			' persisted by SalvaCalibrazione.
			Automorf1.ImageWidthCalibration(NumeroIndiceAttivoFormCalibration) = ImmagineRetinoWidth
			Automorf1.ImageHeightCalibration(NumeroIndiceAttivoFormCalibration) = ImmagineRetinoHeight
			Automorf1.ImageHorizontalDPIResolution(NumeroIndiceAttivoFormCalibration) = RisoluzioneOrizzontaleImmagineRetino
			Automorf1.ImageVerticalDPIResolution(NumeroIndiceAttivoFormCalibration) = RisoluzioneVerticaleImmagineRetino
			Automorf1.SalvaCalibrazione()
			
			SetMenuFlags()
			
			Testo1 = "Magnification " & Automorf1.Magnification(NumeroIndiceAttivoFormCalibration)
			If FlagDirezione = 1 Then
				Testo2 = "Axis X"
			Else
				Testo2 = "Axis Y"
			End If
			TestoOutput = "1 Pixel = " & Trim(Str(LenghtPixel)) & " micron"
			Automorf1.MsgFormMessage = Testo1 & CR & CR & Testo2 & CR & CR & TestoOutput
			Automorf1.ButtonsFormMessage = 129
			
			Automorf1.ApriFormMessage(1)
		End If
		ResetPosizioneWindowFormCalibrazione()
		Automorf1.FlagRetinoCaricato = False
	End Sub
	
	Private Sub RicaricaBitmapFormCalibration()
		
		' Reloads the image from disk, which drops any markers or lines drawn on the previous
		' bitmap.
		Automorf1.MyBitmapOutput = System.Drawing.Image.FromFile(IO.Path.GetFullPath(NomeCompletoFileImmagineFormCalibration))
		PictureBox1.Image = Automorf1.MyBitmapOutput
		
	End Sub
	
	Private Sub AggiornaMarkersFormCalibration()
		
		' The fresh load must come first. Otherwise the old markers and line would stay visible
		' after a move.
		Automorf1.MyBitmapOutput = System.Drawing.Image.FromFile(IO.Path.GetFullPath(NomeCompletoFileImmagineFormCalibration))
		PictureBox1.Image = Automorf1.MyBitmapOutput
		
		SegnaUnPunto(MemX1, MemY1, 1, FlagDirezione)
		SegnaUnPunto(MemX2, MemY2, 2, FlagDirezione)
		
		' The length is kept in Automorf1.LineaTracciata, which PassoSuccessivoMisurazione later
		' reads.
		Automorf1.LineaTracciata = TracciaUnaLinea(MemX1, MemY1, MemX2, MemY2)
		
	End Sub
	
	''' <summary>
	''' Each press yields one code from CommonKeyManagement, so at most one action block below runs.
	''' Marker moves and confirmation act only once two points are marked.
	''' </summary>
	Private Sub PictureBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles PictureBox1.KeyDown
		Dim TestoInput As String
		Dim TestoOutput1 As String
		Dim TestoOutput2 As String
		Dim lngAns As Short
		Dim PosizioneW As Integer
		Dim PassoSpostamento As Integer
		
		lngAns = Automorf1.CommonKeyManagement(eventArgs.KeyCode)
		
		' Title base: the current title when 0 or 1 point is marked. With two points it is rebuilt
		' from its pieces using LineaMessaggio.
		Select Case ContatorePuntiSegnati
			Case 0 
				TestoInput = Me.Text
			Case 1
				TestoInput = Me.Text
			Case 2
				TestoInput = TestoRecordProceed1 & Str(LineaMessaggio) & TestoRecordProceed2 & TestoSpostaPosizioneMarker
		End Select
		
		' Lower zoom gives a larger nudge so a marker covers similar screen distance: 5 pixels at
		' 20% and 1 at 80% or more. Unlisted zoom values keep 1.
		PassoSpostamento = 1
		Select Case ZoomLoc
			Case 20
				PassoSpostamento = 5
			Case 30, 40
				PassoSpostamento = 4
			Case 50
				PassoSpostamento = 3
			Case 60, 70
				PassoSpostamento = 2
			Case 80, 90, 100
				PassoSpostamento = 1
		End Select
		
		' Cuts the title at its first "(" so the zoom suffix added below replaces the old one
		' instead of piling up.
		PosizioneW = InStr(TestoInput, "(", CompareMethod.Text)
		If PosizioneW Then
			TestoInput = Trim(Automorf1.MyLeft(TestoInput, PosizioneW - 1))
		End If
		
		' Stop request. The warning names what is still missing; only response 1 abandons the
		' measurement and clears the point count.
		If lngAns = 2 Then
			Select Case ContatorePuntiSegnati
				Case 0 
					TestoOutput1 = "WARNING: NO POINT HAS BEEN TRACED"
					TestoOutput2 = "DO YOU WANT TO STOP THE CALIBRATION?"
				Case 1
					TestoOutput1 = "WARNING: THE SECOND POINT IS MISSING (USE THE LEFT MOUSE BUTTON)"
					TestoOutput2 = "DO YOU WANT TO STOP THE CALIBRATION?"
				Case 2
					TestoOutput1 = "DO YOU WANT TO STOP THE CALIBRATION?"
					TestoOutput2 = ""
			End Select
			Automorf1.MsgFormMessage = TestoOutput1 & vbLf & vbLf & TestoOutput2
			Automorf1.ButtonsFormMessage = 139
			Automorf1.ApriFormMessage(1)
			If Automorf1.ResponseFormMessage = 1 Then
				ContatorePuntiSegnati = 0
				ResetPosizioneWindowFormCalibrazione()
				Exit Sub
			End If
		End If
		
		'se Mia_Keypressed = avanti quindi Vk_prior
		If lngAns = 8 Then
			' Zoom is kept between 20 and 100 in steps of 10. For example, a 1000-pixel-wide image
			' at 30% gives a width of 300.
			If ZoomLoc < 100 Then
				ZoomLoc = ZoomLoc + 10
				ImmagineRidimensionataWidth = Automorf1.RealWidthImmagine * ZoomLoc / 100
				ImmagineRidimensionataHeight = Automorf1.RealHeightImmagine * ZoomLoc / 100
				InizializzaScrollImmagineFormCalibration(ImmagineRidimensionataWidth, ImmagineRidimensionataHeight)
				' Markers are redrawn only when both exist; the line needs two points.
				If ContatorePuntiSegnati = 2 Then
					AggiornaMarkersFormCalibration()
				End If
				Me.Text = TestoInput & "    (" & Trim(Str(ZoomLoc)) & "%)      (" & ZoomString & ")"
				PictureBox1.Focus()
				System.Windows.Forms.Application.DoEvents()
				' BorderShift falls 3 per 10% of zoom, from 36 at 20% to 12 at 100%. It sets the
				' minimum gap used by the marker moves.
				Select Case ZoomLoc
					Case 20
						BorderShift = 36
					Case 30
						BorderShift = 33
					Case 40
						BorderShift = 30
					Case 50
						BorderShift = 27
					Case 60
						BorderShift = 24
					Case 70
						BorderShift = 21
					Case 80
						BorderShift = 18
					Case 90
						BorderShift = 15
					Case 100
						BorderShift = 12
				End Select
			Else
				' At the limit, the warning is shown and the view and title are refreshed with the
				' unchanged sizes.
				Automorf1.MsgFormMessage = "WARNING: YOU CANNOT ZOOM IMAGE ABOVE 100%"
				Automorf1.ButtonsFormMessage = 1
				Automorf1.ApriFormMessage(1)
				InizializzaScrollImmagineFormCalibration(ImmagineRidimensionataWidth, ImmagineRidimensionataHeight)
				Me.Text = TestoInput & "    (" & Trim(Str(ZoomLoc)) & "%)      (" & ZoomString & ")"
				PictureBox1.Focus()
				System.Windows.Forms.Application.DoEvents()
				Exit Sub
			End If
		End If
		
		' Zoom-out mirror of the block above, with the floor at 20%.
		If lngAns = 7 Then
			If ZoomLoc > 20 Then
				ZoomLoc = ZoomLoc - 10
				ImmagineRidimensionataWidth = Automorf1.RealWidthImmagine * ZoomLoc / 100
				ImmagineRidimensionataHeight = Automorf1.RealHeightImmagine * ZoomLoc / 100
				InizializzaScrollImmagineFormCalibration(ImmagineRidimensionataWidth, ImmagineRidimensionataHeight)
				If ContatorePuntiSegnati = 2 Then
					AggiornaMarkersFormCalibration()
				End If
				Me.Text = TestoInput & "    (" & Trim(Str(ZoomLoc)) & "%)      (" & ZoomString & ")"
				PictureBox1.Focus()
				System.Windows.Forms.Application.DoEvents()
				Select Case ZoomLoc
					Case 20
						BorderShift = 36
					Case 30
						BorderShift = 33
					Case 40
						BorderShift = 30
					Case 50
						BorderShift = 27
					Case 60
						BorderShift = 24
					Case 70
						BorderShift = 21
					Case 80
						BorderShift = 18
					Case 90
						BorderShift = 15
					Case 100
						BorderShift = 12
				End Select
			Else
				Automorf1.MsgFormMessage = "WARNING: YOU CANNOT ZOOM IMAGE UNDER 20%"
				Automorf1.ButtonsFormMessage = 1
				Automorf1.ApriFormMessage(1)
				InizializzaScrollImmagineFormCalibration(ImmagineRidimensionataWidth, ImmagineRidimensionataHeight)
				Me.Text = TestoInput & "    (" & Trim(Str(ZoomLoc)) & "%)      (" & ZoomString & ")"
				PictureBox1.Focus()
				System.Windows.Forms.Application.DoEvents()
				Exit Sub
			End If
		End If
		
		' Moves the first marker forward along the measured axis while it stays more than
		' BorderShift before the second.
		If lngAns = 34 Then
			If ContatorePuntiSegnati = 2 Then
				If FlagDirezione = 1 Then
					If MemX1 < MemX2 - BorderShift Then MemX1 = MemX1 + PassoSpostamento
				ElseIf FlagDirezione = 2 Then 
					If MemY1 < MemY2 - BorderShift Then MemY1 = MemY1 + PassoSpostamento
				End If
				AggiornaMarkersFormCalibration()
			End If
			PictureBox1.Focus()
			System.Windows.Forms.Application.DoEvents()
		End If
		
		If lngAns = 25 Then
			If ContatorePuntiSegnati = 2 Then
				If FlagDirezione = 1 Then
					' Bounds are tested before the step, so a marker can pass the limit by up to
					' PassoSpostamento - 1 pixels. For example, with BorderShift 36 and PassoSpostamento
					' 5, MemX1 37 moves to 32.
					If MemX1 > BorderShift Then MemX1 = MemX1 - PassoSpostamento
				ElseIf FlagDirezione = 2 Then 
					If MemY1 > BorderShift Then MemY1 = MemY1 - PassoSpostamento
				End If
				AggiornaMarkersFormCalibration()
			End If
			PictureBox1.Focus()
			System.Windows.Forms.Application.DoEvents()
		End If
		
		' Moves the second marker forward while it stays more than BorderShift inside the bitmap's
		' width or height.
		If lngAns = 51 Then
			If ContatorePuntiSegnati = 2 Then
				If FlagDirezione = 1 Then
					If MemX2 < Automorf1.MyBitmapOutput.Width() - BorderShift Then MemX2 = MemX2 + PassoSpostamento
				ElseIf FlagDirezione = 2 Then 
					If MemY2 < Automorf1.MyBitmapOutput.Height() - BorderShift Then MemY2 = MemY2 + PassoSpostamento
				End If
				AggiornaMarkersFormCalibration()
			End If
			PictureBox1.Focus()
			System.Windows.Forms.Application.DoEvents()
		End If
		
		' Moves the second marker back while it stays more than BorderShift past the first.
		If lngAns = 50 Then
			If ContatorePuntiSegnati = 2 Then
				If FlagDirezione = 1 Then
					If MemX2 > MemX1 + BorderShift Then MemX2 = MemX2 - PassoSpostamento
				ElseIf FlagDirezione = 2 Then 
					If MemY2 > MemY1 + BorderShift Then MemY2 = MemY2 - PassoSpostamento
				End If
				AggiornaMarkersFormCalibration()
			End If
			PictureBox1.Focus()
			System.Windows.Forms.Application.DoEvents()
		End If
		
		' Confirms the measurement. The point count is cleared only after saving, so the next
		' press starts a new measurement.
		If lngAns = 255 Then
			If ContatorePuntiSegnati = 2 Then
				PassoSuccessivoMisurazione()
				ContatorePuntiSegnati = 0
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Shows the calibration help text. The form is hidden while the message is shown and made
	''' visible again afterward.
	''' </summary>
	Private Sub MenuItem18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem18.Click
		Dim HelpLabels() As String
		
		Dim CR As String
		Dim PuntoInd As Integer
		
		HelpLabels = AutomorfHelpLabels.CALIBRATION_HELP()
		
		CR = Chr(13) & Chr(10)
		
		Automorf1.MyCommonJustifyHelpText(HelpLabels)
		
		Me.Visible = False
		
		Automorf1.MsgFormMessage = ""
		' Entries start at index 1, so element 0 of the label array is never shown; each line ends
		' with CR LF.
		For PuntoInd = 1 To UBound(HelpLabels)
			Automorf1.MsgFormMessage = Automorf1.MsgFormMessage & HelpLabels(PuntoInd) & CR
		Next PuntoInd
		
		Automorf1.ButtonsFormMessage = 255
		Automorf1.ApriFormMessage(1)
		Me.Visible = True
	End Sub
	
	
	Private Sub MenuItem19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem19.Click
		' Menu items 19, 20, 21, 27, 28 and 29 clear slots 1 to 6. The menus are refreshed even if
		' the user declines.
		ClearCalibration(1)
		UpdateMagnificationMenusFormCalibration()
	End Sub
	
	Private Sub MenuItem20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem20.Click
		ClearCalibration(2)
		UpdateMagnificationMenusFormCalibration()
	End Sub
	
	Private Sub MenuItem21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem21.Click
		ClearCalibration(3)
		UpdateMagnificationMenusFormCalibration()
	End Sub
	
	Private Sub MenuItem27_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem27.Click
		ClearCalibration(4)
		UpdateMagnificationMenusFormCalibration()
	End Sub
	
	Private Sub MenuItem28_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem28.Click
		ClearCalibration(5)
		UpdateMagnificationMenusFormCalibration()
	End Sub
	
	Private Sub MenuItem29_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem29.Click
		ClearCalibration(6)
		UpdateMagnificationMenusFormCalibration()
	End Sub
	
	''' <summary>
	''' Asks for confirmation, then zeroes both pixel sizes of the slot. It stores -96 as both DPI
	''' values and saves, then refreshes the active pixel, group box and menus. Stored image width
	''' and height are left as they were.
	''' </summary>
	Private Sub ClearCalibration(ByVal IndiceLoc As Byte)
		Dim TestoOutput As String
		Dim CR As String
		Dim ImageHorizontalDPIResolution As Single
		Dim ImageVerticalDPIResolution As Single
		
		CR = Chr(13) & Chr(10)
		ImageHorizontalDPIResolution = 0 - 96
		ImageVerticalDPIResolution = 0 - 96
		
		TestoOutput = "DO YOU WANT TO CLEAR SELECTED CALIBRATION?"
		Automorf1.MsgFormMessage = TestoOutput
		Automorf1.ButtonsFormMessage = 139
		Automorf1.ApriFormMessage(1)
		' Response 2 cancels before anything is changed or saved.
		If Automorf1.ResponseFormMessage = 2 Then Exit Sub
		
		Select Case IndiceLoc
			Case 1
				Automorf1.PixelXCal1 = 0#
				Automorf1.PixelYCal1 = 0#
			Case 2
				Automorf1.PixelXCal2 = 0#
				Automorf1.PixelYCal2 = 0#
			Case 3
				Automorf1.PixelXCal3 = 0#
				Automorf1.PixelYCal3 = 0#
			Case 4
				Automorf1.PixelXCal4 = 0#
				Automorf1.PixelYCal4 = 0#
			Case 5
				Automorf1.PixelXCal5 = 0#
				Automorf1.PixelYCal5 = 0#
			Case 6
				Automorf1.PixelXCal6 = 0#
				Automorf1.PixelYCal6 = 0#
		End Select
		
		' DPI is written for any index, while the pixel sizes above are cleared only for 1 to 6.
		Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = ImageHorizontalDPIResolution
		Automorf1.ImageVerticalDPIResolution(IndiceLoc) = ImageVerticalDPIResolution
		Automorf1.SalvaCalibrazione()
		
		RipristinaMenuCalibrazione(IndiceLoc)
		Automorf1.SettaPixelAttivo()
		DisplayGroupBox()
		SetMenuFlags()
		
	End Sub
End Class
