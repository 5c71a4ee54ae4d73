' Handles the buttons of a file-selection form. Each handler reads the checked rows of ListView1
' into the shared NomeFileSelezionato array (from slot 1) and the ContaFileSelezionati counter,
' then acts according to the shared mode TipoSelezioneFormProc: continue processing, delete
' analysis or archive files, copy the list to the clipboard, or change check marks. Progress and
' warnings go through ApriFormMessage and ChiudiFormMessage, with ButtonsFormMessage set before
' each call; confirmations are read back from ResponseFormMessage. RicavaRootNomeFileImmagine
' builds an image-file path from a hyphen-separated name. Option Compare Text makes plain string
' comparisons, such as the name match in Button4_Click, case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class FormProc
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds PathFilesImmagini\&lt;prefix&gt;-&lt;identifier&gt;.&lt;extension&gt; from InputFile.
	''' The prefix ends before the 4th hyphen for type 1 and before the 3rd for type 2. The
	''' identifier lies between the 5th hyphen and the next dot. Any TipoOutputFile other than 1 or
	''' 2 returns an empty string.
	''' </summary>
	Private Function RicavaRootNomeFileImmagine(ByVal TipoOutputFile As Byte, ByVal InputFile As String) As String
		Dim NomeTemp As String = ""
		Dim IdentifTemp As String = ""
		Dim NomeFile As String = ""
		Dim OutputFile As String = ""
		
		Dim PosI, LenMaxI, Loop2, SepPlaceHolder, IndiceLenPlaceHolder As Integer
		IndiceLenPlaceHolder = 0
		SepPlaceHolder = 0
		Select Case TipoOutputFile
			Case 1 'Risultati in formato .VED (files immagine)
				'  Estrae identificativo programma e Nome campione !!!
				PosI = 1
				LenMaxI = Len(InputFile)
				' Setting SepPlaceHolder to 100 after the fifth hyphen ends this loop. The loop
				' also stops when PosI reaches the last character.
				Do While PosI < LenMaxI And SepPlaceHolder < 99
					IndiceLenPlaceHolder = IndiceLenPlaceHolder + 1
					' When no further hyphen exists, PosI stops advancing. The iteration count
					' then reaches 100, and the function returns an empty string instead of
					' spinning.
					If IndiceLenPlaceHolder = 100 Then
						OutputFile = ""
						RicavaRootNomeFileImmagine = OutputFile
						Exit Function
					End If
					Loop2 = InStr(PosI, InputFile, "-", CompareMethod.Text)
					If Loop2 <> 0 Then   'Ha trovato un separatore ("-")
						SepPlaceHolder = SepPlaceHolder + 1
						PosI = Loop2 + 1
					End If
					If SepPlaceHolder = 4 AndAlso Loop2 <> 0 Then   'PER EVITARE REDUPLICAZIoni
						NomeTemp = MyLeft(InputFile, Loop2 - 1)
					End If
					' For "A-B-C-D-E-F.x", the fifth hyphen is at 10, so PosI is 11. The dot is
					' found at 12, and Mid(InputFile, 11, 1) gives "F".
					If SepPlaceHolder = 5 Then
						Dim LoopA As Integer = InStr(PosI, InputFile, ".")
						IdentifTemp = Mid(InputFile, Loop2 + 1, LoopA - (Loop2 + 1))
						SepPlaceHolder = 100
					End If
				Loop 
				' Type 1 always ends in ".WHITE." plus the upper-cased active extension.
				NomeFile = NomeTemp & "-" & IdentifTemp & ".WHITE." & UCase(ActiveFileExt)
				OutputFile = PathFilesImmagini & "\" & NomeFile
			Case 2
				'  Estrae identificativo programma e Nome campione !!!
				PosI = 1
				LenMaxI = Len(InputFile)
				Do While PosI < LenMaxI And SepPlaceHolder < 99
					IndiceLenPlaceHolder = IndiceLenPlaceHolder + 1
					If IndiceLenPlaceHolder = 100 Then
						OutputFile = ""
						RicavaRootNomeFileImmagine = OutputFile
						Exit Function
					End If
					Loop2 = InStr(PosI, InputFile, "-", CompareMethod.Text)
					If Loop2 <> 0 Then   'Ha trovato un separatore ("-")
						SepPlaceHolder = SepPlaceHolder + 1
						PosI = Loop2 + 1
					End If
					' Type 2 cuts the prefix one hyphen earlier than type 1. The identifier still
					' follows the fifth hyphen.
					If SepPlaceHolder = 3 AndAlso Loop2 <> 0 Then   'PER EVITARE REDUPLICAZIoni
						NomeTemp = MyLeft(InputFile, Loop2 - 1)
					End If
					If SepPlaceHolder = 5 Then
						Dim LoopA As Integer = InStr(PosI, InputFile, ".")
						IdentifTemp = Mid(InputFile, Loop2 + 1, LoopA - (Loop2 + 1))
						SepPlaceHolder = 100
					End If
				Loop 
				' Type 2 uses Ext2GlobalString as the extension, unchanged in case.
				NomeFile = NomeTemp & "-" & IdentifTemp & "." & Ext2GlobalString
				OutputFile = PathFilesImmagini & "\" & NomeFile
		End Select
		
		RicavaRootNomeFileImmagine = OutputFile
		
	End Function
	
	' The test of graphics files of File > Test of graphics files.
	Private Sub TastoTest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TastoTest.Click
		' PerformClick raises the menu item's Click event, so the same code runs as when it is
		' chosen from the menu.
		AutoMorf.MenuItem52.PerformClick()
	End Sub
	
	<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")>
	Private Sub TastoCan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TastoCan.Click
		
		' Cancelling leaves an empty selection for callers. NomeFileSelezionato becomes a two-slot
		' array (0 and 1), slot 1 is blank and the count is zero.
		ImpostaColoriAttivi(1)
		NomeFileSelezionato = New String(1) {}
		NomeFileSelezionato(1) = ""
		ContaFileSelezionati = 0
		ListView1.Items.Clear()
		Me.Close()
		' DoEvents lets pending window messages from Close run before the form is disposed.
		System.Windows.Forms.Application.DoEvents()
		Me.Dispose()
		
	End Sub
	
	
	<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")>
	Private Sub TastoOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TastoOK.Click
		' Errors outside the protected disposal block reset open files, show a message and end the
		' whole application.
		On Error GoTo Gestione_Errore
		
		If ListView1.Items.Count = 0 Then Exit Sub
		Dim NomeTempo, NomeFileTempo As String
		Dim LoopB, LoopC As Integer
		Dim Protezione As Byte = 0
		ContaFileSelezionati = 0
		
		' The handler returns silently unless all three activation values match these exact
		' constants.
		If FlagActivation1 = False Or (FlagActivation2 <> 253) Or (FlagActivation3 <> 127290) Then
			Exit Sub
		End If
		
		
		ButtonsFormMessage = 0
		' The message form is opened in mode 2 with ButtonsFormMessage 0 during the scan and
		' closed right after. DoEvents lets it appear before the loop starts.
		ApriFormMessage(2)
		System.Windows.Forms.Application.DoEvents()
		
		LoopB = 0
		For LoopC = 1 To ListView1.Items.Count
			
			' LoopC counts from 1, but list items are zero-based, hence LoopC - 1. Checked rows
			' fill NomeFileSelezionato from slot 1 in list order.
			If ListView1.Items.Item(LoopC - 1).Checked = True Then
				LoopB = LoopB + 1
				NomeFileTempo = ListView1.Items.Item(LoopC - 1).Text
				' Modes below 13 drop the last four characters of the row text. For example, a
				' 10-character name keeps its first 6. Modes 13 and above keep the text whole.
				If TipoSelezioneFormProc < 13 Then
					NomeTempo = MyLeft(NomeFileTempo, Len(NomeFileTempo) - 4)
				Else
					NomeTempo = NomeFileTempo
				End If
				'RADICE DA CUI è PARTITA L'ANALISI
				NomeFileSelezionato(LoopB) = NomeTempo
			End If
			
		Next LoopC
		ContaFileSelezionati = LoopB
		ChiudiFormMessage()
		System.Windows.Forms.Application.DoEvents()
		
		' With nothing checked, only the warning is shown and the form stays open.
		If ContaFileSelezionati = 0 Then
			Beep()
			'INFO: NO ITEM HAS BEEN SELECTED!
			MsgFormMessage = "WARNING: NO ITEM HAS BEEN SELECTED"
			ButtonsFormMessage = 1
			ApriFormMessage(1)
			Exit Sub
		End If
		
		' The form is hidden before the chosen mode runs. It is closed and disposed only after
		' that returns.
		Me.Visible = False
		
		Select Case TipoSelezioneFormProc
			Case 4 'Proseguimento Automorffometria su file >1 esistenti
				' Modes 4 and 5 accept exactly one row. With more, the count is reset to 0, but
				' the form is still cleared, disposed and closed below.
				If ContaFileSelezionati > 1 Then
					MessageSelectOneItem()
					ContaFileSelezionati = 0
				Else
					' Resets the shared search arrays. NumeroFileTrovati gets slots 0 to 100, and
					' FileTrovato gets 31 by 401.
					MaxImage = 100
					ReDim NumeroFileTrovati(MaxImage)
					ReDim FileTrovato(30, 400)
					RadiceNomeCaso = ""
					StringaNumeroFileAttivo = ""
					AutoMorf.DefInstance.Visible = True
					AutoMorf.DefInstance.Text = TitoloSinteticoProgramma
				End If
			Case 5
				If ContaFileSelezionati > 1 Then
					MessageSelectOneItem()
					ContaFileSelezionati = 0
				Else
					MaxImage = 100
					ReDim NumeroFileTrovati(MaxImage)
					ReDim FileTrovato(30, 400)
					RadiceNomeCaso = ""
					StringaNumeroFileAttivo = ""
					AutoMorf.DefInstance.Visible = True
					AutoMorf.DefInstance.Text = TitoloSinteticoProgramma
				End If
			' Modes 13 and 14 hand the selection to their processing routines, then reset the
			' count of measured screens. Any other mode does nothing here before the form closes.
			Case (13) 'Interfaccia di elaborazione automatica (come in AutomorPreload) '
				SelezionaElaboraContatoreAutomatico(False, False)
				ContaVideateMisurate = 0
			Case (14) 'Interfaccia di elaborazione automatica MyProgram (come in AutomorPreload) '
				SelezionaElaboraMyProgramSetCellSize()
				ContaVideateMisurate = 0
		End Select
		ListView1.Items.Clear()
		' While Protezione is 1, the handler resumes at the next line. An error while disposing
		' the list or the list boxes therefore still reaches Close.
		Protezione = 1
		ListView1.Dispose()
		lstFileList0.Dispose()
		lstFileList1.Dispose()
		Close()
		Me.Dispose()
		Protezione = 0
		
		Exit Sub
Gestione_Errore: 
		
		' Only errors raised while Protezione is 1 resume; every other error ends the program
		' below.
		If Protezione = 1 Then Resume Next
		' Reset closes files opened with FileOpen before the error text, tagged "(FormProc_1)", is
		' shown.
		Reset()
		TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (FormProc_1)"
		rit = DisplayMessaggio(TestoMessaggio, 0)
		End
	End Sub
	
	''' <summary>
	''' Shows a one-button warning that only a single row may be chosen.
	''' </summary>
	Private Sub MessageSelectOneItem()
				
		MsgFormMessage = "WARNING: SELECT ONE ITEM"
		ButtonsFormMessage = 1
		ApriFormMessage(1)
		
	End Sub
	
	Private Sub TastoOK_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TastoOK.DoubleClick
		
		' Slot 1 must already exist in NomeFileSelezionato; only that slot and the count are
		' cleared.
		NomeFileSelezionato(1) = ""
		ContaFileSelezionati = 0
		
	End Sub
	
	<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		If ListView1.Items.Count = 0 Then Exit Sub
		Dim Loop1 As Integer
		Dim NomeTemp As String = ""
		Dim NomeFileTempo As String = ""
		Dim NomeFileTempoLista As String = ""
		Dim NomeFileCliptemp As String = ""
		Dim NomeClip As String = ""
		Dim LenNomeClip, FinestraTempo, LoopE, LoopF, LoopA, LoopG As Integer
		Dim OutputListeFileDesktop As String = ""
		
		Dim FinestraTempo1 As Byte
		Dim EndlTemp1 As String = vbCrLf
		Dim FileDaCliccare, BodyDiFile As String
		Dim Liv1File, Liv2File As String
		Dim RadicePrefissoAnalisi, RadiceInputFile, RadiceProgressivoFile As String
		Dim TotaleShift, ProtectErr As Integer
		Dim OutputString As String = ""
		Dim o As DataObject
		If TipoSelezioneFormProc = 5 Then
			'Visualizzazione ed eventualmente cancellazione automatica file selezionati '
			LoopE = 0
			TotaleShift = ListView1.Items.Count
			' J is not declared in this method, so the loop uses a variable from outside it.
			J = 1
			Do While J <= TotaleShift
				If ListView1.Items.Item(J - 1).Checked = True Then
					LoopE = LoopE + 1
					NomeClip = ListView1.Items.Item(J - 1).Text
					' The row text is stored unchanged, unlike in TastoOK_Click, because the
					' archive extension is appended at deletion.
					NomeFileSelezionato(LoopE) = NomeClip
				End If
				J = J + 1
			Loop 
			ContaFileSelezionati = LoopE
			If ContaFileSelezionati = 0 Then
				Beep()
				'INFO: NO ITEM HAS BEEN SELECTED!
				MsgFormMessage = "WARNING: NO ITEM HAS BEEN SELECTED"
				ButtonsFormMessage = 1
				ApriFormMessage(1)
				Exit Sub
			End If
			' ButtonsFormMessage 11 asks for a confirmation. Only a ResponseFormMessage of 1
			' deletes; otherwise the form stays open.
			MsgFormMessage = "DO YOU WANT TO DELETE SELECTED <ARC.DRABEMEX> FILE" & UCase(Plural(ContaFileSelezionati)) & "?"
			ButtonsFormMessage = 11
			ApriFormMessage(1)
			If ResponseFormMessage = 1 Then
				For LoopE = 1 To ContaFileSelezionati
					' Each path is PathImmaginiAcquisite, the row text and ExtFilesArchivi.
					NomeFileCliptemp = PathImmaginiAcquisite & "\" & NomeFileSelezionato(LoopE) & ExtFilesArchivi
					OnlyKill(1, NomeFileCliptemp)
				Next LoopE
				Me.Close()
				Me.Dispose()
			End If
			Exit Sub
		End If
		' Checked state is ignored here. Every row is added, each followed by CR LF, including the
		' last.
		For Loop1 = 0 To ListView1.Items.Count - 1
			NomeClip = NomeClip & ListView1.Items.Item(Loop1).Text & EndlTemp1
		Next Loop1
		o = New System.Windows.Forms.DataObject
		o.SetData(DataFormats.Text, NomeClip)
		' SetDataObject without its copy argument does not keep the text after the program exits,
		' which is why the message asks to paste before closing.
		Clipboard.SetDataObject(o)
		MsgBox("File list has been copied to Windows clipboard." & vbLf & "Paste it into a text editor (e.g. NotePad) before closing " & ProgramGlobalString & ".")
	End Sub
	
	Private Sub SelezioneGlobale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelezioneGlobale.Click
		If ListView1.Items.Count = 0 Then Exit Sub
		ButtonsFormMessage = 0
		ApriFormMessage(2)
		System.Windows.Forms.Application.DoEvents()
		
		Dim LoopA As Integer
		
		' Checks every row, then refreshes the title and rows so the shown counts match.
		For LoopA = 1 To ListView1.Items.Count
			ListView1.Items.Item(LoopA - 1).Checked = True
		Next LoopA
		AggiornaTitoloeRigheFormProc()
		
		ChiudiFormMessage()
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	Private Sub DeselezioneGlobale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeselezioneGlobale.Click
		If ListView1.Items.Count = 0 Then Exit Sub
		ButtonsFormMessage = 0
		ApriFormMessage(2)
		System.Windows.Forms.Application.DoEvents()
		
		Dim LoopA As Short
		
		' Unchecks every row, then refreshes the title and rows.
		For LoopA = 1 To ListView1.Items.Count
			ListView1.Items.Item(LoopA - 1).Checked = False
		Next LoopA
		AggiornaTitoloeRigheFormProc()
		
		ChiudiFormMessage()
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	
	''' <summary>
	''' In mode 13, deletes numbered analysis files for the checked rows. In any other mode,
	''' restores the check marks saved in FileAnalisiLimitata.txt.
	''' </summary>
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		'Tasto "Cancellazione precedenti analisi "
		If ListView1.Items.Count = 0 Then Exit Sub
		
		Dim LoopA As Integer
		Dim Loop2, Loop3 As Integer
		Dim NomeFileTempioN, NomeCompletoFileTempio As String
		Dim NomeFileAnalisiLimitante As String
		Dim NomeFile, NomeFileTempoLista As String
		Dim ArrayLimitante(8) As Integer
		Dim StringaNumero As String = ""
		Dim NomeFileCompletoTempio As String = ""
		
		If TipoSelezioneFormProc = 13 Then
			'CANCELLAocont.3 E .OcontX (DOPO LA MISURAZIONE)
			ButtonsFormMessage = 0
			ApriFormMessage(2)
			System.Windows.Forms.Application.DoEvents()
			
			Loop3 = 0
			
			For LoopA = 1 To ListView1.Items.Count
				
				If ListView1.Items.Item(LoopA - 1).Checked = True Then
					Loop3 = Loop3 + 1
					NomeFileTempioN = ListView1.Items.Item(LoopA - 1).Text
					'CHECK PER VERIFICA DIMENSIONE NOME FILE
					NomeFileSelezionato(Loop3) = RipulisciNomeFile(NomeFileTempioN)
				End If
			Next LoopA
			ChiudiFormMessage()
			System.Windows.Forms.Application.DoEvents()
			
			ContaFileSelezionati = Loop3
			
			If ContaFileSelezionati = 0 Then
				Beep()
				'INFO: NO ITEM HAS BEEN SELECTED!
				NomeFileTempioN = "WARNING: NO ITEM HAS BEEN SELECTED"
				MsgFormMessage = NomeFileTempioN
				ButtonsFormMessage = 1
				ApriFormMessage(1)
				Exit Sub
			End If
			
			NomeFileTempioN = "DO YOU WANT TO DELETE SELECTED PREVIOUS ANALYSES?"
			NomeCompletoFileTempio = "(INFO: DELETION IS LIMITED TO <." & Ext1GlobalString & "> AND <." & Ext2GlobalString & "> FILES)"
			MsgFormMessage = NomeFileTempioN & vbLf & vbLf & NomeCompletoFileTempio
			ButtonsFormMessage = 11
			ApriFormMessage(1)
			If ResponseFormMessage = 1 Then
				'ARRRIVA QUASI ALLA FINE...E POI ESCE VIA !!!
				
				ButtonsFormMessage = 0
				ApriFormMessage(2)
				System.Windows.Forms.Application.DoEvents()
				
				' Each selected base name tries suffixes 01 to 99 with both extensions, 198
				' deletions in all. For LoopA = 7, Str gives " 7", Trim gives "7" and padding
				' gives "07". This yields <name>.07<IdentificativoProgramma>.<Ext2GlobalString>.
				For Loop3 = 1 To ContaFileSelezionati
					NomeFileCompletoTempio = PathFilesImmagini & "\" & NomeFileSelezionato(Loop3)
					For LoopA = 1 To 99
						StringaNumero = Trim(Str(LoopA))
						If Len(StringaNumero) = 1 Then StringaNumero = "0" & StringaNumero
						NomeFileTempioN = NomeFileCompletoTempio & "." & StringaNumero & IdentificativoProgramma & "." & Ext2GlobalString
						OnlyKill(1, NomeFileTempioN)
						NomeFileTempioN = NomeFileCompletoTempio & "." & StringaNumero & IdentificativoProgramma & "." & Ext1GlobalString
						OnlyKill(1, NomeFileTempioN)
					Next LoopA
				Next Loop3
				
				ChiudiFormMessage()
				System.Windows.Forms.Application.DoEvents()
				' After deletion, the form is closed without the explicit Dispose used by the
				' other handlers.
				Close()
			End If
		Else
			'CANCELLA ANALISI PRECEDENTI(AL MOMENTO QUELLE ELABORATE NELL'AMBITO DI UN PARTICOLARE SET !!!
			NomeFileAnalisiLimitanteGlob = PathFilesRisultati & "\" & "FileAnalisiLimitata.txt"
			' ArrayLimitanteGlob gets slots 0 to 10. ContaFileSelezionati is set to the full row
			' count, not a checked count, before the file is read.
			ReDim ArrayLimitanteGlob(10)
			ContaFileSelezionati = ListView1.Items.Count
			If System.IO.File.Exists(NomeFileAnalisiLimitanteGlob) = True Then
				Call LetturaFileAnalisiLimitata(ContaFileSelezionati, NomeFileAnalisiLimitanteGlob)
				NomeFileAnalisiLimitanteGlob = ""
				' A stored value of 1 checks the row at the same position; any other value
				' unchecks it. If the file is absent, the marks stay as they are.
				For LoopA = 1 To ContaFileSelezionati
					If ArrayLimitanteGlob(LoopA) = 1 Then
						ListView1.Items.Item(LoopA - 1).Checked = True
					Else
						ListView1.Items.Item(LoopA - 1).Checked = False
					End If
				Next LoopA
				AggiornaTitoloeRigheFormProc()
			End If
		End If
		
	End Sub
	
	
	''' <summary>
	''' In modes 13 and 14, continues from one checked file: it collects and sorts that file's
	''' numbered image files, checks the first file's header and shows its note.
	''' </summary>
	Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
		If ListView1.Items.Count = 0 Then Exit Sub
		Dim Loop1 As Integer
		
		Dim HSArc As String = ""
		Dim HS1Arc As String = ""
		Dim NomeFileTempo As String = ""
		Dim FileSenzaEstensione As String = ""
		Dim LenNomeFile, LenNomeFileSenzaExt, LoopA, LoopB, NumeroTrovati, LoopC As Integer
		' Slots start at 1; the array grows when more matching files are found.
		Dim arrayFileTrovato(10) As String
		Dim NumeroReale As String
		
		Dim NumeroPrimo, NumeroSecondo, NumeroMinimo, NumeroMinimoItem, LoopD As Integer
		Dim StringaA As String
		Dim NumeroMinimoString As String
		
		Select Case TipoSelezioneFormProc
			
			Case 13, 14 'Proseguimento Automorffometria (dalla fine) su file >1 esistenti
				Loop1 = 0
				For LoopA = 1 To ListView1.Items.Count
					If ListView1.Items.Item(LoopA - 1).Checked = True Then
						Loop1 = Loop1 + 1
						HSArc = ListView1.Items.Item(LoopA - 1).Text
						' Text from the first "(" on is dropped and the rest trimmed, so "SAMPLE1
						' (Note +)" gives "SAMPLE1".
						LoopB = InStr(HSArc, "(", CompareMethod.Text)
						If LoopB <> 0 Then
							HSArc = MyLeft(HSArc, LoopB - 1)
						End If
						NomeFileSelezionato(Loop1) = Trim(HSArc)
					End If
				Next LoopA
				If Loop1 = 0 Then
					MsgFormMessage = "YOU HAVE TO SELECT A FILE"
					ButtonsFormMessage = 1
					ApriFormMessage(1)
					Exit Sub
				End If
				
				If Loop1 > 1 Then
					MsgFormMessage = "WARNING: YOU MUST SELECT ONLY ONE FILE"
					ButtonsFormMessage = 1
					ApriFormMessage(1)
					Exit Sub
				End If
				Dim NomeTempo, NomeFileCompleto As String
				' This local counter hides the shared NumeroFileTrovati array used in
				' TastoOK_Click.
				Dim NumeroFileTrovati As Integer
				
				ButtonsFormMessage = 0
				ApriFormMessage(2)
				System.Windows.Forms.Application.DoEvents()
				
				FileSenzaEstensione = Trim(NomeFileSelezionato(1))
				'RICERCA DI TUTTI I FILES CHE INIZINO COSì
				NumeroFileTrovati = 0
				For LoopA = 1 To NumeroTotaleFile
					LenNomeFile = Len(NomeFile(LoopA))
					' Each name in NomeFile(1 to NumeroTotaleFile) loses its last 8 characters
					' before the case-insensitive comparison. For example, a 15-character name
					' keeps its first 7.
					NomeTempo = MyLeft(NomeFile(LoopA), LenNomeFile - (7 + 1))
					If FileSenzaEstensione = NomeTempo Then
						NumeroFileTrovati = NumeroFileTrovati + 1
						' The array grows by one slot at a time once more than 10 matches are
						' found.
						If NumeroFileTrovati > UBound(arrayFileTrovato) Then ReDim Preserve arrayFileTrovato(NumeroFileTrovati)
						arrayFileTrovato(NumeroFileTrovati) = NomeFile(LoopA)
					End If
				Next LoopA
				
				NumeroTrovati = NumeroFileTrovati
				'RICERCA DEL MINIMO NUMERO
				For LoopA = 1 To NumeroTrovati - 1
					HSArc = arrayFileTrovato(LoopA)
					NumeroPrimo = CInt(MyVal(MyLeft(MyRight(HSArc, 7), 2)))
					NumeroMinimo = NumeroPrimo
					NumeroMinimoItem = 0
					For LoopB = LoopA + 1 To NumeroTrovati
						HS1Arc = arrayFileTrovato(LoopB)
						NumeroSecondo = CInt(MyVal(MyLeft(MyRight(HS1Arc, 7), 2)))
						If NumeroSecondo < NumeroMinimo Then
							NumeroMinimo = NumeroSecondo
							NumeroMinimoItem = LoopB
						End If
					Next LoopB
					If NumeroMinimoItem <> 0 Then
						HSArc = arrayFileTrovato(LoopA)
						arrayFileTrovato(LoopA) = arrayFileTrovato(NumeroMinimoItem)
						arrayFileTrovato(NumeroMinimoItem) = HSArc
					End If
				Next LoopA
				'FILES ORDINATI !!!
				'COUNTER NUMERICO PER .ved SEQUENZIALI
				HSArc = Trim(NomeFileSelezionato(1))
				HS1Arc = PathFilesImmagini & "\" & HSArc 'PROT .VED PER RISCRITTURA COUNTER NUMERICO SEQUENZIALI
				'DIRETTIVA DI ATTRIBUZIONE PERCORSI FILES-IMMAGINE DENTRO LA MATRICE
				If NumeroTrovati > UBound(NomeFileImageDataContatoreAutomatico, 2) Then ReDim Preserve NomeFileImageDataContatoreAutomatico(UBound(NomeFileImageDataContatoreAutomatico, 1), NumeroTrovati)
				For NumeroFileTrovati = 1 To NumeroTrovati
					' Row 1 of the matrix holds full paths in sorted order, from column 1.
					NomeFileImageDataContatoreAutomatico(1, NumeroFileTrovati) = PathFilesImmagini & "\" & arrayFileTrovato(NumeroFileTrovati)
				Next NumeroFileTrovati
				ChiudiFormMessage()
				System.Windows.Forms.Application.DoEvents()
				
				NumeroPaginaAttiva = 1
				ContaVideateMisurate = NumeroTrovati
				NomeFileTempo = NomeFileImageDataContatoreAutomatico(1, NumeroPaginaAttiva)
				' Only the first sorted file's header is checked. Codes 0 and 5, and any code not
				' listed, continue to the note. Codes 1, 4 and 252 show a message first; codes 2,
				' 3, 128, 254 and 255 do not. Every listed failure restores the starting
				' calibrations, asks for a restart, closes the form and sets FlagForceEnd.
				Select Case ReadGraphicsFilePostHeaderAndResolution(NomeFileTempo)
					Case (0)
					Case (1) ' COSTRINGI LA GENTE AD APPLICARE LA CALIBRAZIONE IN MISURAZIONE AUTOMATICA
						Beep()
						Dim TestoMessaggioLocale As String = "ERROR: MISMATCH BETWEEN CURRENT CALIBRATION AND CALIBRATION EMBEDDED IN GRAPHICS FILES!"
						Dim TestoMessaggioA As String = "(AT RISK OF ERRORS) YOU CAN TRY TO REMOVE FILE CHECKS: (Setup " & Freccia & " Advanced " & Freccia & " File checks)."
						MsgFormMessage = TestoMessaggioLocale & vbLf & vbLf & TestoMessaggioA
						ButtonsFormMessage = 2
						ApriFormMessage(1)
						RipristinaCalibrazioniIniziali()
						MsgRestartMyProgramBasic("")
						Me.Close()
						FlagForceEnd = True
						Exit Sub
					Case (2), (3)
						RipristinaCalibrazioniIniziali()
						MsgRestartMyProgramBasic("")
						Me.Close()
						FlagForceEnd = True
						Exit Sub
					Case (4)
						Dim TestoMessaggioLocale As String = "INFO: THE CORRECT FILENAME IS <" & GlobalFileRightName & ">"
						MsgFormMessage = TestoMessaggioLocale
						ButtonsFormMessage = 2
						ApriFormMessage(1)
						RipristinaCalibrazioniIniziali()
						MsgRestartMyProgramBasic("")
						Me.Close()
						FlagForceEnd = True
						Exit Sub
					Case (5)
					Case (252)
						Dim TestoMessaggioLocale As String = "INFO: INPUT FILE ERROR."
						Dim TestoMessaggioA As String = "YOU CAN TRY TO REMOVE FILE CHECKS: (Setup " & Freccia & " Advanced " & Freccia & " File checks)."
						MsgFormMessage = TestoMessaggioLocale & vbLf & vbLf & TestoMessaggioA
						ButtonsFormMessage = 2
						ApriFormMessage(1)
						RipristinaCalibrazioniIniziali()
						MsgRestartMyProgramBasic("")
						Me.Close()
						FlagForceEnd = True
						Exit Sub
					Case (128), (254), (255)
						RipristinaCalibrazioniIniziali()
						MsgRestartMyProgramBasic("")
						Me.Close()
						FlagForceEnd = True
						Exit Sub
				End Select
				NomeTempo = RenameNoteStringGlobal
				' The note file name is set before ShowDialog, so it is in place while the modal
				' note form runs.
				NomeCompletoFileNotaGlobal = NomeFileTempo
				Dim FormTemp As New FormDisplayNote()
				FormTemp.ShowDialog()
				' Every row whose text contains the selected name, in any case, loses its "(Note
				' +)" marker. The Mid statement blanks exactly its 8 characters, and Trim removes
				' the spaces.
				If FlagClearedNote = True Then
					For LoopC = 1 To ListView1.Items.Count
						LenNomeFile = InStr(UCase(ListView1.Items.Item(LoopC - 1).Text), UCase(FileSenzaEstensione), CompareMethod.Text)
						If LenNomeFile <> 0 Then
							HSArc = ListView1.Items.Item(LoopC - 1).Text
							LenNomeFileSenzaExt = InStr(HSArc, "(Note +)", CompareMethod.Text)
							If LenNomeFileSenzaExt <> 0 Then
								Mid(HSArc, LenNomeFileSenzaExt, 8) = Space(8)
							End If
							HSArc = Trim(HSArc)
							ListView1.Items.Item(LoopC - 1).Text = HSArc
						End If
					Next LoopC
					System.Windows.Forms.Application.DoEvents()
				End If
			Case Else
				' This inverts the check marks of every row in the list.
				For Loop1 = 1 To ListView1.Items.Count
					If ListView1.Items.Item(Loop1 - 1).Checked = True Then
						ListView1.Items.Item(Loop1 - 1).Checked = False
					Else
						ListView1.Items.Item(Loop1 - 1).Checked = True
					End If
				Next Loop1
				AggiornaTitoloeRigheFormProc()
				Exit Sub
		End Select
		
		
	End Sub
End Class
