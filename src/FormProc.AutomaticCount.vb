' Prepares and launches the automatic-count analysis over the selected cases, in either
' interactive or batch mode. It groups the image files of each case by name and sorts them by
' their two-digit sequence number. It then builds parallel arrays of image paths, image-data paths
' and downsize percentages, and checks the headers of both kinds of file. In batch mode it first
' builds "ANTIBODY-SITE" analysis labels, keeps only those matching some selected file, and asks
' the user several questions before handing off to FormAutoNew. In interactive mode it opens
' FormAutoCount modally once per case, sharing state with it through globals such as
' NumeroCasoInEsame, TitoloCaso, OriginalBitmap and FlagElaborazioneTerminata. Any runtime error
' ends the application through the handler at the end of the method.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Partial Friend Class FormProc
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Entry point for the automatic counter: FlagBatchLoc selects the batch path, and
	''' FlagFullAutoAnalysisLoc skips the confirmation dialogs in batch mode. Several failure paths
	''' close the form and set FlagForceEnd; the error handler and the label-mismatch branch
	''' terminate the whole program with End.
	''' </summary>
	<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> Public Sub SelezionaElaboraContatoreAutomatico(ByVal FlagBatchLoc As Boolean, ByVal FlagFullAutoAnalysisLoc As Boolean)
        ' LeggiParteInizialeFileImageData fills these two from each image-data header. KKKK = 1
        ' raises FlagCrossing, and Cancelled = 1 counts that file as one whose manual data will be
        ' used.
        Dim KKKK, Cancelled As Byte
        ' Every runtime error jumps to mioerrore, which never returns to the caller: it always
        ' finishes with End.
        On Error GoTo mioerrore

        Dim Obiettivo1, Obiettivo2, Obiettivo3 As Integer
        Dim xx, zz As Integer
        Dim Risposta, Testo, Testo2, Testo3 As String
        Dim NomeFileImage, NomeFileImageData, NomeFileImageDataImage As String
        Dim FilenameSenzaEstensione, CoppiaFileLabel, AppoggioStringa, AppoggioString, NomeFileEndString As String
        Dim FilenameOutput, FileSequence, EstensioneLabel As String
        Dim ProgressiveFilePrg, ProgressiveCampo, Row As Integer
        Dim FileLengthI, NumeroElementiArrayCrossing, TrovatoNumero, ContaFileImageData2 As Integer
        Dim NumeroCampioniAutomaticaDaEliminare, NumeroCampioniFullAutoDaEliminare As Integer
        Dim Longer, zzItem As Short
        Dim jjjjj As Short
        Dim NumeroAbMagnification As Integer
        Dim ModoVideo As Byte
        Dim LiberoFile As Byte
        Dim FlagCrossing As Boolean
        Dim AppoggioSingleFloat As Single


        ' Reset at each launch so the tile count starts from zero for this run.
        ContatoreTilesElaborati = 0

        ' Computed once, so all batch output workbooks of this run share the same prefix in their
        ' names.
        PrefissoDataOraFileGlobal = TrovaPrefissoDataOraFile(FlagIdOutputFile)

        Testo = ""
        Testo2 = ""
        Testo3 = ""
        EstensioneLabel = ""
        Risposta = ""
        FilenameOutput = ""
        FileSequence = ""

        CoppiaFileLabel = ""

        ' LiberoFile is 1 only while an image file is being opened in the lock test below; the
        ' error handler uses it to tell an open failure from other errors.
        LiberoFile = 0
        AppoggioSingleFloat = PercentageResize

        ' Each run starts on page 1 and clears the previous file names, so nothing from an earlier
        ' run carries over.
        NumeroPaginaAttivaGlob = 1

        NomeFilePrecedenteFormAutocount = ""
        NomeFileElaborazione = ""


        FlagVisualizzazioneAutocount = True
        FlagMinimizzaFinestraAutoCount = False

        FlagElaborazioneTerminata = False

        ' If the magnification table cannot be loaded, the form is shown again and the method
        ' exits before any global array is reallocated.
        If CaricaAbMagnificationFile() = 0 Then
            Visible = True
            Exit Sub
        End If
		
		
        ' Upper bound on images per case in FileTrovato and in the arrays of names and downsizing
        ' below.
        NumeroAbMagnification = 550
		
        ' The first index is the case (position in NomeFileSelezionato, starting at 1) and the
        ' second is the image's position within that case after sorting. Every parallel array
        ' below uses the same pair of indices.
        ReDim FileTrovato(NumeroMassimoFilesFolder, NumeroAbMagnification)
        ReDim NumeroFileTrovati(NumeroMassimoFilesFolder)

        ReDim TitoloCasoGlob(NumeroMassimoFilesFolder)


        ReDim NomeFileSequenzaDiElaborazione(NumeroMassimoFilesFolder, NumeroAbMagnification)
        ReDim ArrayPercentualeDownsize(NumeroMassimoFilesFolder, NumeroAbMagnification)
        ReDim NomeFileImageDataContatoreAutomatico(NumeroMassimoFilesFolder, NumeroAbMagnification)

        ' Holds up to 100 slots (0 to 99) for each case.
        ReDim AreaNucleareVideo(NumeroMassimoFilesFolder, 99)

        ReDim NomeFileElaborato(NumeroMassimoFilesFolder)


        ' These two flags are copied into globals because FormAutoCount and FormAutoNew run after
        ' this method and read the mode from there.
        FlagElaborazioneBatch = FlagBatchLoc

        FlagElaborazioneFullAuto = FlagFullAutoAnalysisLoc
		
		AppoggioStringa = ""


        Dim AppoggioArrayStringhe(99) As String
		ContatoreTipologieAnalisiBatchGlob = 24  '4 x 6
        ReDim StringaAnalisiBatchGlob(ContatoreTipologieAnalisiBatchGlob)
		
        
		ReDim ContatoreRigheOutputBatch(ContatoreTipologieAnalisiBatchGlob)
		ReDim NomeFileExcelElaborazioneBatchAutocount(ContatoreTipologieAnalisiBatchGlob)

        ' Sized to the 24 possible batch labels, one Boolean per label.
        Dim NomeFileTerminatoBatch(ContatoreTipologieAnalisiBatchGlob) As Boolean
		
		' The value 24 was only needed to size the arrays above. From here on the counter holds
		' the number of labels that actually match some selected file.
		ContatoreTipologieAnalisiBatchGlob = 0
	
		
		' Saved before the batch branch forces PercentageResize to 100 and changes the active
		' pixel settings.
		MemoriaPercentageResize = PercentageResize
		MemoriaPixelX = PixelX
		MemoriaPixelY = PixelY


        ' The log files are deleted at each launch, and the log line counter starts again from
        ' zero.
        OnlyKill(1, PathSetupMyProgram & "\" & NomeFileLog)

        ContaRigheFileLog = 0

        OnlyKill(1, PathSetupMyProgram & "\" & NomeFileLogAdministrator1)


        ' Deletes up to 24 temporary files named ProgramGlobalString followed by the row number
        ' passed through CompletaNumero with width 2, then ".tmp".
        For Row = 1 To 24
            NomeFileImage = ProgramGlobalString & CompletaNumero(Trim(Str(Row)), 2) & ".tmp"
            OnlyKill(1, PathSetupMyProgram & "\" & NomeFileImage)
        Next Row
		
		' Wait form of type 4. DoEvents lets it paint before the file scans below keep the UI
		' thread busy.
		Dim FormAttendere As New FormAttendereNew

        TipoFormAttendere = 4
		
        FormAttendere.Show()
        Application.DoEvents()
		
		'GESTIONE DELL'ELABORAZIONE BATCH (Inizio)
		If FlagElaborazioneBatch = True Then
			
			' In batch mode the main form is hidden and images are used at full size with
			' fit-to-screen on. SettaPixelAttivo then applies these settings.
			Visible = False
			
			FlagInibisciRidimensionamentoCalibrazione = False
			PercentageResize = 100
			FlagFitToScreen = 1
			SettaPixelAttivo()
			
	        ' Non-empty antibody names are packed into positions 1 to xx, so blank slots among the
	        ' six are skipped. For example, if only slots 2 and 5 are filled, xx = 2.
	        Dim AntibodyBatchString(6) As String
			xx = 0
			
	        For Obiettivo1 = 1 To 6
	            If Antibody(Obiettivo1) <> "" Then
	                xx = xx + 1
	                AntibodyBatchString(xx) = Antibody(Obiettivo1)
	            End If
	        Next Obiettivo1
			
	        ' The same packing for the four sampling-site strings. zz ends up as the count of
	        ' non-empty sites.
	        Dim SedeCampionamentoBatchString(4) As String
			zz = 0
            If StringaSedeCampionamento1 <> "" Then
                zz = zz + 1
                SedeCampionamentoBatchString(zz) = StringaSedeCampionamento1
            End If
            If StringaSedeCampionamento2 <> "" Then
                zz = zz + 1
                SedeCampionamentoBatchString(zz) = StringaSedeCampionamento2
            End If
            If StringaSedeCampionamento3 <> "" Then
                zz = zz + 1
                SedeCampionamentoBatchString(zz) = StringaSedeCampionamento3
            End If
            If StringaSedeCampionamento4 <> "" Then
                zz = zz + 1
                SedeCampionamentoBatchString(zz) = StringaSedeCampionamento4
            End If
			
			jjjjj = 0
			
	        ' Builds every antibody-site pair in upper case. With antibodies A and B and sites S1,
	        ' S2 and S3, jjjjj = 6 and the labels are A-S1, A-S2, A-S3, B-S1, B-S2, B-S3. At most
	        ' 6 x 4 = 24 labels are built, which matches the array size.
	        For Obiettivo1 = 1 To xx
	            For Obiettivo2 = 1 To zz
		
	                jjjjj = CShort(jjjjj + 1)
	                StringaAnalisiBatchGlob(jjjjj) = UCase(AntibodyBatchString(Obiettivo1) & "-" & SedeCampionamentoBatchString(Obiettivo2))
	            Next Obiettivo2
	        Next Obiettivo1
			
			ContatoreTipologieAnalisiBatchGlob = 0
			
	        ' Compacts the labels in place, keeping only those found in at least one selected file
	        ' name. The write index never passes the read index, so no label is overwritten before
	        ' it is checked.
	        For Obiettivo1 = 1 To jjjjj
	            ProgressiveFilePrg = 0
	            For ProgressiveCampo = 1 To ContaFileSelezionati
	                ' The search is a case-insensitive substring test on the upper-cased file
	                ' name, so a label anywhere in the name counts as a match.
	                If InStr(UCase(NomeFileSelezionato(ProgressiveCampo)), StringaAnalisiBatchGlob(Obiettivo1), CompareMethod.Text) <> 0 Then
	                    ProgressiveFilePrg = 1
	                End If
	            Next ProgressiveCampo
				
	            If ProgressiveFilePrg = 1 Then
					
	                ContatoreTipologieAnalisiBatchGlob = ContatoreTipologieAnalisiBatchGlob + 1
	                StringaAnalisiBatchGlob(ContatoreTipologieAnalisiBatchGlob) = StringaAnalisiBatchGlob(Obiettivo1)
	            End If
	        Next Obiettivo1
			
	        ' No label matched any file. The message is shown, and End then terminates the whole
	        ' application, not just this form.
	        If ContatoreTipologieAnalisiBatchGlob = 0 Then
	            If FormExists(FormAttendere) = True Then
	                FormAttendere.Close()
	                Application.DoEvents()
	            End If
	            Beep()
	            Testo = "WARNING: MISMATCH BETWEEN SETUP SETTINGS AND LABELS OF FILES"
	            Testo2 = "CHECK " & ApreComando & "Start " & Freccia & " #1 Set folders and labels" & ChiudeComando & ".  YOU NEED TO RESTART " & ProgramGlobalString & "."
	            MsgFormMessage = Testo & vbLf & vbLf & Testo2
	            ButtonsFormMessage = 129
	            ApriFormMessage(1)
                End
            End If

            ' Each matching label gets its own workbook named PathFilesRisultati\Overall <label>
            ' <prefix>.xlsx. Any existing file with that name is deleted first.
            Testo2 = " " & PrefissoDataOraFileGlobal & ".xlsx"

            For Obiettivo1 = 1 To ContatoreTipologieAnalisiBatchGlob
                Testo = PathFilesRisultati & "\Overall " & StringaAnalisiBatchGlob(Obiettivo1) & Testo2
                If FileExists(Testo) = True Then OnlyKill(1, Testo)
				
                NomeFileExcelElaborazioneBatchAutocount(Obiettivo1) = Testo
            Next Obiettivo1
			
			
		End If 'FINE DELLA GESTIONE DELL'ELABORAZIONE BATCH
		
		
		For ProgressiveCampo = 1 To ContaFileSelezionati
	        ' The cleaned name is written back into NomeFileSelezionato, so the later steps and
	        ' TitoloCasoGlob use the cleaned form.
	        NomeFileSelezionato(ProgressiveCampo) = RipulisciNomeFile(NomeFileSelezionato(ProgressiveCampo))
	        FilenameSenzaEstensione = Trim(NomeFileSelezionato(ProgressiveCampo))
			
	        ProgressiveFilePrg = 0
	        For Obiettivo2 = 1 To NumeroTotaleFile
	            ' NumeroElementiArrayCrossing is reused here only to hold the file-name length.
	            NumeroElementiArrayCrossing = Len(NomeFile(Obiettivo2))
    
                ' Drops the last 8 characters of the image name. For example, a 20-character name
                ' is compared by its first 12 characters with the case name.
                CoppiaFileLabel = MyLeft(NomeFile(Obiettivo2), NumeroElementiArrayCrossing - 8) 'la parte senza ?_MAGNIFICATION_EXTENSION?
				
                ' Because of Option Compare Text, this equality test ignores case.
                If FilenameSenzaEstensione = CoppiaFileLabel Then
					
                    ' Counts the images for this case and stores them in the order they appear in
                    ' NomeFile. They are sorted below.
                    ProgressiveFilePrg = ProgressiveFilePrg + 1
                    FileTrovato(ProgressiveCampo, ProgressiveFilePrg) = NomeFile(Obiettivo2)
                End If
            Next Obiettivo2
			
            NumeroFileTrovati(ProgressiveCampo) = CShort(ProgressiveFilePrg)
        Next ProgressiveCampo
		
        ' Selection sort of each case's images by a two-digit key: the first two characters of the
        ' last seven characters of the name, converted by MyVal.
        For Obiettivo1 = 1 To ContaFileSelezionati
            For Obiettivo2 = 1 To NumeroFileTrovati(Obiettivo1) - 1
		        							
		        AppoggioStringa = FileTrovato(Obiettivo1, Obiettivo2)
				
		        AppoggioString = MyRight(AppoggioStringa, 7)
				
		        zzItem = CShort(MyVal(MyLeft(AppoggioString, 2)))
				
                Longer = zzItem
                TrovatoNumero = 0
                ' Finds the smallest key after the current position. The test is a strict <, so a
                ' later file with the same key as the current one does not cause a swap.
                For Obiettivo3 = Obiettivo2 + 1 To NumeroFileTrovati(Obiettivo1)
                    NomeFileEndString = FileTrovato(Obiettivo1, Obiettivo3)
                    AppoggioString = MyRight(NomeFileEndString, 7)
                    zz = CShort(MyVal(MyLeft(AppoggioString, 2)))
                    If zz < Longer Then
                        Longer = CShort(zz)
                        TrovatoNumero = Obiettivo3
                    End If
                Next Obiettivo3
                ' Swaps only when a smaller key was found. For keys 07, 03, 05, the first pass
                ' swaps 07 with 03, giving 03, 07, 05, and the second pass gives 03, 05, 07.
                If TrovatoNumero <> 0 Then
                    CoppiaFileLabel = FileTrovato(Obiettivo1, Obiettivo2)
                    FileTrovato(Obiettivo1, Obiettivo2) = FileTrovato(Obiettivo1, TrovatoNumero)
                    FileTrovato(Obiettivo1, TrovatoNumero) = CoppiaFileLabel
                End If
				
            Next Obiettivo2
		Next Obiettivo1
		
		
		'CREAZIONE NOMI FILE OUTPUT spot e titolo caso
        For Obiettivo1 = 1 To ContaFileSelezionati
            NomeFileImageData = Trim(NomeFileSelezionato(Obiettivo1))
              	
	      	' The case title is the cleaned selected name. The image-data path is built from it,
	      	' not from the image file name.
	      	TitoloCasoGlob(Obiettivo1) = NomeFileImageData
            FilenameOutput = PathFilesImmagini & "\" & NomeFileImageData
			
            For Obiettivo2 = 1 To NumeroFileTrovati(Obiettivo1)
                NomeFileImage = Trim(FileTrovato(Obiettivo1, Obiettivo2))
                NomeFileSequenzaDiElaborazione(Obiettivo1, Obiettivo2) = PathFilesImmagini & "\" & NomeFileImage
                AppoggioString = MyRight(NomeFileImage, 7)
                ' The same two-digit key used for sorting becomes part of the image-data
                ' extension. For key 05 the path is
                ' PathFilesImmagini\<case>.05<IDENTIFIER>.<Ext1GlobalString>, where IDENTIFIER is
                ' IdentificativoProgramma in upper case.
                FileSequence = MyLeft(AppoggioString, 2)
                EstensioneLabel = FileSequence & UCase(IdentificativoProgramma)
                NomeFileImageDataContatoreAutomatico(Obiettivo1, Obiettivo2) = FilenameOutput & "." & EstensioneLabel & "." & Ext1GlobalString
				
            Next Obiettivo2
		Next Obiettivo1
		
		
		IngrandimentoFileAcquisiti = UCase(Magnification(FlagCalibrazioneAttiva))
		
        ' Opens and closes each existing image file in shared read mode. LiberoFile is 1 only
        ' around the open, so a failure there sends the error handler to its unlock-and-restart
        ' branch.
        For Obiettivo1 = 1 To ContaFileSelezionati
            For Obiettivo2 = 1 To NumeroFileTrovati(Obiettivo1)
                NomeFileImage = NomeFileSequenzaDiElaborazione(Obiettivo1, Obiettivo2)
                If FileExists(NomeFileImage) = True Then
                    LiberoFile = 1
                    FileLengthI = FreeFile()
                    FileOpen(FileLengthI, NomeFileImage, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

                    LiberoFile = 0

                    FileClose(FileLengthI)
                End If
            Next Obiettivo2
        Next Obiettivo1
		
		
		
		'lettura file image data
		FlagCrossing = False
        ' A single file number is reused, because each image-data file is closed before the next
        ' one is opened.
        FileLengthI = FreeFile()
        For Obiettivo1 = 1 To ContaFileSelezionati
            For Obiettivo2 = 1 To NumeroFileTrovati(Obiettivo1)
                NomeFileImage = NomeFileImageDataContatoreAutomatico(Obiettivo1, Obiettivo2)
                If FileExists(NomeFileImage) = True Then
                    FileOpen(FileLengthI, NomeFileImage, OpenMode.Binary)
                    LeggiParteInizialeFileImageData(FileLengthI, NumeroAOIAzzeranti, PosizioneAOIAzzerante, FreeSpaceString, KKKK, Cancelled)
                    FileClose(FileLengthI)
                    ' FlagCrossing becomes True if any one image-data header, across all cases,
                    ' reports KKKK = 1.
                    If KKKK = 1 Then FlagCrossing = True
				End If
            Next Obiettivo2

        Next Obiettivo1
		
		
		' Only in batch mode with such a file: the wait form is hidden while FormChooseNew runs
		' modally with type 1, then shown again.
		If FlagBatchLoc And FlagCrossing Then
			FormAttendere.Visible = False
			Application.DoEvents()
		
			FlagTipoFormChooseNew = 1
	        Dim FormChoose1 As New FormChooseNew
	        FormChoose1.ShowDialog()
			
			
	        FormAttendere.Visible = True
			Application.DoEvents()
			
		End If
		
		
        For Obiettivo1 = 1 To ContaFileSelezionati
            For Obiettivo2 = 1 To NumeroFileTrovati(Obiettivo1)
                NomeFileImage = NomeFileSequenzaDiElaborazione(Obiettivo1, Obiettivo2)
                If System.IO.File.Exists(NomeFileImage) = True Then
                    ' The return code selects one of the branches below. PercentualeDownsizeGlobal
                    ' is read right after the call, so each image slot stores the value current
                    ' after its own file was read.
                    ModoVideo = ReadGraphicsFilePostHeaderAndResolution(NomeFileImage)
                    ArrayPercentualeDownsize(Obiettivo1, Obiettivo2) = PercentualeDownsizeGlobal
				
                    ' The return code is checked only when FlagAdministratorEnabled_1 is False.
                    ' Codes not listed in the Select, and every code when that flag is True, let
                    ' the scan continue.
                    If FlagAdministratorEnabled_1 = False Then
                        Select Case ModoVideo

                            ' Each error branch closes the wait form, shows its message if it has
                            ' one, and restores the initial calibrations. It then asks for a
                            ' restart, closes this form, sets FlagForceEnd and
                            ' FlagGestioneAOIAttiva = 255, and leaves the method without
                            ' processing anything.
                            Case 1
                                If FormExists(FormAttendere) = True Then
                                    FormAttendere.Close()
                                    Application.DoEvents()
                                End If

                                Beep()
                                NomeFileImage = "ERROR: MISMATCH BETWEEN CURRENT CALIBRATION AND CALIBRATION EMBEDDED IN GRAPHICS FILES!"
                                Testo2 = "(AT RISK OF ERRORS) YOU CAN TRY TO REMOVE FILE CHECKS: (Setup " & Freccia & " Advanced " & Freccia & " File checks)."

                                MsgFormMessage = NomeFileImage & vbLf & vbLf & Testo2
                                ButtonsFormMessage = 2
                                ApriFormMessage(1)

                                RipristinaCalibrazioniIniziali()
                                MsgRestartMyProgramBasic("")
                                Me.Close()
                                FlagForceEnd = True
                                FlagGestioneAOIAttiva = 255
								
                                Exit Sub
                            ' Codes 2 and 3 leave without showing any message of their own.
                            Case 2, 3
                                If FormExists(FormAttendere) = True Then
                                    FormAttendere.Close()
                                    Application.DoEvents()
                                End If
                                RipristinaCalibrazioniIniziali()
                                MsgRestartMyProgramBasic("")
                                Me.Close()
                                FlagForceEnd = True
                                FlagGestioneAOIAttiva = 255
								
                                Exit Sub
                            Case 4
                                If FormExists(FormAttendere) = True Then
                                    FormAttendere.Close()
                                    Application.DoEvents()
                                End If

                                ' GlobalFileRightName is read here to show the expected file name
                                ' for code 4.
                                NomeFileImage = "INFO: THE CORRECT FILENAME IS <" & GlobalFileRightName & ">"
                                MsgFormMessage = NomeFileImage
                                ButtonsFormMessage = 2
                                ApriFormMessage(1)
                                RipristinaCalibrazioniIniziali()
                                MsgRestartMyProgramBasic("")
                                Close()
                                FlagForceEnd = True
                                FlagGestioneAOIAttiva = 255
                                Exit Sub
                            Case 5
                                If FormExists(FormAttendere) = True Then
                                    FormAttendere.Close()
                                    Application.DoEvents()
                                End If

                                NomeFileImage = "INFO: THE RESOLUTION OF ONE OR MORE FILES IS DIFFERENT"
                                NomeFileImageData = "FROM THE RESOLUTION OF THE FILES USED FOR CALIBRATION."
                                NomeFileImageDataImage = "ALL FILES MUST HAVE THE SAME RESOLUTION (DPI)!"
                                MsgFormMessage = NomeFileImage & vbLf & vbLf & NomeFileImageData & vbLf & vbLf & NomeFileImageDataImage
                                ButtonsFormMessage = 2
                                ApriFormMessage(1)
                                RipristinaCalibrazioniIniziali()
                                MsgRestartMyProgramBasic("")
                                Close()
                                FlagForceEnd = True
                                FlagGestioneAOIAttiva = 255
                                Exit Sub
                            Case 252
                                If FormExists(FormAttendere) = True Then
                                    FormAttendere.Close()
                                    Application.DoEvents()
                                End If

                                NomeFileImage = "INFO: INPUT FILE ERROR."
                                Testo2 = "YOU CAN TRY TO REMOVE FILE CHECKS: (Setup " & Freccia & " Advanced " & Freccia & " File checks)."
                                MsgFormMessage = NomeFileImage & vbLf & vbLf & Testo2
                                ButtonsFormMessage = 2
                                ApriFormMessage(1)
                                RipristinaCalibrazioniIniziali()
                                MsgRestartMyProgramBasic("")
                                Close()
                                FlagForceEnd = True
                                FlagGestioneAOIAttiva = 255
                                Exit Sub
                            ' Codes 128, 254 and 255 also leave without a message of their own.
                            Case 128, 254, 255
                                If FormExists(FormAttendere) = True Then
                                    FormAttendere.Close()
                                    Application.DoEvents()
                                End If
                                RipristinaCalibrazioniIniziali()
                                MsgRestartMyProgramBasic("")
                                Close()
                                FlagForceEnd = True
                                FlagGestioneAOIAttiva = 255
								
                                Exit Sub
						
                        End Select
                    
					End If
				End If
            Next Obiettivo2
        Next Obiettivo1

        ' The wait form is closed at this point on every path that gets this far.
        If FormExists(FormAttendere) = True Then
            FormAttendere.Close()
            Application.DoEvents()
        End If
		
		
		If FlagElaborazioneBatch = True Then
			
			'GESTIONE ANALISI BATCH: DOMANDA ON RELATIVA A POSSIBILITA' DI VERIFICA AUTOCONTATORE
			If FlagFullAutoAnalysisLoc = False Then
				
		        ' Sorts the batch images into two groups: images whose data header has Cancelled =
		        ' 1 reuse manual data, and all other images, including those without an image-data
		        ' file, go to automatic analysis. For example, with 3 cases of 4 images and 2
		        ' flagged files, the totals are 10 automatic and 2 manual.
		        NumeroCampioniAutomaticaDaEliminare = 0
                NumeroCampioniFullAutoDaEliminare = 0
				For Obiettivo1 = 1 To ContaFileSelezionati
					
                    ContaFileImageData2 = 0
					For Obiettivo2 = 1 To NumeroFileTrovati(Obiettivo1)
                        NomeFileImageData = NomeFileImageDataContatoreAutomatico(Obiettivo1, Obiettivo2)
                        If FileExists(NomeFileImageData) = True Then
							
							FileLengthI = FreeFile()
							
							FileOpen(FileLengthI, NomeFileImageData, OpenMode.Binary)
							
                            LeggiParteInizialeFileImageData(FileLengthI, NumeroAOIAzzeranti, PosizioneAOIAzzerante, FreeSpaceString, KKKK, Cancelled)
                            FileClose(FileLengthI)
							
                            If Cancelled = 1 Then
                                ContaFileImageData2 = ContaFileImageData2 + 1
                            End If
                        End If
                    Next Obiettivo2
                    NumeroCampioniFullAutoDaEliminare = NumeroCampioniFullAutoDaEliminare + ContaFileImageData2
                    NumeroCampioniAutomaticaDaEliminare = NumeroCampioniAutomaticaDaEliminare + (NumeroFileTrovati(Obiettivo1) - ContaFileImageData2)
                Next Obiettivo1
                ' The summary is shown only when at least one image will be analysed
                ' automatically.
                If NumeroCampioniAutomaticaDaEliminare > 0 Then
	
                    Testo = "INFO:"
                    Testo2 = "- AUTOMATIC ANALYSIS WILL BE PERFORMED IN " & Trim(Str(NumeroCampioniAutomaticaDaEliminare)) & " GRAPHICS FILE" & UCase(Plural(NumeroCampioniAutomaticaDaEliminare))
                    Testo3 = "- MANUAL ANALYSIS DATA WILL BE USED IN " & Trim(Str(NumeroCampioniFullAutoDaEliminare)) & " GRAPHICS FILE" & UCase(Plural(NumeroCampioniFullAutoDaEliminare))
                    MsgFormMessage = Testo & vbLf & vbLf & Testo2 & vbLf & vbLf & Testo3
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
						
                End If
            End If
			
            ' Full-auto runs skip all confirmations, and per-case result saving stays off.
            If FlagElaborazioneFullAuto = False Then
                MsgFormMessage = "DO YOU WANT TO PROCEED?"

                ButtonsFormMessage = 11
                ApriFormMessage(1)
                ' Answer 2 cancels the run: the workbooks named earlier are deleted, the form
                ' closes, and the calibrations are restored.
                If ResponseFormMessage = 2 Then
                    For ProgressiveCampo = 1 To ContatoreTipologieAnalisiBatchGlob
                        If File.Exists(NomeFileExcelElaborazioneBatchAutocount(ProgressiveCampo)) = True Then Kill(NomeFileExcelElaborazioneBatchAutocount(ProgressiveCampo))
                    Next ProgressiveCampo
                    Me.Close()
                    RipristinaCalibrazioniIniziali()
                    FlagGestioneAOIAttiva = 255
                    Exit Sub
                End If
                ' The option to save every case is offered only when Excel is installed. Otherwise
                ' it is forced off.
                If FlagPresenzaInstallazioneExcel = True Then
                    Testo = "DO YOU ALSO WANT TO SAVE THE RESULTS OF EVERY CASE?"
                    Testo2 = "INFO: IN GENERAL USE IT IS RECOMMENDED TO SELECT <NO>"
                    MsgFormMessage = Testo & vbLf & vbLf & Testo2
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    If ResponseFormMessage = 1 Then
                        FlagSaveAllBatchFiles = True
                    Else
                        FlagSaveAllBatchFiles = False
                    End If
                Else
                    FlagSaveAllBatchFiles = False
                End If
            Else
                FlagSaveAllBatchFiles = False
            End If

            FlagStats = False
            ' The statistics question is skipped when FlagIdOutputFile is 2. The divisor is never
            ' zero here, because an empty label list already ended the program. For example, 50
            ' files over 4 labels gives 12.5, which CInt rounds to even as 12, and 12 is then
            ' compared with NumeroMinimoFilesStat.
            If FlagIdOutputFile <> 2 Then
                If CInt(ContaFileSelezionati / ContatoreTipologieAnalisiBatchGlob) > NumeroMinimoFilesStat Then

                    Testo = "DO YOU WANT TO GET DENSITY SCORES ACCORDING TO MEAN, MEDIAN, TERTILES, AND QUARTILES?"
                    Testo2 = "(mainly indicated in the final processing of the whole series)"
                    ' Values of FlagGestioneBackgroundPeriferico other than 0, 1 and 2 leave
                    ' MsgFormMessage as it was, so the question is shown with the previous message
                    ' text.
                    Select Case FlagGestioneBackgroundPeriferico
                        Case 0
                            MsgFormMessage = Testo & vbLf & vbLf & Testo2

                        Case 1
                            Testo3 = "Info: analysis relating to cases where the peripheral white background was removed."
                            MsgFormMessage = Testo & vbLf & vbLf & Testo2 & vbLf & vbLf & Testo3
                        Case 2
                            Testo3 = "Info: analysis relating to cases where the peripheral black background was removed."
                            MsgFormMessage = Testo & vbLf & vbLf & Testo2 & vbLf & vbLf & Testo3
                    End Select
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)


                    If ResponseFormMessage = 1 Then
                        FlagStats = True
                    End If
                End If
            End If

				
            Testo = "INFO: PROCESSING WILL BE PERFORMED IN BACKGROUND."
            If FlagPresenzaInstallazioneExcel = False Then
                Testo2 = "RESULTS WILL BE SAVED IN TXT FILE FORMAT."
            Else
                Testo2 = "RESULTS WILL BE SAVED IN EXCEL FILE FORMAT."
            End If
            Testo3 = "YOU CAN MONITOR PROGRESS IN THE LOW RIGHT LABEL."
            MsgFormMessage = Testo & vbLf & vbLf & Testo2 & vbLf & vbLf & Testo3
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            ' In batch mode the result window is minimized and not displayed while processing
            ' runs.
            FlagVisualizzazioneAutocount = False
            FlagMinimizzaFinestraAutoCount = True
        End If
		
		
		
        ' In batch mode messages are turned off for the processing that follows.
        If FlagElaborazioneBatch = True Then
            FlagNoMessage = True
        Else
            FlagNoMessage = False
        End If
		
		
		
        ' In batch mode processing continues in FormAutoNew, starting from case 1. This form is
        ' hidden and closed, and the method returns at once.
        If FlagElaborazioneBatch = True Then
			'GESTIONE DELL?ELABORAZIONE BATCH (fine)
			
            NumeroCasoInEsame = 1
			
			ProgressiveFilePrg = 1
			
			Visible = False
			
            Dim FormAutoNew1 As New FormAutoNew
            FormAutoNew1.Show()
            FormAutoNew1.Dispose()
            Application.DoEvents()
			
            Close()
            FlagGestioneAOIAttiva = 255
            Exit Sub
			
        Else
            ' In interactive mode one FormAutoCount dialog runs per case, in selection order. The
            ' globals set just before the dialog tell it which case and how many images to use.
            For ProgressiveCampo = 1 To ContaFileSelezionati
                NumeroCasoInEsame = ProgressiveCampo
                TitoloCaso = TitoloCasoGlob(ProgressiveCampo)
                ContaVideateMisurate = NumeroFileTrovati(ProgressiveCampo)


                ProgressiveFilePrg = 1
                NomeFileImageDataImage = PathFilesImmagini & "\" & FileTrovato(ProgressiveCampo, ProgressiveFilePrg)
                ' Only the first sorted image of the case is loaded here. If PercentageResize is
                ' below 100, the image is scaled down before GetInfoImmagine reads it.
                OriginalBitmap = New Bitmap(IO.Path.GetFullPath(NomeFileImageDataImage))

                If PercentageResize < 100 Then
                    OriginalBitmap = RidimensionaBitmap(OriginalBitmap, PercentageResize)
                End If

                Dim AppoggioPW(OriginalBitmap.Width * 3 - 1, OriginalBitmap.Height - 1) As Short

                GetInfoImmagine()

                NomeFileElaborazione = NomeFileImageDataImage
                '------------------------------------------------------------------------------------------------------
                '------------------------------------------------------------------------------------------------------
                NomeFileImmagineBianca = RicavaRootNomeFileImmagine(1, FileTrovato(ProgressiveCampo, ProgressiveFilePrg))
                NomeFileAreaLinfocitaria = RicavaRootNomeFileImmagine(2, FileTrovato(ProgressiveCampo, ProgressiveFilePrg))


                Dim FormAutoCount1 As New FormAutoCount

                ' The dialog is modal, so the next case starts only after it closes. Light
                ' settings and temporary files are reset between cases.
                FormAutoCount1.ShowDialog()
                FormAutoCount1.Dispose()
                ResetLightAutomorf()
                CancellazioneOrdinariaFilesTMP()

                ' If FlagElaborazioneTerminata is True after a case, the remaining cases are
                ' skipped and the form is shown again.
                If FlagElaborazioneTerminata = True Then
                    Visible = True


                    FlagGestioneAOIAttiva = 255
                    Exit Sub
                End If
            Next ProgressiveCampo
			
        End If
		
        ' Reached after every case has been processed. The form becomes visible again, and
        ' FlagGestioneAOIAttiva is set to 255 as on the other exits.
        Visible = True
        FlagGestioneAOIAttiva = 255

        Exit Sub
		
	
mioerrore: 
		' If the error happened while an image file was being opened for the lock test, the user
		' is told to restart and the program ends.
		If LiberoFile = 1 Then
			MsgRestartMyProgramUnlockProcess()
            End
        End If
        ' Otherwise Reset closes every file opened with FileOpen, the error text is shown with
        ' this method's tag, and the program ends.
        Reset()

        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (SelElabAutoCounter)"
		rit = DisplayMessaggio(TestoMessaggio, 0)
        End
End Sub
End Class
