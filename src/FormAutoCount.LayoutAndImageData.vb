' Lays out the auto-count form's left and right control panels and its main image box according to
' Automorf1.FlagAnalysisType, where 0 shows "AUTO ON" and 1 shows "MANUAL ON". It also keeps two
' in-form snapshots of the colour-threshold settings, one per mode, which are copied out of
' Automorf1 and back so each mode can get its last values again. Button8_Click drives the main
' flow: it hides the image and calls AttivaSelezioneAOI, which runs the modal AOI dialog and saves
' the image data. It then restores the snapshot for the current mode, sizes the image and either
' applies the threshold or counts areas. VerificaEsistenzaFileImageData either loads an existing
' image-data file or builds default settings and writes them. Shared state lives mostly in
' Automorf1, plus form flags such as IngrandimentoOn and FlagStopDisplayAlternatoFormAutocount.
Option Strict Off
Option Explicit On

Partial Public Class FormAutoCount
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Stacks the left-panel boxes from the top down, starting at 7 px. Each Top is the running sum
	''' of the heights above it, so changing one Height moves every box below it. In mode 0
	''' GroupBoxMaskDisplay is hidden and left out of the sum. In mode 1 it is inserted between
	''' FrameColor and FrameBianco. Any other FlagAnalysisType value leaves the label and the layout
	''' unchanged.
	''' </summary>
	Private Sub RiposizionaGroupBoxSinistra()
		
		Select Case Automorf1.FlagAnalysisType
			Case 0
				' barra comando: on
				LabelAnalisiAttiva.Text = "AUTO ON"
				LabelAnalisiAttiva.BackColor = Automorf1.MyColoreGialloChiaro
				LabelAnalisiAttiva.ForeColor = Color.Black
				
				' nasconde pulsanti in GroupBoxRettangoli!
				ButtonAreaWindows.Visible = False
				Button4.Visible = False
				' elimina latenza!
				Button14.Top = 157
				' aggiusta GroupBoxGLHelp
				FrameColor.Height = 184
				' start automatico on
				GroupBoxMaskDisplay.Visible = False
				' 7 + 86 + 7 + 8 = 108, so in mode 0 FrameColor starts at 115 and FrameBianco at
				' 115 + 184 = 299.
				GroupBoxBackFordward.Height = 7 + 86 + 7 + 8
				GroupBoxBackFordward.Top = 7
				' These Top sums read the heights assigned just above, so the Height assignments
				' must stay before them.
				FrameColor.Top = 7 + GroupBoxBackFordward.Height
				FrameBianco.Top = 7 + GroupBoxBackFordward.Height + FrameColor.Height
				GroupBoxAOI.Top = 7 + GroupBoxBackFordward.Height + FrameColor.Height + FrameBianco.Height
				GroupBoxGLHelp.Top = 7 + GroupBoxBackFordward.Height + FrameColor.Height + FrameBianco.Height + GroupBoxAOI.Height
		
			Case 1
				LabelAnalisiAttiva.Text = "MANUAL ON"
				LabelAnalisiAttiva.BackColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
				LabelAnalisiAttiva.ForeColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
				
				' mostra pulsanti in GroupBoxRettangoli!
				ButtonAreaWindows.Visible = True
				Button4.Visible = True
				' In manual mode Button4 takes the 157 slot and Button14 moves down to 182.
				' FrameColor is 28 px taller than in mode 0 to make room.
				Button4.Top = 157
				Button14.Top = 182
				FrameColor.Height = 212
				GroupBoxMaskDisplay.Visible = True
				GroupBoxBackFordward.Height = 133
				GroupBoxBackFordward.Top = 7
				FrameColor.Top = 7 + GroupBoxBackFordward.Height
				' With GroupBoxBackFordward at 133, FrameColor starts at 140 and
				' GroupBoxMaskDisplay at 140 + 212 = 352.
				GroupBoxMaskDisplay.Top = 7 + GroupBoxBackFordward.Height + FrameColor.Height
				FrameBianco.Top = 7 + GroupBoxBackFordward.Height + FrameColor.Height + GroupBoxMaskDisplay.Height
				GroupBoxAOI.Top = 7 + GroupBoxBackFordward.Height + FrameColor.Height + GroupBoxMaskDisplay.Height + FrameBianco.Height
				GroupBoxGLHelp.Top = 7 + GroupBoxBackFordward.Height + FrameColor.Height + GroupBoxMaskDisplay.Height + FrameBianco.Height + GroupBoxAOI.Height
		End Select
		
	End Sub
	
	''' <summary>
	''' Sets GroupBoxNumeroArea's height by mode, then stacks GroupBoxTuning and GroupBoxRettangoli
	''' below it with a 5 px top and 4 px gaps. In mode 0: Tuning top = 5 + 354 + 4 = 363,
	''' Rettangoli top = 363 + 128 + 4 = 495. Any other mode value keeps NumeroArea's previous
	''' height but still restacks the other two boxes.
	''' </summary>
	Private Sub RiposizionaGroupBoxDestra()
		
		Select Case Automorf1.FlagAnalysisType
			Case 0
				GroupBoxNumeroArea.Height = 354
			Case 1
				GroupBoxNumeroArea.Height = 394
		End Select
		GroupBoxTuning.Height = 128
		GroupBoxTuning.Top = 5 + GroupBoxNumeroArea.Height + 4
		GroupBoxRettangoli.Height = 177
		GroupBoxRettangoli.Top = 5 + GroupBoxNumeroArea.Height + 4 + GroupBoxTuning.Height + 4
		
		' pulisce scroll bar
		If Automorf1.FlagTestImageFile = True Then ModificaMenueCancellaFramesLaterali()
		
		' DoEvents lets pending paints run so the new layout shows before the caller goes on; it
		' can also dispatch queued user input.
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	''' <summary>
	''' Mode 0 shows the image at its native size at the origin, and a scroll check decides whether
	''' the scroll controls appear. Mode 1 stretches the image to fit the client area, less two
	''' FrameLabels widths, keeping its aspect ratio and centring it. Any other value skips sizing
	''' but still refreshes the labels.
	''' </summary>
	Private Sub ImpostaDimensioniImmagine(ByVal FlagDimensioneImmagine As Integer)
		Dim W As Integer
		Dim U As Integer
		Dim P As Double
		Dim RR As Integer
		Dim TT As Integer
		Dim fHeight As Integer
		Dim fWidth As Integer
		Dim SpLarghezzaLaterale As Integer
		Dim WidthObj As Integer
		Dim HeightObj As Integer
		
		W = Automorf1.LarghezzaImmaginePrincipale
		U = Automorf1.AltezzaImmaginePrincipale
		
		' The area available for the fitted image is the client width minus two FrameLabels
		' widths; the full client height is used.
		SpLarghezzaLaterale = Me.FrameLabels.Width * 2
		fHeight = Me.ClientSize.Height
		fWidth = Me.ClientSize.Width - SpLarghezzaLaterale
		
		Select Case FlagDimensioneImmagine
			Case 0      ' x 0 fattore proporzionamento
				ImmagineFormAutoCount.SizeMode = PictureBoxSizeMode.Normal
				ImmagineFormAutoCount.Width = W
				ImmagineFormAutoCount.Height = U
				ImmagineFormAutoCount.Left = 0
				ImmagineFormAutoCount.Top = 0
				' serve per far comparire le scroll-bar
				If Automorf1.SetScrollVisibility(Automorf1.LarghezzaSchermoGlobale - SpLarghezzaLaterale, Automorf1.AltezzaSchermoGlobale, W, U) = 0 Then
					HScroll1.Visible = False
					VScroll1.Visible = False
					Command9.Visible = False
				Else
					HScroll1.Visible = True
					VScroll1.Visible = True
					Command9.Visible = True
				End If
			Case 1       ' x 1 fattore proporzionamento
				ImmagineFormAutoCount.SizeMode = PictureBoxSizeMode.StretchImage
				VScroll1.Visible = False
				HScroll1.Visible = False
				Command9.Visible = False
				WidthObj = W
				HeightObj = U
				
				' The fit has four cases. If the image fits, it is kept at its size. If one side
				' overflows, that side is pinned to the available size and the other is scaled by
				' the aspect ratio. Example: fWidth 800, fHeight 600, W 1600, U 900. Both sides
				' overflow, and 1600*600 = 960000 >= 900*800 = 720000, so the width is pinned: RR
				' = 800, P = 0.5625, TT = 450.
				If U <= fHeight And W <= fWidth Then
					TT = HeightObj
					RR = WidthObj
				ElseIf U <= fHeight And W > fWidth Then
					P = U / W
					RR = fWidth
					' Assigning the Double product to an Integer rounds to the nearest value, with
					' ties to even, because Option Strict is Off.
					TT = RR * P
				ElseIf U > fHeight And W <= fWidth Then
					P = W / U
					TT = fHeight
					RR = TT * P
				ElseIf U > fHeight And W > fWidth Then
					' When both sides overflow, the side that overflows by the larger ratio is
					' pinned: width when W / fWidth is at least U / fHeight, else height.
					If CDbl(W) * fHeight >= CDbl(U) * fWidth Then
						P = U / W
						RR = fWidth
						TT = RR * P
					Else
						P = W / U
						TT = fHeight
						RR = TT * P
					End If
				End If
				
				ImmagineFormAutoCount.Width = RR
				ImmagineFormAutoCount.Height = TT
				
				' Centring uses a Double half-gap that is rounded on assignment. In the example
				' above, Top = (600 - 450) / 2 = 75 and Left = 0.
				If RR < fWidth Then
					ImmagineFormAutoCount.Left = (fWidth - RR) / 2
				Else
					ImmagineFormAutoCount.Left = 0
				End If
				If TT < fHeight Then
					ImmagineFormAutoCount.Top = (fHeight - TT) / 2
				Else
					ImmagineFormAutoCount.Top = 0
				End If
				
		End Select
		
		' The labels are refreshed for either mode once sizing is done.
		SetLabelsAnalysisType()
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	''' <summary>
	''' Re-reads the form's bitmap, then stores the original matrices at the form image's
	''' dimensions. The same two calls appear in the missing-file branch of
	''' VerificaEsistenzaFileImageData.
	''' </summary>
	Private Sub RicaricaDatiBaseImmagine()
		
		' ripristina
		Automorf1.ReadBMPFormAutoCount()
		Automorf1.SalvaInMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
		
	End Sub
	
	''' <summary>
	''' Copies the current Automorf1 threshold and white-balance settings into the Auto (0) or
	''' Manual (1) snapshot fields; RipristinaImageData does the reverse. Both HueExclusion slots
	''' receive the same HueMinSetup/HueMaxSetup pair. Any other argument copies nothing.
	''' </summary>
	Private Sub MemorizzaImageData(ByVal TipoAnalisiLoc As Integer)
		
		Select Case TipoAnalisiLoc
			Case 0 ' MEMO AUTO
				
				MemoAutoContaSelezioniColori = Automorf1.ContaSelezioniColori
				
				MemoAutoCorrezioneBiancoRed = Automorf1.CorrezioneBiancoRed
				MemoAutoCorrezioneBiancoGreen = Automorf1.CorrezioneBiancoGreen
				MemoAutoCorrezioneBiancoBlue = Automorf1.CorrezioneBiancoBlue
				
				MemoAutoRangeSelezionePositivaRed = Automorf1.RangeSelezionePositivaRed
				MemoAutoRangeSelezionePositivaGreen = Automorf1.RangeSelezionePositivaGreen
				MemoAutoRangeSelezionePositivaBlue = Automorf1.RangeSelezionePositivaBlue
				
				MemoAutoFlagCromogeno = Automorf1.FlagCromogeno
				
				MemoAutoFlagAnalysisType = Automorf1.FlagAnalysisType
				
				MemoAutoHueExclusionMin0 = Automorf1.HueMinSetup
				MemoAutoHueExclusionMax0 = Automorf1.HueMaxSetup
				MemoAutoHueExclusionMin1 = Automorf1.HueMinSetup
				MemoAutoHueExclusionMax1 = Automorf1.HueMaxSetup
				
				MemoAutoSatMinSetup = Automorf1.SatMinSetup
				MemoAutoSatMaxSetup = Automorf1.SatMaxSetup
				
				MemoAutoLitMinSetup = Automorf1.LitMinSetup
				MemoAutoLitMaxSetup = Automorf1.LitMaxSetup
				
				MemoAutoCutOffRGBSum = Automorf1.CutOffRGBSum
				
			Case 1 ' MEMO MANUAL
				
				MemoManualContaSelezioniColori = Automorf1.ContaSelezioniColori
				
				MemoManualCorrezioneBiancoRed = Automorf1.CorrezioneBiancoRed
				MemoManualCorrezioneBiancoGreen = Automorf1.CorrezioneBiancoGreen
				MemoManualCorrezioneBiancoBlue = Automorf1.CorrezioneBiancoBlue
				
				MemoManualRangeSelezionePositivaRed = Automorf1.RangeSelezionePositivaRed
				MemoManualRangeSelezionePositivaGreen = Automorf1.RangeSelezionePositivaGreen
				MemoManualRangeSelezionePositivaBlue = Automorf1.RangeSelezionePositivaBlue
				
				MemoManualFlagCromogeno = Automorf1.FlagCromogeno
				
				MemoManualFlagAnalysisType = Automorf1.FlagAnalysisType
				
				MemoManualHueExclusionMin0 = Automorf1.HueMinSetup
				MemoManualHueExclusionMax0 = Automorf1.HueMaxSetup
				MemoManualHueExclusionMin1 = Automorf1.HueMinSetup
				MemoManualHueExclusionMax1 = Automorf1.HueMaxSetup
				
				MemoManualSatMinSetup = Automorf1.SatMinSetup
				MemoManualSatMaxSetup = Automorf1.SatMaxSetup
				
				MemoManualLitMinSetup = Automorf1.LitMinSetup
				MemoManualLitMaxSetup = Automorf1.LitMaxSetup
				
				MemoManualCutOffRGBSum = Automorf1.CutOffRGBSum
				
		End Select
		
	End Sub
	
	''' <summary>
	''' Writes a snapshot back into Automorf1, including FlagAnalysisType, so restoring can also
	''' switch the mode. HueMinSetup and HueMaxSetup are each assigned twice, and the slot-1 values
	''' are the ones that remain.
	''' </summary>
	Private Sub RipristinaImageData(ByVal TipoAnalisiLoc As Integer)
		
		Select Case TipoAnalisiLoc
			Case 0 ' LEGGI MEMO AUTO
				
				Automorf1.ContaSelezioniColori = MemoAutoContaSelezioniColori
				
				Automorf1.CorrezioneBiancoRed = MemoAutoCorrezioneBiancoRed
				Automorf1.CorrezioneBiancoGreen = MemoAutoCorrezioneBiancoGreen
				Automorf1.CorrezioneBiancoBlue = MemoAutoCorrezioneBiancoBlue
				
				Automorf1.RangeSelezionePositivaRed = MemoAutoRangeSelezionePositivaRed
				Automorf1.RangeSelezionePositivaGreen = MemoAutoRangeSelezionePositivaGreen
				Automorf1.RangeSelezionePositivaBlue = MemoAutoRangeSelezionePositivaBlue
				
				Automorf1.FlagCromogeno = MemoAutoFlagCromogeno
				
				Automorf1.FlagAnalysisType = MemoAutoFlagAnalysisType
				
				Automorf1.HueMinSetup = MemoAutoHueExclusionMin0
				Automorf1.HueMaxSetup = MemoAutoHueExclusionMax0
				Automorf1.HueMinSetup = MemoAutoHueExclusionMin1
				Automorf1.HueMaxSetup = MemoAutoHueExclusionMax1
				
				Automorf1.SatMinSetup = MemoAutoSatMinSetup
				Automorf1.SatMaxSetup = MemoAutoSatMaxSetup
				
				Automorf1.LitMinSetup = MemoAutoLitMinSetup
				Automorf1.LitMaxSetup = MemoAutoLitMaxSetup
				
				Automorf1.CutOffRGBSum = MemoAutoCutOffRGBSum
				
			Case 1 ' LEGGI MEMO MANUAL
				
				Automorf1.ContaSelezioniColori = MemoManualContaSelezioniColori
				
				Automorf1.CorrezioneBiancoRed = MemoManualCorrezioneBiancoRed
				Automorf1.CorrezioneBiancoGreen = MemoManualCorrezioneBiancoGreen
				Automorf1.CorrezioneBiancoBlue = MemoManualCorrezioneBiancoBlue
				
				Automorf1.RangeSelezionePositivaRed = MemoManualRangeSelezionePositivaRed
				Automorf1.RangeSelezionePositivaGreen = MemoManualRangeSelezionePositivaGreen
				Automorf1.RangeSelezionePositivaBlue = MemoManualRangeSelezionePositivaBlue
				
				Automorf1.FlagCromogeno = MemoManualFlagCromogeno
				
				Automorf1.FlagAnalysisType = MemoManualFlagAnalysisType
				
				Automorf1.HueMinSetup = MemoManualHueExclusionMin0
				Automorf1.HueMaxSetup = MemoManualHueExclusionMax0
				Automorf1.HueMinSetup = MemoManualHueExclusionMin1
				Automorf1.HueMaxSetup = MemoManualHueExclusionMax1
				
				Automorf1.SatMinSetup = MemoManualSatMinSetup
				Automorf1.SatMaxSetup = MemoManualSatMaxSetup
				
				Automorf1.LitMinSetup = MemoManualLitMinSetup
				Automorf1.LitMaxSetup = MemoManualLitMaxSetup
				
				Automorf1.CutOffRGBSum = MemoManualCutOffRGBSum
				
		End Select
		
	End Sub
	
	''' <summary>
	''' Clears both snapshots. The Manual snapshot is set entirely to zero. The Auto snapshot's
	''' counters and flags are zeroed, but its hue, saturation, lightness and RGB-sum fields get
	''' defaults chosen by chromogen. Because Button8_Click restores a snapshot only when its
	''' CutOffRGBSum is nonzero, a cleared Manual snapshot is never applied.
	''' </summary>
	Public Sub AzzeraMemoriaImageData()
		
		' annullo MEMO
		
		' AUTO
		MemoAutoContaSelezioniColori = 0
		MemoAutoCorrezioneBiancoRed = 0
		MemoAutoCorrezioneBiancoGreen = 0
		MemoAutoCorrezioneBiancoBlue = 0
		
		MemoAutoRangeSelezionePositivaRed = 0
		MemoAutoRangeSelezionePositivaGreen = 0
		MemoAutoRangeSelezionePositivaBlue = 0
		
		MemoAutoFlagCromogeno = 0
		
		MemoAutoFlagAnalysisType = 0
		
		' attenzione: default tarature!
		Select Case Automorf1.FlagCromogeno
			Case 0 ' marrone
				MemoAutoHueExclusionMin0 = Automorf1.HueMinBrownDefaultA
				MemoAutoHueExclusionMax0 = Automorf1.HueMaxBrownDefaultA
				MemoAutoHueExclusionMin1 = Automorf1.HueMinBrownDefaultA
				MemoAutoHueExclusionMax1 = Automorf1.HueMaxBrownDefaultA
				
				MemoAutoSatMinSetup = Automorf1.SatMinBrownDefaultA
				MemoAutoSatMaxSetup = Automorf1.SatMaxBrownDefaultA
				
				MemoAutoLitMinSetup = Automorf1.LitMinBrownDefaultA
				MemoAutoLitMaxSetup = Automorf1.LitMaxBrownDefaultA
				
				MemoAutoCutOffRGBSum = Automorf1.RGBSumBrownDefaultA
				
			Case 1 ' rosso
				MemoAutoHueExclusionMin0 = Automorf1.HueMinRedA
				MemoAutoHueExclusionMax0 = Automorf1.HueMaxRedA
				MemoAutoHueExclusionMin1 = Automorf1.HueMinRedA
				MemoAutoHueExclusionMax1 = Automorf1.HueMaxRedA
				
				MemoAutoSatMinSetup = Automorf1.SatMinRedA
				MemoAutoSatMaxSetup = Automorf1.SatMaxRedA
				
				MemoAutoLitMinSetup = Automorf1.LitMinRedA
				MemoAutoLitMaxSetup = Automorf1.LitMaxRedA
				
				MemoAutoCutOffRGBSum = Automorf1.RGBSumRedA
				
			Case 2 ' marronerosso
				MemoAutoHueExclusionMin0 = Automorf1.HueMinBrownNewA
				MemoAutoHueExclusionMax0 = Automorf1.HueMaxBrownNewA
				MemoAutoHueExclusionMin1 = Automorf1.HueMinBrownNewA
				MemoAutoHueExclusionMax1 = Automorf1.HueMaxBrownNewA
				
				MemoAutoSatMinSetup = Automorf1.SatMinBrownNewA
				MemoAutoSatMaxSetup = Automorf1.SatMaxBrownNewA
				
				MemoAutoLitMinSetup = Automorf1.LitMinBrownNewA
				MemoAutoLitMaxSetup = Automorf1.LitMaxBrownNewA
				
				MemoAutoCutOffRGBSum = Automorf1.RGBSumBrownNewA
				
		End Select
		
		' MANUAL
		MemoManualContaSelezioniColori = 0
		MemoManualCorrezioneBiancoRed = 0
		MemoManualCorrezioneBiancoGreen = 0
		MemoManualCorrezioneBiancoBlue = 0
		
		MemoManualRangeSelezionePositivaRed = 0
		MemoManualRangeSelezionePositivaGreen = 0
		MemoManualRangeSelezionePositivaBlue = 0
		
		MemoManualFlagCromogeno = 0
		
		MemoManualFlagAnalysisType = 0
		
		MemoManualHueExclusionMin0 = 0
		MemoManualHueExclusionMax0 = 0
		MemoManualHueExclusionMin1 = 0
		MemoManualHueExclusionMax1 = 0
		
		MemoManualSatMinSetup = 0
		MemoManualSatMaxSetup = 0
		
		MemoManualLitMinSetup = 0
		MemoManualLitMaxSetup = 0
		
		MemoManualCutOffRGBSum = 0
		
	End Sub
	
	'-----------------------------------------------------------------------------
	
	Private Sub MenuItem40_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItemPuntoInterrogativo.Click
		' With no colour selections, it shows a short two-step instruction with ButtonsFormMessage
		' 1 and returns. Otherwise it shows the justified help lines with ButtonsFormMessage 255.
		Dim k As Integer
		Dim MyArray() As String
		Dim f As String
		Dim sTmp As String
		
		If Automorf1.ContaSelezioniColori = 0 Then
			sTmp = "1) CLICK " & Automorf1.ApreComando & "AOI " & Automorf1.Freccia & " Set" & Automorf1.ChiudeComando & " TO REMOVE ARTIFACTS FROM IMAGE."
			sTmp = sTmp & vbLf & vbLf & "2) CLICK ON THE IMAGE WITH THE RIGHT MOUSE BUTTON TO SET MANUAL LAYER MASKS."
			
			Automorf1.MsgFormMessage = sTmp
			Automorf1.ButtonsFormMessage = 1
			Automorf1.ApriFormMessage(1)
			Exit Sub
		End If
		
		MyArray = DRABEMEX.AutomorfHelpLabels.FORMAUTOCOUNT_TIPS_HELP()
		
		f = vbCrLf
		Automorf1.MyCommonJustifyHelpText(MyArray)
		
		Automorf1.MsgFormMessage = ""
		' The loop starts at index 1, so MyArray(0) is never shown. Each line is followed by CRLF,
		' including the last one.
		For k = 1 To UBound(MyArray)
			Automorf1.MsgFormMessage = Automorf1.MsgFormMessage & MyArray(k) & f
		Next k
		Automorf1.ButtonsFormMessage = 255
		Automorf1.ApriFormMessage(1)
	End Sub
	
	'----------------------------------------------------------------
	
	Private Sub MenuItem47_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItemShowTuningAutoCount.Click
		
		If MenuItemShowTuningAutoCount.Checked = False Then
			MenuItemShowTuningAutoCount.Checked = True
		Else
			MenuItemShowTuningAutoCount.Checked = False
		End If
		
		' The same flag is also set at the end of AttivaSelezioneAOI.
		FlagStopDisplayAlternatoFormAutocount = True
		
		SogliaOn()
		
		ImmagineFormAutoCount.Image = Automorf1.BitmapConSoglia
		
		If MenuItemShowTuningAutoCount.Checked = False Then ' tasforma a false!
			GroupBoxTuning.Enabled = False
			Label12.Enabled = False
			Label27.Enabled = False
			
			Label9.Enabled = False
			Label15.Enabled = False
			
			Label23.Enabled = False
			Label25.Enabled = False
		Else ' trasforma a true!
			GroupBoxTuning.Enabled = True
			Label12.Enabled = True
			Label27.Enabled = True
			
			Label9.Enabled = True
			Label15.Enabled = True
			
			Label23.Enabled = True
			Label25.Enabled = True
		End If
		
		ImmagineFormAutoCount.Focus()
	End Sub
	
	
	'------------------------------------------------------------------------------------
	
	Private Function VerificaEsistenzaFileImageData() As Boolean
		
		If Automorf1.FileExists(Automorf1.NomeFileImageData) = True Then
			
			' lettura file completo
			Automorf1.LoadImageData(0)
			
			' carica automaticamente la TipoAOI
			Automorf1.FlagTipoAOI = Automorf1.FlagTipoAOIAttiva
			' The setup is saved with the active AOI type between the two LoadImageData calls, so
			' part 1 is read after the setup is updated.
			Automorf1.SalvaSetup()
			
			' ripristina layer, tipo analisi, AOI
			Automorf1.LoadImageData(1)
			
			VerificaEsistenzaFileImageData = True
			
		Else
			
			' crea setup e imposta default settings
			Select Case Automorf1.FlagAnalysisType
				Case 0
					' ripristina
					Automorf1.ReadBMPFormAutoCount()
					Automorf1.SalvaInMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
					
					Automorf1.CaricaSetup()
					' default!
					Call AutoBianco() ' auto e non sovrascrive scroll bar!
					
					' benedette variabili globali!
					Automorf1.LightnessMaxBasic = Automorf1.LitMaxSetup
					Automorf1.HueMinBasic = Automorf1.HueMinSetup
					Automorf1.HueMaxBasic = Automorf1.HueMaxSetup
					Automorf1.SaturationMaxBasic = Automorf1.SatMaxSetup
					Automorf1.RGBSumBasic = Automorf1.CutOffRGBSum
					
					Automorf1.SaveImageData(0)
					Automorf1.SaveImageData(1)
					
				Case 1
					Automorf1.FlagPresenzaDatiBilanciamentoBianco = False
					Automorf1.CorrezioneBiancoRed = -1 ' per forzare backcolor su correzione a bianco non definita (grigio)
					Automorf1.CorrezioneBiancoGreen = -1 ' per forzare backcolor su correzione a bianco non definita (grigio)
					Automorf1.CorrezioneBiancoBlue = -1 ' per forzare backcolor su correzione a bianco non definita (grigio)
					Automorf1.RedBiancoManuale = -1
					Automorf1.GreenBiancoManuale = -1
					Automorf1.BlueBiancoManuale = -1
					' In manual mode the colour threshold is resized before the bitmap is re-read
					' and the setup is loaded.
					RidimensionaSogliaColore() ' ok
					' ripristina
					Automorf1.ReadBMPFormAutoCount()
					Automorf1.SalvaInMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
					
					Automorf1.CaricaSetup()
					
					Automorf1.SaveImageData(0)
					Automorf1.SaveImageData(1)
					
					' ColorAttivo is set only in the manual branch, and to 1 here; Button8_Click
					' sets it to 0 in manual mode.
					Automorf1.ColorAttivo = 1
					' niente scroll bar!
			End Select
			
			VerificaEsistenzaFileImageData = False
			
		End If
		
	End Function
	
	'-------------------------------------------
	
	Private Sub AttivaSelezioneAOI()
		Dim sForm As System.Windows.Forms.Form
		
		If Automorf1.FileExists(Automorf1.NomeFileImageData) = False Then
			Automorf1.InizializzaFileImageData()
		End If
		
		' lettura dati fissi solo del file image data
		Automorf1.LoadImageData(0)
		
		Me.Visible = False
		' A form shown with ShowDialog is not disposed when it closes, so it is disposed
		' explicitly once the dialog returns.
		sForm = New FormAOI()
		sForm.ShowDialog()
		sForm.Dispose()
		Me.Visible = True
		
		' salva dati AOI
		Automorf1.FlagJumpLetturaParteInizialeFile = True
		Automorf1.SaveImageData(0)
		Automorf1.FlagJumpLetturaParteInizialeFile = False
		Automorf1.SaveImageData(1)
		
		BitmapAOI = CaricaBitmapImmagineFormAutocount(Automorf1.NomeImmagineContatoreAutomatico)
		
		OperazioniFinaliAutocount(1, BitmapAOI)
		ImmagineFormAutoCount.Image = BitmapAOI
		
		Automorf1.ContatorePuntiNellaLinea = 0
		' Trim removes the leading space that Str adds to non-negative numbers.
		Label4.Text = Trim(Str(Automorf1.ContaAOI))
		Label16.Text = Trim(Str(Automorf1.ContaSelezioniColori))
		
		' reset autoset color selection
		Button8.Text = "Set"
		Button8.BackColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
		Button8.ForeColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
		
		If Automorf1.ContaAOI = 0 Then
			Button9.Enabled = False
		Else
			Button9.Enabled = True
		End If
		
		FlagStopDisplayAlternatoFormAutocount = True
		
	End Sub
	
	'-----------------------------------------------------------------
	
	Private Sub Button8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button8.Click
		
		' The button beeps and does nothing while the zoom windows are open or while white balance
		' from the image is running.
		If IngrandimentoOn = True Then
			Call Beep()
			Exit Sub
		End If
		
		If FlagBilanciamentoBiancoDaImmagineInCorso = True Then
			Call Beep()
			Exit Sub
		End If
		
		If IngrandimentoOn = True Then
			Call Beep()
			Exit Sub
		End If
		
		' doppia linea di codice
		ImmagineFormAutoCount.Visible = False
		System.Windows.Forms.Application.DoEvents()
		
		' aggiorna valori winimage
		Automorf1.UpdateImageDataWinimage(3)
		
		AttivaSelezioneAOI()
		
		' imposta labels per tipo analisi manuale/auto
		If Automorf1.FlagAnalysisType = 1 Then
			SetLabelsAlCambioTipoAnalisi()
			
			' ripristino come ultimi settaggi manual
			' se non c'e' nulla va in out!
			' Ok!
			If MemoManualCutOffRGBSum <> 0 Then
				' This restore runs only when the snapshot's CutOffRGBSum is nonzero, and it also
				' rewrites FlagAnalysisType from the snapshot.
				Call RipristinaImageData(1)
			End If
			
			' aggiorna proporzioni immagine principale
			ImpostaDimensioniImmagine(0)
			
			' all'inizio senza soglia
			Automorf1.LoadImageDataWinimage(3)
			
			' Saves part 1 after the Winimage data is reloaded, so the file holds the manual
			' values that start without a threshold.
			Automorf1.SaveImageData(1)
			
			Automorf1.ColorAttivo = 0
			
			' conta aree trovate
			ConteggiaAreeTrovate(0) ' conta aree senza disegnare
			
		Else
			' ripristino come ultimi settaggi auto
			' se non c'e' nulla va in out!
			' ok!
			If MemoAutoCutOffRGBSum <> 0 Then
				Call RipristinaImageData(0)
			End If
			
			If Automorf1.FlagPresenzaDatiBilanciamentoBianco = False Then
				' White balance runs only when there is no white-balance data yet.
				Call AutoBianco() ' auto ma non sovrascrive la scroll bar!
			End If
			
			' aggiorna proporzioni immagine principale
			ImpostaDimensioniImmagine(1)
			
			' in automatic e' gia' in bianco e soglia!
			
			' metti soglia!
			Call SogliaOn()
			
		End If
		
		ImmagineFormAutoCount.Visible = True
		ImmagineFormAutoCount.Focus()
		
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	''' <summary>
	''' Puts the three display bitmaps into the zoom boxes without changing whether they are
	''' visible; ChiudiFinestreIngrandimento hides them.
	''' </summary>
	Private Sub SettaBitmapIngrandimento()
		
		IngrandimentoBase.Image = Automorf1.DisplayBitmapBase
		IngrandimentoConSoglia.Image = Automorf1.DisplayBitmapConSoglia
		IngrandimentoSenzaSoglia.Image = Automorf1.DisplayBitmapSenzaSoglia
		
	End Sub
	
	
	Private Sub ChiudiFinestreIngrandimento()
		
		' Clearing IngrandimentoOn unblocks Button8_Click.
		IngrandimentoOn = False
		
		IngrandimentoBase.Visible = False
		IngrandimentoConSoglia.Visible = False
		IngrandimentoSenzaSoglia.Visible = False
		ButtonCloseWindow.Visible = False 'entrambi
		ButtonOKWindow.Visible = False
		
		' FlagActiveReview is cleared together with closing the zoom boxes.
		Automorf1.FlagActiveReview = False
		
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	
	''' <summary>
	''' Used for a test image file. It disables the minimize box, hides the analysis menu items and
	''' the help item, and hides both side frames. It then hides the scroll controls through
	''' CancellaBarreScroll.
	''' </summary>
	Public Sub ModificaMenueCancellaFramesLaterali()
		
		Me.MinimizeBox = False
		MenuItemNextCase.Visible = False
		MenuItemAOIAutoCount.Visible = False
		MenuItemShowTuningAutoCount.Visible = False
		MenuItemLightningAutoCount.Visible = False
		MenuItemAOIAutoCount.Visible = False
		MenuItemShowTuningAutoCount.Visible = False
		MenuItemColorMaskAutoCount.Visible = False
		MenuItemMaskTuningAAutoCount.Visible = False
		MenuItemMaskTuningBAutoCount.Visible = False
		MenuItemAreaControlSignalAutoCount.Visible = False
		MenuItemSizeColorSelectionAutoCount.Visible = False
		MenuItemSizeWindowZoomAutoCount.Visible = False
		
		MenuItem20.Visible = False
		MenuItem26.Visible = False
		MenuItem27.Visible = False
		
		MenuItemPuntoInterrogativo.Visible = False
		
		' pulisce scroll bar
		FrameLabels.Visible = False
		FrameComandi.Visible = False
		CancellaBarreScroll()
		
	End Sub
	
	''' <summary>
	''' Hides the same three scroll controls that ImpostaDimensioniImmagine shows or hides in mode
	''' 0.
	''' </summary>
	Public Sub CancellaBarreScroll()
		' cancella scroll bar
		HScroll1.Visible = False
		VScroll1.Visible = False
		Command9.Visible = False
	End Sub
	
End Class
