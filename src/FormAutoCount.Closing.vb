' Closing and menu handling for the automatic counting form. UscitaFormAutocount is the single
' exit routine: menu handlers pass an exit kind, and it saves or discards the per-image data file,
' resets the shared program state, disposes every working bitmap and closes the form. The other
' handlers edit shared setup globals, such as the AOI type, the default cell area and the RGB
' selection ranges, and persist them through SalvaSetup and SaveImageData. The mask buttons show
' the thresholded or unthresholded bitmaps built by SogliaOn.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Public Class FormAutoCount
	Inherits System.Windows.Forms.Form
#Region "Metodi - Gestione Form"
	
	''' <summary>
	''' TipoUscita 0 moves to the next case without asking. 1 asks for confirmation and then exits.
	''' 2 also asks for confirmation but first handles changed mask settings, and 3 does the same as
	''' 2 without the initial question. Any other value falls through to the final Exit Sub and does
	''' nothing.
	''' </summary>
	Private Sub UscitaFormAutocount(ByVal TipoUscita As Byte) ' Andare in uscita (o iniziare a chiudere il form) del form
		' One handler covers the whole routine, and its behaviour depends on
		' TempNullReferenceBitmapErrorStato, which is set to 1 only around the dispose blocks.
		On Error GoTo Err_Uscita
		Dim ExitFromMask As Boolean
		Dim TempNullReferenceBitmapErrorStato As Byte
		Dim FlagAOIAzzeranti As Byte
		Dim StringaCheck As Byte
		Dim hFile As Integer
		
		Select Case TipoUscita
			Case 0
				' The current image name is kept before
				' OttieniNomiFileContatoreAutomaticoAutocount recomputes the file names used
				' below.
				NomeFilePrecedenteFormAutocount = NomeImmagineContatoreAutomatico
				OttieniNomiFileContatoreAutomaticoAutocount()
				SaveImageData(0) ' Programma di utilita SaveImageData
				' The second save and the update run only when the image data file exists after
				' the first save.
				If FileExists(NomeFileImageData) Then ' Programma di utilita FileExists
					SaveImageData(1)
					UpdateImageDataWinimage(1) ' Programma di utilita UpdateImageDataWinimage
				End If
				System.Windows.Forms.Application.DoEvents()
				SetWindowPos(Me.Handle.ToInt32, -2, 0, 0, 0, 0, 3)
				SvuotaRidimensionaAOI()
				SvuotaRidimensionaRettangoli()
				RidimensionaSogliaColore()
				ResettaProgramma()
				ImmagineFormAutoCount.Visible = False ' on Mono a late repaint would draw the image disposed below
				' While this flag is 1, any error raised by the Dispose calls is resumed at the
				' next statement, so one missing bitmap does not stop the rest from being freed.
				TempNullReferenceBitmapErrorStato = 1
				ImmagineFormAutoCount.Image.Dispose()
				ImmagineSolaVisualizzazione.Image.Dispose()
				IngrandimentoBase.Image.Dispose()
				IngrandimentoConSoglia.Image.Dispose()
				IngrandimentoSenzaSoglia.Image.Dispose()
				OriginalBitmap.Dispose()
				BitmapConSoglia.Dispose()
				BitmapSenzaSoglia.Dispose()
				BitmapConSoglia.Dispose()
				BitmapConSogliaSenzaBordoRettangoli.Dispose()
				DisplayBitmapBase.Dispose()
				DisplayBitmapConSoglia.Dispose()
				DisplayBitmapSenzaSoglia.Dispose()
				DisplayBitmapVuota.Dispose()
				TempNullReferenceBitmapErrorStato = 0
				System.Windows.Forms.Application.DoEvents()
				' Close comes only after the shared state is reset and the bitmaps are released.
				Me.Close()
				Exit Sub
			Case 1
				MsgFormMessage = "DO YOU WANT TO EXIT?"
				ButtonsFormMessage = 11
				ApriFormMessage(1)
				' A response of 2 abandons the exit and leaves the form and its data untouched.
				If ResponseFormMessage = 2 Then Exit Sub
				ExitFromMask = False
				' ExitFromMask is set only for analysis type 1 with no colour selections.
				' MsgAssenzaSelezioniColore returns True as written, so this path never cancels
				' here.
				If FlagAnalysisType = 1 And ContaSelezioniColori = 0 Then
					If MsgAssenzaSelezioniColore() = False Then Exit Sub
					ExitFromMask = True
				End If
				ButtonsFormMessage = 0
				ApriFormMessage(2)
				System.Windows.Forms.Application.DoEvents()
				OttieniNomiFileContatoreAutomaticoAutocount()
				' Type 0, or type 1 with selections, saves and updates the data. Type 1 with no
				' selections skips saving and may delete the existing file instead.
				Select Case FlagAnalysisType
					Case 0
						SaveImageData(0)
						SaveImageData(1)
						UpdateImageDataWinimage(1)
					Case 1
						If ExitFromMask = False Then
							SaveImageData(0)
							SaveImageData(1)
							UpdateImageDataWinimage(1)
						Else
							If FileExists(NomeFileImageData) Then
								hFile = FreeFile()
								FileOpen(hFile, NomeFileImageData, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
								' Files with a header version below 4 store the reset-AOI flag and
								' check byte right after the common header. Newer files are parsed
								' by LeggiParteInizialeFileImageData.
								If NumeroVersioneCommonHeader < 4 Then
									ReadFileCommonHeader(hFile)
									FileGet(hFile, FlagAOIAzzeranti)
									FileGet(hFile, StringaCheck)
									FileClose(hFile)
								Else
									LeggiParteInizialeFileImageData(hFile, NumeroAOIAzzeranti, PosizioneAOIAzzerante, FreeSpaceString, FlagAOIAzzeranti, StringaCheck)
									FileClose(hFile)
									' From version 4, any NumeroAOIAzzeranti above 0 forces the
									' flag on, so a file holding such AOIs is kept.
									If NumeroAOIAzzeranti > 0 Then FlagAOIAzzeranti = 1
								End If
								' The image data file is deleted only when it carries no
								' AOIAzzeranti, so leaving the mask without colour selections
								' discards an otherwise empty result.
								If FlagAOIAzzeranti = 0 Then Kill(NomeFileImageData)
							End If
						End If
				End Select
				
				System.Windows.Forms.Application.DoEvents()
				SetWindowPos(Me.Handle.ToInt32, -2, 0, 0, 0, 0, 3)
				SvuotaRidimensionaAOI()
				SvuotaRidimensionaRettangoli()
				RidimensionaSogliaColore()
				ResettaProgramma()
				ChiudiFormMessage()
				System.Windows.Forms.Application.DoEvents()
				ImmagineFormAutoCount.Visible = False ' on Mono a late repaint would draw the image disposed below
				TempNullReferenceBitmapErrorStato = 1
				' Unlike case 0, each dispose here is guarded by TrapNullReferenceImage or
				' TrapNullReferenceBitmap, so unset images are skipped rather than relying on
				' Resume Next.
				If TrapNullReferenceImage(ImmagineFormAutoCount.Image) = False Then ImmagineFormAutoCount.Image.Dispose()
				If TrapNullReferenceImage(ImmagineSolaVisualizzazione.Image) = False Then ImmagineSolaVisualizzazione.Image.Dispose()
				If TrapNullReferenceImage(IngrandimentoBase.Image) = False Then IngrandimentoBase.Image.Dispose()
				If TrapNullReferenceImage(IngrandimentoConSoglia.Image) = False Then IngrandimentoConSoglia.Image.Dispose()
				If TrapNullReferenceImage(IngrandimentoSenzaSoglia.Image) = False Then IngrandimentoSenzaSoglia.Image.Dispose()
				If TrapNullReferenceBitmap(OriginalBitmap) = False Then OriginalBitmap.Dispose()
				If TrapNullReferenceBitmap(BitmapConSoglia) = False Then BitmapConSoglia.Dispose()
				If TrapNullReferenceBitmap(BitmapSenzaSoglia) = False Then BitmapSenzaSoglia.Dispose()
				If TrapNullReferenceBitmap(BitmapConSogliaSenzaBordoRettangoli) = False Then BitmapConSogliaSenzaBordoRettangoli.Dispose()
				If TrapNullReferenceBitmap(DisplayBitmapBase) = False Then DisplayBitmapBase.Dispose()
				If TrapNullReferenceBitmap(DisplayBitmapConSoglia) = False Then DisplayBitmapConSoglia.Dispose()
				If TrapNullReferenceBitmap(DisplayBitmapSenzaSoglia) = False Then DisplayBitmapSenzaSoglia.Dispose()
				If TrapNullReferenceBitmap(DisplayBitmapVuota) = False Then DisplayBitmapVuota.Dispose()
				TempNullReferenceBitmapErrorStato = 0
				System.Windows.Forms.Application.DoEvents()
				Me.Close()
				' The flag is raised after Close returns, once teardown has finished.
				FlagElaborazioneTerminata = True
				Exit Sub
				
			Case 2, 3 ' Uscita da una elaborazione totale
				' Only kind 2 asks for confirmation. Kind 3 goes straight to the settings check.
				If TipoUscita = 2 Then
					MsgFormMessage = "DO YOU WANT TO EXIT?"
					ButtonsFormMessage = 11
					ApriFormMessage(1)
					If ResponseFormMessage = 2 Then Exit Sub
				End If
				MenuItemImageAdjustmentsTestImage.Visible = False
				MenuItemOptionsTestImage.Visible = False
				MenuCambiaIstogramma.Visible = False
				MenuCambiaCromogeno.Visible = False
				MenuRimuoviRettangolo.Visible = False
				MenuHistory.Visible = False
				MenuTuneSettings.Visible = False
				FlagNoMessage = False
				FlagMessaggioProcessingInCorso = False
				' The empty Then branch means nothing happens when all seven HSL and RGB-sum
				' values still equal their Mem copies. Any single difference triggers the update
				' question.
				If HueMinSetup = MemHueMinSetup And HueMaxSetup = MemHueMaxSetup And SatMinSetup = MemSatMinSetup And SatMaxSetup = MemSatMaxSetup And LitMinSetup = MemLitMinSetup And LitMaxSetup = MemLitMaxSetup And RGBSumBasic = MemRGBSumBasic Then
				Else
					MsgFormMessage = "DO YOU WANT TO UPDATE AUTOMATIC MASK SETTINGS WITH NEW VALUES?"
					ButtonsFormMessage = 11
					ApriFormMessage(1)
					' Declining restores the working values from the Mem copies, so the changes
					' are discarded.
					If ResponseFormMessage = 2 Then
						HueMinSetup = MemHueMinSetup
						HueMaxSetup = MemHueMaxSetup
						SatMinSetup = MemSatMinSetup
						SatMaxSetup = MemSatMaxSetup
						LitMinSetup = MemLitMinSetup
						LitMaxSetup = MemLitMaxSetup
						RGBSumBasic = MemRGBSumBasic
					Else
						' Accepting copies the working values into the set for the current
						' FlagCromogeno (0, 2 or 1). Any other value updates no set, but the
						' settings file is still saved.
						Select Case FlagCromogeno
							Case 0
								HueMinBrownDefaultA = HueMinSetup
								HueMaxBrownDefaultA = HueMaxSetup
								SatMinBrownDefaultA = SatMinSetup
								SatMaxBrownDefaultA = SatMaxSetup
								LitMinBrownDefaultA = LitMinSetup
								LitMaxBrownDefaultA = LitMaxSetup
								RGBSumBrownDefaultA = RGBSumBasic
							Case 2
								HueMinBrownNewA = HueMinSetup
								HueMaxBrownNewA = HueMaxSetup
								SatMinBrownNewA = SatMinSetup
								SatMaxBrownNewA = SatMaxSetup
								LitMinBrownNewA = LitMinSetup
								LitMaxBrownNewA = LitMaxSetup
								RGBSumBrownNewA = RGBSumBasic
							Case 1
								HueMinRedA = HueMinSetup
								HueMaxRedA = HueMaxSetup
								SatMinRedA = SatMinSetup
								SatMaxRedA = SatMaxSetup
								LitMinRedA = LitMinSetup
								LitMaxRedA = LitMaxSetup
								RGBSumRedA = RGBSumBasic
						End Select
						SalvaFileSettingsDriveDatiElaborazioniColore() ' Programma di utilita SalvaFileSettingsDriveDatiElaborazioniColore
					End If
					' Setup and image data are saved in both branches whenever the values had
					' changed.
					SalvaSetup() ' Programma di utilita SalvaSetup
					SaveImageData(1) ' Programma di utilita SaveImageData
				End If
				
				' From here the flow repeats case 1: the optional deletion or save, the state
				' reset, the guarded disposal and Close.
				ExitFromMask = False
				If FlagAnalysisType = 1 And ContaSelezioniColori = 0 Then
					If MsgAssenzaSelezioniColore() = False Then Exit Sub
					ExitFromMask = True
				End If
				
				ButtonsFormMessage = 0
				ApriFormMessage(2)
				System.Windows.Forms.Application.DoEvents()
				OttieniNomiFileContatoreAutomaticoAutocount()
				Select Case FlagAnalysisType
					Case 0
						SaveImageData(0)
						SaveImageData(1)
						UpdateImageDataWinimage(1)
					Case 1
						If ExitFromMask = False Then
							SaveImageData(0)
							SaveImageData(1)
							UpdateImageDataWinimage(1)
						Else
							If FileExists(NomeFileImageData) Then
								hFile = FreeFile()
								FileOpen(hFile, NomeFileImageData, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
								If NumeroVersioneCommonHeader < 4 Then
									ReadFileCommonHeader(hFile)
									FileGet(hFile, FlagAOIAzzeranti)
									FileGet(hFile, StringaCheck)
									FileClose(hFile)
								Else
									LeggiParteInizialeFileImageData(hFile, NumeroAOIAzzeranti, PosizioneAOIAzzerante, FreeSpaceString, FlagAOIAzzeranti, StringaCheck)
									FileClose(hFile)
									If NumeroAOIAzzeranti > 0 Then FlagAOIAzzeranti = 1
								End If
								If FlagAOIAzzeranti = 0 Then Kill(NomeFileImageData)
							End If
						End If
				End Select
				System.Windows.Forms.Application.DoEvents()
				SetWindowPos(Me.Handle.ToInt32, -2, 0, 0, 0, 0, 3)
				SvuotaRidimensionaAOI()
				SvuotaRidimensionaRettangoli()
				RidimensionaSogliaColore()
				ResettaProgramma() ' Programma di utilita ResettaProgramma
				ChiudiFormMessage()
				System.Windows.Forms.Application.DoEvents()
				ImmagineFormAutoCount.Visible = False ' on Mono a late repaint would draw the image disposed below
				TempNullReferenceBitmapErrorStato = 1
				If TrapNullReferenceImage(ImmagineFormAutoCount.Image) = False Then ImmagineFormAutoCount.Image.Dispose()
				If TrapNullReferenceImage(ImmagineSolaVisualizzazione.Image) = False Then ImmagineSolaVisualizzazione.Image.Dispose()
				If TrapNullReferenceImage(IngrandimentoBase.Image) = False Then IngrandimentoBase.Image.Dispose()
				If TrapNullReferenceImage(IngrandimentoConSoglia.Image) = False Then IngrandimentoConSoglia.Image.Dispose()
				If TrapNullReferenceImage(IngrandimentoSenzaSoglia.Image) = False Then IngrandimentoSenzaSoglia.Image.Dispose()
				If TrapNullReferenceBitmap(OriginalBitmap) = False Then OriginalBitmap.Dispose()
				If TrapNullReferenceBitmap(BitmapConSoglia) = False Then BitmapConSoglia.Dispose()
				If TrapNullReferenceBitmap(BitmapSenzaSoglia) = False Then BitmapSenzaSoglia.Dispose()
				If TrapNullReferenceBitmap(BitmapConSogliaSenzaBordoRettangoli) = False Then BitmapConSogliaSenzaBordoRettangoli.Dispose()
				If TrapNullReferenceBitmap(DisplayBitmapBase) = False Then DisplayBitmapBase.Dispose()
				If TrapNullReferenceBitmap(DisplayBitmapConSoglia) = False Then DisplayBitmapConSoglia.Dispose()
				If TrapNullReferenceBitmap(DisplayBitmapSenzaSoglia) = False Then DisplayBitmapSenzaSoglia.Dispose()
				If TrapNullReferenceBitmap(DisplayBitmapVuota) = False Then DisplayBitmapVuota.Dispose()
				TempNullReferenceBitmapErrorStato = 0
				System.Windows.Forms.Application.DoEvents()
				Me.Close()
				FlagElaborazioneTerminata = True
				Exit Sub
		End Select
		Exit Sub
		
Err_Uscita:
		' Errors during disposal continue with the next statement. Any other error is shown with
		' the routine tag, and End then terminates the whole application.
		If TempNullReferenceBitmapErrorStato = 1 Then Resume Next
		TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (ExitFormAutoCount)"
		rit = DisplayMessaggio(TestoMessaggio, 0)
		End
	End Sub
	
	Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemNextCase.Click
		' Moving to the next case uses kind 0, which neither asks for confirmation nor checks
		' colour selections.
		UscitaFormAutocount(0)
	End Sub
	Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
		' The AOI type can be switched only when at least one AOI exists. Otherwise a warning is
		' shown and nothing changes.
		If ContaAOI = 0 Then
			Beep()
			MsgFormMessage = "WARNING: NO AOI"
			ButtonsFormMessage = 1
			ApriFormMessage(1)
		Else
			ImmagineFormAutoCount.Visible = False
			FlagTipoAOIAttiva = 0
			FlagTipoAOI = FlagTipoAOIAttiva
			MenuItem5.Checked = True
			MenuItem6.Checked = False
			' The matching menu items on AutoMorf are kept in step, so both forms show the same
			' AOI type.
			AutoMorf.MenuItem155.Checked = True
			AutoMorf.MenuItem156.Checked = False
			SetLabelsAlCambioTipoAnalisi()
			SalvaSetup() ' Programma di utilita SalvaSetup
			SaveImageData(0) ' Programma di utilita SaveImageData
			' The image is hidden while SogliaOn recomputes the mask for the new AOI type, then
			' shown again.
			SogliaOn()
			ImmagineFormAutoCount.Visible = True
		End If
	End Sub
	Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
		If ContaAOI = 0 Then
			Beep()
			MsgFormMessage = "WARNING: NO AOI"
			ButtonsFormMessage = 1
			ApriFormMessage(1)
		Else
			ImmagineFormAutoCount.Visible = False
			FlagTipoAOIAttiva = 1
			FlagTipoAOI = FlagTipoAOIAttiva
			MenuItem5.Checked = False
			MenuItem6.Checked = True
			AutoMorf.MenuItem155.Checked = False
			AutoMorf.MenuItem156.Checked = True
			SetLabelsAlCambioTipoAnalisi()
			SalvaSetup() ' Programma di utilita SalvaSetup
			SaveImageData(0) ' Programma di utilita SaveImageData
			SogliaOn()
			ImmagineFormAutoCount.Visible = True
		End If
	End Sub

	Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemMaskTuningAAutoCount.Click
		ChangeColorFineTuningA()
	End Sub
	Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemMaskTuningBAutoCount.Click
		ChangeColorFineTuningB()
	End Sub
	Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
		Dim MyValue As String
		' MyInputBox reads its label and default from the shared MIB globals and returns the text
		' in MIBOutputValue.
		MIBLabel = "Default mean area of reference cell (" & MicronChar & PotenzaChar & ")"
		MIBDefValue = Trim(Str(AreaDefaultCelluleAutocount))
		Dim F As MyInputBox
		F = New MyInputBox
		F.ShowDialog()
		MyValue = MIBOutputValue
		' An empty result is treated as cancel and leaves the area unchanged.
		If MyValue = "" Then Exit Sub
		' Accepted values run from 1 to 2000 inclusive. For example, 2500 only beeps and keeps the
		' previous area.
		If MyVal(MyValue) < 1 Or MyVal(MyValue) > 2000 Then
			Beep()
			Exit Sub
		End If
		AreaDefaultCelluleAutocount = MyVal(MyValue)
		' The value is copied to AreaDefaultCellule as well, so the general default follows this
		' form's setting.
		AreaDefaultCellule = AreaDefaultCelluleAutocount
		SalvaSetup()
	End Sub
	Public Sub AggiornaLabelFrameBianco()
		If FlagPresenzaDatiBilanciamentoBianco Then
			FrameBianco.Text = "White: On"
		Else
			FrameBianco.Text = "White: Off"
		End If
		' DoEvents lets the label repaint at once, even when the caller is in a long loop.
		System.Windows.Forms.Application.DoEvents()
	End Sub

	Public Sub AggiornaRangeRed(ByVal VariazioneLoc As Integer)
		Dim TempValue As Integer
		TempValue = RangeSelezionePositivaRed
		TempValue = TempValue + VariazioneLoc
		' A change that would leave 0..128 is rejected whole, not clamped. For example, 125 plus 5
		' gives 130, so the range stays at 125.
		If TempValue >= 0 And TempValue <= 128 Then
			RangeSelezionePositivaRed = TempValue
		End If
	End Sub

	Public Sub AggiornaRangeGreen(ByVal VariazioneLoc As Integer)
		Dim TempValue As Integer
		TempValue = RangeSelezionePositivaGreen
		TempValue = TempValue + VariazioneLoc
		If TempValue >= 0 And TempValue <= 128 Then
			RangeSelezionePositivaGreen = TempValue
		End If
	End Sub

	Public Sub AggiornaRangeBlue(ByVal VariazioneLoc As Integer)
		Dim TempValue As Integer
		TempValue = RangeSelezionePositivaBlue
		TempValue = TempValue + VariazioneLoc
		If TempValue >= 0 And TempValue <= 128 Then
			RangeSelezionePositivaBlue = TempValue
		End If
	End Sub

	''' <summary>
	''' Returns True when exiting the mask without any colour selection. Callers then set
	''' ExitFromMask, and the data file may be deleted.
	''' </summary>
	Private Function MsgAssenzaSelezioniColore() As Boolean ' Programma di utilita MsgAssenzaSelezioniColore
		' La funzione restituisce = True se I'uscita dalla maschera avverra'
		' senza aver definito alcun parametro di selezione colore
		MsgAssenzaSelezioniColore = True
	End Function
	
	Private Function VerificaCompletezzaRisultatiColore() As Boolean ' Programma di utilita VerificaCompletezzaRisultatiColore
		
		Dim TempNumeroPaginaAttiva As Short
		Dim hFile As Integer
		Dim TempFlagAOIAzzeranti, TempStringaCheck As Byte
		Dim FlagFileIncompleto As Boolean
		
		' NumeroPaginaAttiva is shared state that is overwritten in the loop, so it is saved here
		' and restored before returning.
		TempNumeroPaginaAttiva = NumeroPaginaAttiva
		hFile = FreeFile()
		FlagFileIncompleto = False
		Dim NumeroPrimoFileIncompleto, k As Short
		NumeroPrimoFileIncompleto = 0
		
		' With ContaVideateMisurate at 0 the loop does not run, and the function returns False.
		For k = 1 To ContaVideateMisurate
			NumeroPaginaAttiva = k
			OttieniNomiFileContatoreAutomaticoAutocount()
			' A missing data file counts as incomplete, as does a check byte of 0 in an existing
			' one.
			If Not FileExists(NomeFileImageData) Then
				NumeroPrimoFileIncompleto = k
			Else
				FileOpen(hFile, NomeFileImageData, OpenMode.Binary)
				LeggiParteInizialeFileImageData(hFile, NumeroAOIAzzeranti, PosizioneAOIAzzerante, FreeSpaceString, TempFlagAOIAzzeranti, TempStringaCheck)
				FileClose(hFile)
				' Later pages overwrite the number, so with pages 2 and 5 incomplete the message
				' names file 5.
				If TempStringaCheck = 0 Then NumeroPrimoFileIncompleto = k
			End If
		Next k
		' One warning is shown for the whole scan, and the function returns True to signal
		' incomplete results.
		If NumeroPrimoFileIncompleto <> 0 Then
			MsgFormMessage = "WARNING: COLOR MASKS OF FILE No. " & Trim(Str(NumeroPrimoFileIncompleto)) & " ARE NOT SET"
			ButtonsFormMessage = 1
			ApriFormMessage(1)
			FlagFileIncompleto = True
		End If
		
		NumeroPaginaAttiva = TempNumeroPaginaAttiva
		VerificaCompletezzaRisultatiColore = FlagFileIncompleto
	End Function
	
	
	Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click ' FormAutoCount
		' The mask cannot be recomputed while magnification is active.
		If IngrandimentoOn Then
			Beep()
			Exit Sub
		End If
		Select Case FlagAnalysisType
			Case 0
				FlagStopDisplayAlternatoFormAutocount = True
				SogliaOn()
				ImmagineFormAutoCount.Image = BitmapConSoglia
				ImmagineFormAutoCount.Focus()
			Case 1
				' Type 1 needs at least one colour selection or one AOI. Only when both are zero
				' does it beep.
				If ContaSelezioniColori = 0 And ContaAOI = 0 Then
					Beep()
					Exit Sub
				End If
				FlagStopDisplayAlternatoFormAutocount = True
				SogliaOn()
				ImmagineFormAutoCount.Image = BitmapConSoglia
				ImmagineFormAutoCount.Focus()

		End Select
	End Sub
	
	Private Sub Command4_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command4.Click ' FormAutoCount
		Select Case FlagAnalysisType
			Case 0
				FlagStopDisplayAlternatoFormAutocount = True
				' FlagToggleShowMask alternates the displayed image between BitmapConSoglia and
				' BitmapSenzaSoglia on each click. It also stops the alternating display.
				If FlagToggleShowMask = False Then
					FlagToggleShowMask = True
					ImmagineFormAutoCount.Image = BitmapConSoglia
				Else
					FlagToggleShowMask = False
					ImmagineFormAutoCount.Image = BitmapSenzaSoglia
				End If
				ImmagineFormAutoCount.Focus()
				
			Case 1
				' Here AOIs alone are not enough: type 1 needs at least one colour selection,
				' which is stricter than Button1.
				If ContaSelezioniColori = 0 Then
					Beep()
					Exit Sub
				End If
				FlagStopDisplayAlternatoFormAutocount = True
				If FlagToggleShowMask = False Then
					FlagToggleShowMask = True
					ImmagineFormAutoCount.Image = BitmapConSoglia
				Else
					FlagToggleShowMask = False
					ImmagineFormAutoCount.Image = BitmapSenzaSoglia
				End If
				ImmagineFormAutoCount.Focus()
		End Select

	End Sub
#End Region

End Class
