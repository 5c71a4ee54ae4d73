' Shows and manages up to six calibration slots, each a magnification entry in Automorf1 with an X
' and a Y pixel value and per-axis image resolutions. DisplayGroupBox turns that shared state into
' group box captions and status labels, and it clears the active-slot flag when the active slot is
' incomplete. A label click checks the slot's stored resolutions and then takes the same path as
' the slot's menu item into AttivaMenu. LoadImageFormCalibration opens a reference image for one
' slot and one direction, and compares its DPI with the stored resolution of the other direction.
' On a mismatch it clears that other calibration and saves; otherwise it shows the image and calls
' InizializzaScrollImmagineFormCalibration to size the picture and the scroll bars. Shared state
' lives in Automorf1 and in form fields such as NumeroIndiceAttivoFormCalibration, FlagDirezione
' and the scroll range fields.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class FormCalibration
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Refreshes the six slot boxes from Automorf1. A slot whose Magnification entry is non-empty
	''' is made visible, titled and given a status text; a slot with an empty entry is left
	''' untouched. This method never hides a box, which is what HideGroupBox does.
	''' </summary>
	Private Sub DisplayGroupBox()
		
		If Automorf1.Magnification(1) <> "" Then
			GroupBox1.visible = True
			GroupBox1.Text = Automorf1.Magnification(1)
			
			' The four tests cover the four zero/non-zero combinations, so exactly one status text
			' is set; for example X = 0 and Y = 12.5 gives "X not set".
			If Automorf1.PixelXCal1 <> 0 And Automorf1.PixelYCal1 <> 0 Then Label1.Text = "Click to activate"
			If Automorf1.PixelXCal1 = 0 And Automorf1.PixelYCal1 <> 0 Then Label1.Text = "X not set"
			If Automorf1.PixelXCal1 <> 0 And Automorf1.PixelYCal1 = 0 Then Label1.Text = "Y not set"
			If Automorf1.PixelXCal1 = 0 And Automorf1.PixelYCal1 = 0 Then Label1.Text = "Not set"
			
			' If this slot is the active one (flag 1) but lacks either axis, the flag drops to 0,
			' the caption is reset and the setup is saved, so an incomplete slot does not stay
			' active.
			If Automorf1.PixelXCal1 = 0 Or Automorf1.PixelYCal1 = 0 Then
				If Automorf1.FlagCalibrazioneAttiva = 1 Then
					Text = "Calibration"
					Automorf1.FlagCalibrazioneAttiva = 0
					Automorf1.SalvaSetup()
				End If
			End If
			
		End If
		
		
		' Slots 2 to 6 repeat the slot 1 logic with their own pixel fields, label, box and flag
		' value.
		If Automorf1.Magnification(2) <> "" Then
			
			GroupBox2.visible = True
			GroupBox2.Text = Automorf1.Magnification(2)
			
			If Automorf1.PixelXCal2 <> 0 And Automorf1.PixelYCal2 <> 0 Then Label2.Text = "Click to activate"
			If Automorf1.PixelXCal2 = 0 And Automorf1.PixelYCal2 <> 0 Then Label2.Text = "X not set"
			If Automorf1.PixelXCal2 <> 0 And Automorf1.PixelYCal2 = 0 Then Label2.Text = "Y not set"
			If Automorf1.PixelXCal2 = 0 And Automorf1.PixelYCal2 = 0 Then Label2.Text = "Not set"
			
			If Automorf1.PixelXCal2 = 0 Or Automorf1.PixelYCal2 = 0 Then
				If Automorf1.FlagCalibrazioneAttiva = 2 Then
					Text = "Calibration"
					Automorf1.FlagCalibrazioneAttiva = 0
					Automorf1.SalvaSetup()
				End If
			End If
			
		End If
		
		
		If Automorf1.Magnification(3) <> "" Then
			
			GroupBox3.visible = True
			GroupBox3.Text = Automorf1.Magnification(3)
			
			If Automorf1.PixelXCal3 <> 0 And Automorf1.PixelYCal3 <> 0 Then Label3.Text = "Click to activate"
			If Automorf1.PixelXCal3 = 0 And Automorf1.PixelYCal3 <> 0 Then Label3.Text = "X not set"
			If Automorf1.PixelXCal3 <> 0 And Automorf1.PixelYCal3 = 0 Then Label3.Text = "Y not set"
			If Automorf1.PixelXCal3 = 0 And Automorf1.PixelYCal3 = 0 Then Label3.Text = "Not set"
			
			If Automorf1.PixelXCal3 = 0 Or Automorf1.PixelYCal3 = 0 Then
				If Automorf1.FlagCalibrazioneAttiva = 3 Then
					Text = "Calibration"
					Automorf1.FlagCalibrazioneAttiva = 0
					Automorf1.SalvaSetup()
				End If
			End If
			
		End If
		
		If Automorf1.Magnification(4) <> "" Then
			
			GroupBox4.visible = True
			GroupBox4.Text = Automorf1.Magnification(4)
			
			If Automorf1.PixelXCal4 <> 0 And Automorf1.PixelYCal4 <> 0 Then Label4.Text = "Click to activate"
			If Automorf1.PixelXCal4 = 0 And Automorf1.PixelYCal4 <> 0 Then Label4.Text = "X not set"
			If Automorf1.PixelXCal4 <> 0 And Automorf1.PixelYCal4 = 0 Then Label4.Text = "Y not set"
			If Automorf1.PixelXCal4 = 0 And Automorf1.PixelYCal4 = 0 Then Label4.Text = "Not set"
			
			If Automorf1.PixelXCal4 = 0 Or Automorf1.PixelYCal4 = 0 Then
				If Automorf1.FlagCalibrazioneAttiva = 4 Then
					Text = "Calibration"
					Automorf1.FlagCalibrazioneAttiva = 0
					Automorf1.SalvaSetup()
				End If
			End If
			
		End If
		
		If Automorf1.Magnification(5) <> "" Then
			
			GroupBox5.visible = True
			GroupBox5.Text = Automorf1.Magnification(5)
			
			If Automorf1.PixelXCal5 <> 0 And Automorf1.PixelYCal5 <> 0 Then Label5.Text = "Click to activate"
			If Automorf1.PixelXCal5 = 0 And Automorf1.PixelYCal5 <> 0 Then Label5.Text = "X not set"
			If Automorf1.PixelXCal5 <> 0 And Automorf1.PixelYCal5 = 0 Then Label5.Text = "Y not set"
			If Automorf1.PixelXCal5 = 0 And Automorf1.PixelYCal5 = 0 Then Label5.Text = "Not set"
			
			If Automorf1.PixelXCal5 = 0 Or Automorf1.PixelYCal5 = 0 Then
				If Automorf1.FlagCalibrazioneAttiva = 5 Then
					Text = "Calibration"
					Automorf1.FlagCalibrazioneAttiva = 0
					Automorf1.SalvaSetup()
				End If
			End If
			
		End If
		
		If Automorf1.Magnification(6) <> "" Then
			
			GroupBox6.visible = True
			GroupBox6.Text = Automorf1.Magnification(6)
			
			If Automorf1.PixelXCal6 <> 0 And Automorf1.PixelYCal6 <> 0 Then Label6.Text = "Click to activate"
			If Automorf1.PixelXCal6 = 0 And Automorf1.PixelYCal6 <> 0 Then Label6.Text = "X not set"
			If Automorf1.PixelXCal6 <> 0 And Automorf1.PixelYCal6 = 0 Then Label6.Text = "Y not set"
			If Automorf1.PixelXCal6 = 0 And Automorf1.PixelYCal6 = 0 Then Label6.Text = "Not set"
			
			If Automorf1.PixelXCal6 = 0 Or Automorf1.PixelYCal6 = 0 Then
				If Automorf1.FlagCalibrazioneAttiva = 6 Then
					Text = "Calibration"
					Automorf1.FlagCalibrazioneAttiva = 0
					Automorf1.SalvaSetup()
				End If
			End If
			
		End If
		
		' Runs before the Select, so the active-slot styling below is the last applied and
		' overwrites the status text set above.
		SettaColoriFormCalibration()
		
		' FlagCalibrazioneAttiva holds the active slot number; 0 or any value outside 1 to 6
		' matches no case, and every label keeps its status text.
		Select Case Automorf1.FlagCalibrazioneAttiva
			
			Case 1
				Label1.Text = "Active"
				Label1.BackColor = Automorf1.SfondoColoreLineeSelezionate
				GroupBox1.ForeColor = Color.OrangeRed
			Case 2
				Label2.Text = "Active"
				Label2.BackColor = Automorf1.SfondoColoreLineeSelezionate
				GroupBox2.ForeColor = Color.OrangeRed
			Case 3
				Label3.Text = "Active"
				Label3.BackColor = Automorf1.SfondoColoreLineeSelezionate
				GroupBox3.ForeColor = Color.OrangeRed
			Case 4
				Label4.Text = "Active"
				Label4.BackColor = Automorf1.SfondoColoreLineeSelezionate
				GroupBox4.ForeColor = Color.OrangeRed
			Case 5
				Label5.Text = "Active"
				Label5.BackColor = Automorf1.SfondoColoreLineeSelezionate
				GroupBox5.ForeColor = Color.OrangeRed
			Case 6
				Label6.Text = "Active"
				Label6.BackColor = Automorf1.SfondoColoreLineeSelezionate
				GroupBox6.ForeColor = Color.OrangeRed
		End Select
		
		
	End Sub
	
	
	''' <summary>
	''' Hides all six boxes, so a later DisplayGroupBox shows only the slots that still have a
	''' magnification entry.
	''' </summary>
	Private Sub HideGroupBox()
		GroupBox1.Visible = False
		GroupBox2.Visible = False
		GroupBox3.Visible = False
		GroupBox4.Visible = False
		GroupBox5.Visible = False
		GroupBox6.Visible = False
	End Sub
	
	''' <summary>
	''' Acts only when both pixel values are set; clicks on an incomplete slot do nothing. A
	''' resolution of -96 on either axis is treated as not set, as the clipboard report also shows,
	''' and brings a warning instead of activation. Otherwise the menu handler is reused, so a label
	''' click and a menu click reach AttivaMenu(1) by the same path.
	''' </summary>
	Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
		If Automorf1.PixelXCal1 <> 0 And Automorf1.PixelYCal1 <> 0 Then
			If Automorf1.ImageHorizontalDPIResolution(1) = -96 Or Automorf1.ImageVerticalDPIResolution(1) = -96 Then
				Beep()
				Automorf1.MsgFormMessage = "WARNING: THE IMAGE RESOLUTION IS MISSING" & vbLf & vbLf & _
				"LOAD DATA FROM A CALIBRATION IMAGE (<Enter data manually> " & Automorf1.Freccia & " <Load resolution>)"
				Automorf1.ButtonsFormMessage = 1
				Automorf1.ApriFormMessage(1)
			Else
				PrimoMenuAttiva_Click(PrimoMenuAttiva, New System.EventArgs())
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Same checks as Label1_Click for slot 2, using the slot's index 2 in the resolution arrays.
	''' </summary>
	Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
		If Automorf1.PixelXCal2 <> 0 And Automorf1.PixelYCal2 <> 0 Then
			If Automorf1.ImageHorizontalDPIResolution(2) = -96 Or Automorf1.ImageVerticalDPIResolution(2) = -96 Then
				Beep()
				Automorf1.MsgFormMessage = "WARNING: THE IMAGE RESOLUTION IS MISSING" & vbLf & vbLf & _
				"LOAD DATA FROM A CALIBRATION IMAGE (<Enter data manually> " & Automorf1.Freccia & " <Load resolution>)"
				Automorf1.ButtonsFormMessage = 1
				Automorf1.ApriFormMessage(1)
			Else
				SecondoMenuAttiva_Click(SecondoMenuAttiva, New System.EventArgs())
			End If
		End If
	End Sub
	
	
	Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
		If Automorf1.PixelXCal3 <> 0 And Automorf1.PixelYCal3 <> 0 Then
			If Automorf1.ImageHorizontalDPIResolution(3) = -96 Or Automorf1.ImageVerticalDPIResolution(3) = -96 Then
				Beep()
				Automorf1.MsgFormMessage = "WARNING: THE IMAGE RESOLUTION IS MISSING" & vbLf & vbLf & _
				"LOAD DATA FROM A CALIBRATION IMAGE (<Enter data manually> " & Automorf1.Freccia & " <Load resolution>)"
				Automorf1.ButtonsFormMessage = 1
				Automorf1.ApriFormMessage(1)
			Else
				TerzoMenuAttiva_Click(TerzoMenuAttiva, New System.EventArgs())
			End If
		End If
	End Sub
	
	Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
		If Automorf1.PixelXCal4 <> 0 And Automorf1.PixelYCal4 <> 0 Then
			If Automorf1.ImageHorizontalDPIResolution(4) = -96 Or Automorf1.ImageVerticalDPIResolution(4) = -96 Then
				Beep()
				Automorf1.MsgFormMessage = "WARNING: THE IMAGE RESOLUTION IS MISSING" & vbLf & vbLf & _
				"LOAD DATA FROM A CALIBRATION IMAGE (<Enter data manually> " & Automorf1.Freccia & " <Load resolution>)"
				Automorf1.ButtonsFormMessage = 1
				Automorf1.ApriFormMessage(1)
			Else
				QuartoMenuAttiva_Click(QuartoMenuAttiva, New System.EventArgs())
			End If
		End If
	End Sub
	
	''' <summary>
	''' Slots 5 and 6 follow the same pattern with their own pixel fields and menu handlers.
	''' </summary>
	Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
		If Automorf1.PixelXCal5 <> 0 And Automorf1.PixelYCal5 <> 0 Then
			If Automorf1.ImageHorizontalDPIResolution(5) = -96 Or Automorf1.ImageVerticalDPIResolution(5) = -96 Then
				Beep()
				Automorf1.MsgFormMessage = "WARNING: THE IMAGE RESOLUTION IS MISSING" & vbLf & vbLf & _
				"LOAD DATA FROM A CALIBRATION IMAGE (<Enter data manually> " & Automorf1.Freccia & " <Load resolution>)"
				Automorf1.ButtonsFormMessage = 1
				Automorf1.ApriFormMessage(1)
			Else
				QuintoMenuAttiva_Click(QuintoMenuAttiva, New System.EventArgs())
			End If
		End If
	End Sub
	
	Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
		If Automorf1.PixelXCal6 <> 0 And Automorf1.PixelYCal6 <> 0 Then
			If Automorf1.ImageHorizontalDPIResolution(6) = -96 Or Automorf1.ImageVerticalDPIResolution(6) = -96 Then
				Beep()
				Automorf1.MsgFormMessage = "WARNING: THE IMAGE RESOLUTION IS MISSING" & vbLf & vbLf & _
				"LOAD DATA FROM A CALIBRATION IMAGE (<Enter data manually> " & Automorf1.Freccia & " <Load resolution>)"
				Automorf1.ButtonsFormMessage = 1
				Automorf1.ApriFormMessage(1)
			Else
				SestoMenuAttiva_Click(SestoMenuAttiva, New System.EventArgs())
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Builds a plain-text report of every slot with a non-empty magnification entry and puts it on
	''' the clipboard. If no slot qualifies, nothing is copied and no message appears.
	''' </summary>
	Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
		Dim PixelXLoc As Double
		Dim PixelYLoc As Double
		Dim MsgCalibrazioneAttiva As String = ""
		Dim MsgPixelX As String = ""
		Dim MsgPixelY As String = ""
		Dim MsgRisoluzioneOrizzontale As String = ""
		Dim MsgRisoluzioneVerticale As String = ""
		Dim Acapo As String = vbCrLf 'vbCr + vbLf
		Dim IgLoc As Integer
		' 0/1 flag that is set as soon as one slot is written to the report.
		Dim CalibrazioneEseguita As Byte = 0
		
		
		'Crea i dati da aggiungere alla clipboard
		MsgCalibrazioneAttiva = "********** " & Automorf1.ProgramGlobalString & " calibration data (" & DateString() & ") **********" & Acapo & Acapo
		
		' Each slot adds its magnification line, a blank line, four value lines and four line
		' breaks as a separator.
		For IgLoc = 1 To 6
			
			If Automorf1.Magnification(IgLoc) <> "" Then
				
				CalibrazioneEseguita = 1
				
				MsgCalibrazioneAttiva = MsgCalibrazioneAttiva & Automorf1.Magnification(IgLoc) & Acapo
				
				'Assegna i dati da copiare
				Select Case IgLoc
					
					Case 1
						PixelXLoc = Automorf1.PixelXCal1
						PixelYLoc = Automorf1.PixelYCal1
					Case 2
						PixelXLoc = Automorf1.PixelXCal2
						PixelYLoc = Automorf1.PixelYCal2
					Case 3
						PixelXLoc = Automorf1.PixelXCal3
						PixelYLoc = Automorf1.PixelYCal3
					Case 4
						PixelXLoc = Automorf1.PixelXCal4
						PixelYLoc = Automorf1.PixelYCal4
					Case 5
						PixelXLoc = Automorf1.PixelXCal5
						PixelYLoc = Automorf1.PixelYCal5
					Case 6
						PixelXLoc = Automorf1.PixelXCal6
						PixelYLoc = Automorf1.PixelYCal6
					
				End Select
				
				' Str adds a leading space to non-negative numbers and always uses a period as the
				' decimal separator; Trim removes the space, so 12.5 becomes "12.5".
				MsgPixelX = "Pixel X = " & Trim(Str(PixelXLoc))
				MsgPixelY = "Pixel Y = " & Trim(Str(PixelYLoc))
				
				If Automorf1.ImageHorizontalDPIResolution(IgLoc) = -96 Then
					MsgRisoluzioneOrizzontale = "Horizontal resolution = not set"
				Else
					' CInt rounds half to even, so a stored 72.5 is reported as 72 and 299.6 as
					' 300.
					MsgRisoluzioneOrizzontale = "Horizontal resolution = " & Trim(Str(CInt(Automorf1.ImageHorizontalDPIResolution(IgLoc))))
				End If
				
				If Automorf1.ImageVerticalDPIResolution(IgLoc) = -96 Then
					MsgRisoluzioneVerticale = "Vertical resolution = not set"
				Else
					MsgRisoluzioneVerticale = "Vertical resolution = " & Trim(Str(CInt(Automorf1.ImageVerticalDPIResolution(IgLoc))))
				End If
				
				MsgCalibrazioneAttiva = MsgCalibrazioneAttiva & Acapo & _
				MsgPixelX & Acapo & _
				MsgPixelY & Acapo & _
				MsgRisoluzioneOrizzontale & Acapo & _
				MsgRisoluzioneVerticale & Acapo & Acapo & Acapo & Acapo
				
			End If
			
		Next
		
		If CalibrazioneEseguita = 1 Then
			
			' The text goes into a DataObject as DataFormats.Text. The one-argument SetDataObject
			' does not keep the data after the program exits, which is why the message asks to
			' paste before closing.
			Dim iData As DataObject = New DataObject()
			
			iData.SetData(DataFormats.Text, MsgCalibrazioneAttiva)
			
			Clipboard.SetDataObject(iData)
			
			MsgBox("Calibration has been copied to Windows clipboard." & vbLf & _
			"Paste it into a text editor (e.g. NotePad) before closing " & Automorf1.ProgramGlobalString & ".")
			
		End If
		
	End Sub
	''' <summary>
	''' Puts PictureBox1 at the origin with the given pixel size and sets both scroll ranges from
	''' it. It returns at once while the form is minimized, leaving the picture and the bars as they
	''' were.
	''' </summary>
	Private Sub InizializzaScrollImmagineFormCalibration(ByVal PixelX As Integer, ByVal PixelY As Integer)
		
		
		Dim ScrollVisibilityLoc As Byte
		Dim DeltaOrizzontaleLoc As Integer
		Dim DeltaOrizzontale2Loc As Integer
		Dim DeltaVerticaleLoc As Integer
		Dim DeltaVerticale2Loc As Integer
		Dim SmallChange1Loc As Integer
		Dim SmallChange2Loc As Integer
		Dim LargeChange1Loc As Short
		Dim LargeChange2Loc As Short
		Dim VScroll1WidthLoc As Integer
		Dim HScroll1HeightLoc As Integer
		
		If Me.WindowState = FormWindowState.Minimized Then
			
			Exit Sub
			
		End If
		
		' A result of 0 hides the scroll bars, and any other value shows them.
		ScrollVisibilityLoc = Automorf1.SetScrollVisibility(Automorf1.LarghezzaSchermoGlobale, Automorf1.AltezzaSchermoGlobale, PixelX, PixelY)
		If ScrollVisibilityLoc = 0 Then NascondiScrollBar() Else MostraScrollBar()
		
		DeltaOrizzontaleLoc = PixelX
		PictureBox1.Left = 0
		PictureBox1.Width = DeltaOrizzontaleLoc
		' Scroll travel is three fifths of the picture size. The / gives a Double that is rounded
		' on assignment, so a width of 1000 gives 600 and a width of 1001 gives 600.6, rounded to
		' 601.
		DeltaOrizzontale2Loc = (PictureBox1.Width / 5) * 3
		
		DeltaVerticaleLoc = PixelY
		PictureBox1.Top = 0
		PictureBox1.Height = DeltaVerticaleLoc
		DeltaVerticale2Loc = (PictureBox1.Height / 5) * 3
		
		Application.DoEvents()
		
		'VScroll1
		VScroll1WidthLoc = VScroll1.Width
		HScroll1HeightLoc = HScroll1.Height
		
		VScroll1.Width = VScroll1WidthLoc 'Alla larghezza originale
		VScroll1.Minimum = 0
		' A scroll bar's highest reachable value is Maximum - LargeChange + 1, so Maximum is first
		' set to make that equal the travel. LargeChange is then set to a quarter of the travel,
		' and Maximum is shifted to keep the same reachable top. Example: height 800 gives travel
		' 480; with LargeChange 10, Maximum becomes 489, LargeChange becomes 120 and Maximum
		' becomes 599, so the reachable top is 599 - 120 + 1 = 480 and SmallChange is 480 / 12 =
		' 40.
		VScroll1.Maximum = Math.Abs(DeltaVerticale2Loc) + VScroll1.LargeChange - 1
		LargeChange1Loc = (VScroll1.Maximum - VScroll1.LargeChange + 1) / 4
		VScroll1.Maximum = VScroll1.Maximum + LargeChange1Loc - VScroll1.LargeChange
		VScroll1.LargeChange = LargeChange1Loc
		SmallChange1Loc = (VScroll1.Maximum - VScroll1.LargeChange + 1) / 12
		VScroll1.SmallChange = SmallChange1Loc
		
		'HScroll1
		HScroll1.Height = HScroll1HeightLoc 'Alla altezza originale
		HScroll1.Minimum = 0
		HScroll1.Maximum = Math.Abs(DeltaOrizzontale2Loc) + HScroll1.LargeChange - 1
		' The horizontal bar uses halves instead of quarters: width 1000 gives travel 600,
		' LargeChange 300 and SmallChange 150.
		LargeChange2Loc = (HScroll1.Maximum - HScroll1.LargeChange + 1) / 2
		HScroll1.Maximum = HScroll1.Maximum + LargeChange2Loc - HScroll1.LargeChange
		HScroll1.LargeChange = LargeChange2Loc
		SmallChange2Loc = (HScroll1.Maximum - HScroll1.LargeChange + 1) / 4
		HScroll1.SmallChange = SmallChange2Loc
		
		'Si salva il valore minimo del ScroolBar(=0)
		ValoreMinimoVScroll = VScroll1.Minimum
		'Si salva il valore massimo del ScroolBar (Maximum - LargeChange + 1)
		ValoreMassimoVScroll = VScroll1.Maximum - VScroll1.LargeChange + 1
		
		' Setting Value in code raises no Scroll event; the picture already sits at 0,0, so the
		' view and the bars start at the top-left together.
		HScroll1.Value = 0
		VScroll1.Value = 0
		
		PictureBox1.Focus()
		Application.DoEvents()
		
	End Sub
	''' <summary>
	''' Only EndScroll moves the picture, so while the thumb is dragged the image stays put until it
	''' is released; every event puts the focus back on the picture.
	''' </summary>
	Private Sub VScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
		
		Select Case e.Type
			Case ScrollEventType.EndScroll
				
				VScroll1_MyChange(e.NewValue)
				
		End Select
		
		PictureBox1.Focus()
		Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Moves the picture up by the bar's current value: a value of 120 puts its top at -120, so
	''' rows from 120 down are in view.
	''' </summary>
	Private Sub VScroll1_MyChange(ByVal newScrollValue As Integer)
		PictureBox1.Top = VScroll1.Value * (-1)
		Application.DoEvents()
	End Sub
	Private Sub HScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
		
		Select Case e.Type
			Case ScrollEventType.EndScroll
				
				HScroll1_MyChange(e.NewValue)
				
		End Select
		
		PictureBox1.Focus()
		Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Same as the vertical case on the left edge: a value of 300 puts the picture's left edge at
	''' -300.
	''' </summary>
	Private Sub HScroll1_MyChange(ByVal newScrollValue As Integer)
		PictureBox1.Left = HScroll1.Value * (-1)
		Application.DoEvents()
	End Sub
	''' <summary>
	''' Returns 0 when the image is shown, and 1 when the dialog is cancelled, no stream is opened,
	''' or the DPI check clears the other axis. DirezioneLoc 1 means a horizontal line and any other
	''' value a vertical one. With no As clause the result is an Object.
	''' </summary>
	Private Function LoadImageFormCalibration(ByVal IndiceLoc As Integer, ByVal DirezioneLoc As Byte)
		
		On Error GoTo GestioneErrori
		
		Dim Direzione2Loc As String
		Dim Direzione3Loc As String
		Dim MgLoc As String
		Dim NomeImmagineLoc As String
		
		Dim RisoluzioneXImmagineNuovaLoc As Integer
		Dim RisoluzioneYImmagineNuovaLoc As Integer
		Dim RisoluzioneXImmagineCalibrazioneLoc As Integer
		Dim RisoluzioneYImmagineCalibrazioneLoc As Integer
		Dim ImmagineCalibrazioneXWidthLoc As Integer
		Dim ImmagineCalibrazioneYHeightLoc As Integer
		Dim RisoluzioneOrizzontaleImmagineCalibrazioneLoc As Integer
		Dim RisoluzioneVerticaleImmagineCalibrazioneLoc As Integer
		Dim ImageOkLoc As Byte
		Dim ImageDpiMisMatchMsgLoc As String
		Dim ImageDpiMisMatchMsg2Loc As String
		Dim ImageDpiMisMatchMsg3Loc As String
		Dim ImageDpiMisMatchMsg4Loc As String

		If DirezioneLoc = 1 Then
			Direzione2Loc = "horizontal"
			Direzione3Loc = "vertical"
		Else
			Direzione2Loc = "vertical"
			Direzione3Loc = "horizontal"
		End If
		Dim MessaggioLoc As String = "Open the " & Automorf1.Magnification(IndiceLoc) & " magnification reference image and draw a " & Direzione2Loc & " line."
		' The slot index and direction are stored, and the file name and LineaTracciata reset,
		' before the dialog opens, so they change even when the user cancels.
		NumeroIndiceAttivoFormCalibration = IndiceLoc

		'Assegna il valore della direzione
		FlagDirezione = DirezioneLoc
		
		'Azzera il nome dell'immagine
		NomeCompletoFileImmagineFormCalibration = ""
		
		'Azzera LineaTracciata per consentire l'uso delle funzioni di Verifica()
		Automorf1.LineaTracciata = 0
		
		'Disabilita il menu Cambia
		DisabilitaMenuCambia()
		
		' ********************* LOAD IMMAGINE (INIZIO) ***************************************
		Dim sString As String
		
		sString = Automorf1.ActiveFileExt
		
		' Option Compare Text makes this string match case-insensitive, so "jpg" also maps to
		' JPEG. An unknown extension gives an empty type name, but the filter still uses the raw
		' extension.
		Select Case sString
			
			Case "BMP"
				MgLoc = "BMP"
			Case "JPG"
				MgLoc = "JPEG"
			Case "TIF"
				MgLoc = "TIFF"
			Case Else
				MgLoc = ""
		End Select
		
		Dim OFD1 As OpenFileDialog = New OpenFileDialog()
		OFD1.InitialDirectory = Automorf1.PathImmaginiInAcquisizione
		OFD1.Title = MessaggioLoc
		OFD1.Filter = MgLoc & " files (*." & Automorf1.ActiveFileExt & ")|*." & Automorf1.ActiveFileExt & ""
		OFD1.FilterIndex = 2
		OFD1.RestoreDirectory = True
		
		If OFD1.ShowDialog() = Windows.Forms.DialogResult.OK Then
			
			Dim sr1 As System.IO.Stream
			
			' The stream only confirms the file can be opened and is closed at once; the image
			' itself is read later by path.
			sr1 = OFD1.OpenFile()
			If (sr1 Is Nothing) = False Then
				
				NomeCompletoFileImmagineFormCalibration = OFD1.FileName
				NomeImmagineLoc = OFD1.SafeFileName
				sr1.Close()
				
			Else
				LoadImageFormCalibration = 1
				Exit Function
			End If
			
		Else
			LoadImageFormCalibration = 1
			Exit Function
		End If
		
		' ********************* LOAD IMMAGINE (FINE) ***************************************
		Automorf1.ButtonsFormMessage = 0
		' This message window stays open while loading, and ChiudiFormMessage closes it on both
		' the mismatch path and the success path.
		Automorf1.ApriFormMessage(2)
		
		Me.Cursor = Cursors.WaitCursor
		Application.DoEvents()

		'ZOOM=100%
		ZoomLoc = 100
		MyBase.Text = Automorf1.TitoloSinteticoProgramma
		PictureBox1.Visible = False
		Application.DoEvents()
		' Image.FromFile keeps the file locked for as long as the image object lives.
		Automorf1.MyBitmapOutput = Image.FromFile(IO.Path.GetFullPath(NomeCompletoFileImmagineFormCalibration))
		ImmagineRetinoWidth = Automorf1.MyBitmapOutput.Width
		ImmagineRetinoHeight = Automorf1.MyBitmapOutput.Height
		ImmagineRidimensionataWidth = Automorf1.MyBitmapOutput.Width
		ImmagineRidimensionataHeight = Automorf1.MyBitmapOutput.Height
		RisoluzioneOrizzontaleImmagineRetino = Automorf1.RisoluzioneDpi(Automorf1.MyBitmapOutput, NomeCompletoFileImmagineFormCalibration, False)
		RisoluzioneVerticaleImmagineRetino = Automorf1.RisoluzioneDpi(Automorf1.MyBitmapOutput, NomeCompletoFileImmagineFormCalibration, True)
		
		'Aggiunta il 5/2/2007 (INIZIO)
		RisoluzioneXImmagineNuovaLoc = RisoluzioneOrizzontaleImmagineRetino
		RisoluzioneYImmagineNuovaLoc = RisoluzioneVerticaleImmagineRetino
		ImmagineCalibrazioneXWidthLoc = Automorf1.ImageWidthCalibration(IndiceLoc)
		ImmagineCalibrazioneYHeightLoc = Automorf1.ImageHeightCalibration(IndiceLoc)
		RisoluzioneOrizzontaleImmagineCalibrazioneLoc = Automorf1.ImageHorizontalDPIResolution(IndiceLoc)
		RisoluzioneVerticaleImmagineCalibrazioneLoc = Automorf1.ImageVerticalDPIResolution(IndiceLoc)

		ImageOkLoc = 0
		' A horizontal-line image is compared with the slot's stored vertical resolution, and a
		' vertical-line image with the stored horizontal one. The check is skipped while that
		' stored value is -96. Example: a horizontal image at 300 dpi against a stored vertical
		' 600 dpi is a mismatch, and the message reports 300 and 600.
		Select Case DirezioneLoc
			
			Case 1
				If RisoluzioneVerticaleImmagineCalibrazioneLoc <> -96 Then
					If RisoluzioneXImmagineNuovaLoc <> RisoluzioneVerticaleImmagineCalibrazioneLoc Then
						ImageOkLoc = 1
						RisoluzioneXImmagineCalibrazioneLoc = RisoluzioneXImmagineNuovaLoc
						RisoluzioneYImmagineCalibrazioneLoc = RisoluzioneVerticaleImmagineCalibrazioneLoc
					End If
				End If
			Case 2
				If RisoluzioneOrizzontaleImmagineCalibrazioneLoc <> -96 Then
					If RisoluzioneYImmagineNuovaLoc <> RisoluzioneOrizzontaleImmagineCalibrazioneLoc Then
						ImageOkLoc = 1
						RisoluzioneXImmagineCalibrazioneLoc = RisoluzioneYImmagineNuovaLoc
						RisoluzioneYImmagineCalibrazioneLoc = RisoluzioneOrizzontaleImmagineCalibrazioneLoc
					End If
				End If
		End Select
		
		If ImageOkLoc = 1 Then
			Me.Cursor = Cursors.Default
			Automorf1.ChiudiFormMessage()
			Application.DoEvents()
			Beep()
			
			ImageDpiMisMatchMsgLoc = "WARNING: THE CALIBRATION IMAGES MUST HAVE THE SAME RESOLUTION (DPI)."
			ImageDpiMisMatchMsg2Loc = "THE RESOLUTION OF THE LOADED " & UCase(Direzione2Loc) & " CALIBRATION IMAGE IS " & Str(RisoluzioneXImmagineCalibrazioneLoc) & " dpi, WHEREAS"
			ImageDpiMisMatchMsg3Loc = "THE RESOLUTION OF THE " & UCase(Direzione3Loc) & " CALIBRATION IMAGE WAS " & Str(RisoluzioneYImmagineCalibrazioneLoc) & " dpi."
			ImageDpiMisMatchMsg4Loc = "THEREFORE, " & UCase(Direzione3Loc) & " CALIBRATION WILL BE CLEARED"
			Automorf1.MsgFormMessage = ImageDpiMisMatchMsgLoc & vbLf & ImageDpiMisMatchMsg2Loc & vbLf & ImageDpiMisMatchMsg3Loc & vbLf & ImageDpiMisMatchMsg4Loc
			Automorf1.ButtonsFormMessage = 1 + 128
			Automorf1.ApriFormMessage(1)
			
			' Clears the stored axis that disagrees with the new image. A vertical load (2) clears
			' the slot's X pixel value, width and horizontal resolution; a horizontal load clears
			' the Y values. The resolution goes back to -96, so the slot reads as not set
			' everywhere.
			Select Case IndiceLoc
			'Azzera solo la calibrazione precedente della direzione cambiata
				Case 1
					If DirezioneLoc = 2 Then
						Automorf1.PixelXCal1 = 0
						Automorf1.ImageWidthCalibration(IndiceLoc) = 0
						Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
					Else
						Automorf1.PixelYCal1 = 0
						Automorf1.ImageHeightCalibration(IndiceLoc) = 0
						Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
					End If
				Case 2
					If DirezioneLoc = 2 Then
						Automorf1.PixelXCal2 = 0
						Automorf1.ImageWidthCalibration(IndiceLoc) = 0
						Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
					Else
						Automorf1.PixelYCal2 = 0
						Automorf1.ImageHeightCalibration(IndiceLoc) = 0
						Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
					End If
				Case 3
					If DirezioneLoc = 2 Then
						Automorf1.PixelXCal3 = 0
						Automorf1.ImageWidthCalibration(IndiceLoc) = 0
						Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
					Else
						Automorf1.PixelYCal3 = 0
						Automorf1.ImageHeightCalibration(IndiceLoc) = 0
						Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
					End If
				Case 4
					If DirezioneLoc = 2 Then
						Automorf1.PixelXCal4 = 0
						Automorf1.ImageWidthCalibration(IndiceLoc) = 0
						Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
					Else
						Automorf1.PixelYCal4 = 0
						Automorf1.ImageHeightCalibration(IndiceLoc) = 0
						Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
					End If
				Case 5
					If DirezioneLoc = 2 Then
						Automorf1.PixelXCal5 = 0
						Automorf1.ImageWidthCalibration(IndiceLoc) = 0
						Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
					Else
						Automorf1.PixelYCal5 = 0
						Automorf1.ImageHeightCalibration(IndiceLoc) = 0
						Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
					End If
				Case 6
					If DirezioneLoc = 2 Then
						Automorf1.PixelXCal6 = 0
						Automorf1.ImageWidthCalibration(IndiceLoc) = 0
						Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
					Else
						Automorf1.PixelYCal6 = 0
						Automorf1.ImageHeightCalibration(IndiceLoc) = 0
						Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
					End If
			End Select
			
			'Aggiorna il menu magnification
			UpdateMagnificationMenusFormCalibration()
			
			' Menus and flags are refreshed before SalvaCalibrazione saves the cleared slot. The
			' image just loaded is never shown, and the function returns 1.
			SetMenuFlags()
			Automorf1.SalvaCalibrazione()
			
			LoadImageFormCalibration = 1
			
			Exit Function
			
		End If
		
		
		'Replica delle routine dell'Automorf originale
		Automorf1.RealWidthImmagine = Automorf1.MyBitmapOutput.Width
		Automorf1.RealHeightImmagine = Automorf1.MyBitmapOutput.Height
		' The picture box shows MyBitmapOutput itself, and the clone below keeps a separate
		' untouched copy.
		PictureBox1.Image = Automorf1.MyBitmapOutput
		
		'****BUG FIX (19-04-2014)
		'Copia la bitmap iniziale in quella pulita
		'Senza questo comando, tracciando una linea, si legge male più linee
		'contemporaneamente
		Automorf1.MyBitmapOutputClear = Automorf1.MyBitmapOutput.Clone() 'Utilizzo della funzione clone()
		
		PictureBox1.Visible = True
		PictureBox1.Left = 8
		PictureBox1.Top = 8
		PictureBox1.Width = Automorf1.RealWidthImmagine
		PictureBox1.Height = Automorf1.RealHeightImmagine
		PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
		PictureBox1.Visible = True
		
		Application.DoEvents()
		Me.Top = 0
		Me.Left = 0
		' The form fits the image plus margins: a 640 x 480 image gives 8 + 640 + 16 = 664 by 8 +
		' 480 + 55 = 543.
		Me.Width = 8 + PictureBox1.Width + 16
		Me.Height = 8 + PictureBox1.Height + 55
		' The four limits are set to the image bounds: top 0, bottom the image height, right the
		' image width.
		Automorf1.PosBarraAlta = 0
		Automorf1.PosBarraBassa = Automorf1.MyBitmapOutput.Height
		Automorf1.PosBarraDestra = 0
		Automorf1.PosBarraDestra = Automorf1.MyBitmapOutput.Width
		Automorf1.TitoloImmagine = NomeImmagineLoc & "  (MAGNIFICATION = " & Automorf1.TextIngrandimento & ")"
		MyBase.Text = Automorf1.TitoloImmagine
		
		'Inizializza gli Scroll Bar
		InizializzaScrollImmagineFormCalibration(Automorf1.RealWidthImmagine, Automorf1.RealHeightImmagine)
		Me.Cursor = Cursors.Default
		
		'Aggiunto il giorno 2 Giugno 2006 (INIZIO)
		Automorf1.ChiudiFormMessage()
		Application.DoEvents()
		'Aggiunto il giorno 2 Giugno 2006 (FINE)
		
		LoadImageFormCalibration = 0
		Exit Function
		
' Any runtime error after On Error, such as Image.FromFile failing on an unreadable file, arrives
' here and shows a generic load error.
GestioneErrori: 
		Automorf1.MsgFormMessage = "LOAD IMAGE ERROR"
		Automorf1.ButtonsFormMessage = 1
		Automorf1.ApriFormMessage(1)
		End
		
	End Function
	
	''' <summary>
	''' Each slot's activate menu item passes its slot number to AttivaMenu, and the matching label
	''' click calls these handlers directly.
	''' </summary>
	Private Sub PrimoMenuAttiva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrimoMenuAttiva.Click
		AttivaMenu(1)
	End Sub
	
	Private Sub SecondoMenuAttiva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondoMenuAttiva.Click
		AttivaMenu(2)
	End Sub
	
	Private Sub TerzoMenuAttiva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerzoMenuAttiva.Click
		AttivaMenu(3)
	End Sub
	
End Class
