' Holds part of the case-selection form: a checked list of cases, the OK handler that gathers and
' cleans the checked names, and a run that groups image files per case, orders them, checks their
' headers and opens FormStabilo for each case. SelezionaElaboraMyProgramSetCellSize fills the
' shared arrays FileTrovato and NumeroFileTrovati, indexed by case and then by file, and the title
' refresh reads NumeroFileTrovati by list row. Checking an item raises ItemCheck, which can
' uncheck the others, and then ItemChecked, which rebuilds the title. Option Compare Text makes
' every plain string comparison in the file ignore case.
Option Compare Text

Partial Friend Class FormProc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the selected cases one at a time in three passes: it collects and orders each case's
    ''' files, checks their headers unless administrator mode is on, then loads each case's first
    ''' image and opens FormStabilo modally. Any runtime error jumps to OnError, which ends the
    ''' program.
    ''' </summary>
    Private Sub SelezionaElaboraMyProgramSetCellSize()
        On Error GoTo OnError

        Dim Msg As String, kase As Short
        Dim txt_dir As String, txt_file As String
        Dim MyProgramCMD As String
        Dim NomeFile As String
        Dim TitoloFile As String
        Dim AnnoFile As String
        Dim MeseFile As String
        Dim GiornoFile As String
        Dim OraFile As String
        Dim MinutoFile As String
        Dim SecondoFile As String
        Dim FileImmagine As String
        Dim NomeCommento As String
        Dim NomeMaschera As String
        Dim I As Integer, J As Integer, CounterCaseElaborati As Integer

        Dim PathTrovato As String
        Dim NomeCaso() As Object
        Dim TempNomeFile As String
        Dim LunghezzaStringa(,) As Short
        Dim NomeFileTemp As String
        Dim ID As String
        Dim Temp As String
        Dim MyForm As Object

        Dim R As Short, Q As Short, C As Integer
        Dim LunghezzaStringaTemp As Short
        Dim NumeroTipoPrimoFileValido As Short, PosizioneFileDaScambiare As Short
        Dim PosizioneFileMinimo As Short, TipoPrimoFileValido As Short
        Dim TipoFileMinimo As Short, TipoFileTemp As Short
        Dim TrovatoMinimo As Boolean
        Dim DaAprire As Object

        Dim iSuccess As Integer


        Dim errMsg As String

        Dim TempString As String
        Dim StringaLetta As String

        Dim NomeFileElaborazione30 As String
        Dim NomeDirectoryElaborazione30 As String

        Dim NumeroMassimoCellDaCreare As Short


        ' Upper bound on files per case; a case with more than 500 matching files indexes past
        ' FileTrovato and lands in OnError.
        NumeroMassimoCellDaCreare = 500

        ' Rows are cases and columns are files, both used from index 1, so slot 0 is left empty.
        ReDim FileTrovato(Automorf1.NumeroMassimoFilesFolder, NumeroMassimoCellDaCreare)
        ReDim NumeroFileTrovati(Automorf1.NumeroMassimoFilesFolder)
        ReDim NomeCaso(Automorf1.NumeroMassimoFilesFolder)

        CounterCaseElaborati = 0
        ' Globals are reset here so that state left by an earlier run cannot leak into this one.
        NumeroPaginaAttivaGlob = 1
        NomeFilePrecedenteFormAutocount = ""

        NomeFileElaborazione = ""
        FlagVisualizzazioneAutocount = True
        FlagMinimizzaFinestraAutocount = False
        FlagElaborazioneTerminata = False


        ' The magnification file must load first; if it fails, the error path shows a message and
        ' terminates.
        If Automorf1.CaricaAbMagnificationFile = errMiscNoError Then
            GoTo LoadingDone
        Else
            Beep()
            GoTo OnError
        End If
LoadingDone:


        For R = 1 To Automorf1.ContaFileSelezionati

            NomeFile = Trim(Automorf1.NomeFileSelezionato(R))
            ' One pending case blocks the whole run: a warning is shown and nothing is processed.
            If InStr(UCase(NomeFile), UCase("(Still to be processed)"), CompareMethod.Text) <> 0 Then
                NomeFile = "WARNING: IT IS NOT POSSIBLE TO PROCEED BECAUSE SOME FILE MUST STILL BE PROCESSED."
                Temp = "SELECT <Main menu " & Automorf1.Freccia & " Layer mask and lymphocyte density>"
                Automorf1.MsgFormMessage = NomeFile & vbLf & vbLf & Temp
                Automorf1.ButtonsFormMessage = 1
                Automorf1.ApriFormMessage(1)
                GoTo exitsub
            End If

            ' The cleaned name is written back so that the later passes and NomeCaso read the name
            ' without its list decorations.
            Automorf1.NomeFileSelezionato(R) = RipulisciNomeFile(Automorf1.NomeFileSelezionato(R))
            NomeFile = Trim(Automorf1.NomeFileSelezionato(R))
            TempString = ""
            C = 0
            ' A file belongs to the case when its name minus the last eight characters equals the
            ' case name; for example "CASE1.01ABCDE" (13 characters) reduces to "CASE1".
            For Q = 1 To Automorf1.NumeroTotaleFile
                LunghezzaStringaTemp = Len(Automorf1.NomeFile(Q))
                ' A name shorter than eight characters gives Mid$ a negative length, which raises
                ' an error and goes to OnError.
                StringaLetta = Mid$(Automorf1.NomeFile(Q), 1, LunghezzaStringaTemp - 8)
                TempString = StringaLetta
                If NomeFile = TempString Then
                    C = C + 1
                    FileTrovato(R, C) = Automorf1.NomeFile(Q)
                End If
            Next Q
            NumeroFileTrovati(R) = C

            ' Selection sort on the two-digit type field. Types 03, 01, 02 become 01, 03, 02 after
            ' I = 1, then 01, 02, 03 after I = 2.
            For I = 1 To NumeroFileTrovati(R) - 1
                TempNomeFile = FileTrovato(R, I)
                TipoPrimoFileValido = MyVal(MyLeft(MyRight(TempNomeFile, 7), 2))
                NumeroTipoPrimoFileValido = TipoPrimoFileValido
                PosizioneFileDaScambiare = 0
                For J = I + 1 To NumeroFileTrovati(R)
                    TempNomeFile = FileTrovato(R, J)
                    TipoFileTemp = MyVal(MyLeft(MyRight(TempNomeFile, 7), 2))
                    ' The strict comparison keeps the first of several equal minimum types as the
                    ' one swapped forward.
                    If TipoFileTemp < NumeroTipoPrimoFileValido Then
                        NumeroTipoPrimoFileValido = TipoFileTemp
                        PosizioneFileDaScambiare = J
                    End If
                Next J
                If PosizioneFileDaScambiare <> 0 Then
                    StringaLetta = FileTrovato(R, I)
                    FileTrovato(R, I) = FileTrovato(R, PosizioneFileDaScambiare)
                    FileTrovato(R, PosizioneFileDaScambiare) = StringaLetta
                End If
            Next I

        Next R

        ' Sized to one slot per selected case, with index 0 unused.
        ReDim FolderApertoGlob(Automorf1.ContaFileSelezionati)
        For R = 1 To Automorf1.ContaFileSelezionati

            NomeCaso(R) = Trim(Automorf1.NomeFileSelezionato(R))
            ' Base path of the case, with no extension; the data-file names below append to it.
            PathTrovato = PathFilesImmagini & "\" & NomeCaso(R)

            For Q = 1 To NumeroFileTrovati(R)

                TempString = PathFilesImmagini & "\" & FileTrovato(R, Q)
                NomeFileSequenzaDiElaborazione(R, Q) = TempString
                TipoFile = MyVal(MyLeft(MyRight(TempString, 7), 2))
                ID = MyLeft(MyRight(TempString, 3), 2)
                Temp = MyVal(MyLeft(MyRight(TempString, 5), 2))

                ' Each file's data-file name is the case path plus the file's two-character ID and
                ' Ext1GlobalString, joined by dots.
                NomeFileImageDataContatoreAutomatico(R, Q) = PathTrovato & "." & _
                MyLeft(MyRight(TempString, 3), 2) & "." & _
                Ext1GlobalString

            Next Q

        Next R

        ' The magnification is taken from the first case only: the characters after its last "-"
        ' are used, so "CASE12-40x" gives "40X".
        TempNomeFile = NomeCaso(1)
        ID = ""
        C = Len(TempNomeFile)
        While Mid(TempNomeFile, C, 1) <> "-" And C > 1
            ID = Mid(TempNomeFile, C, 1) & ID
            C = C - 1
        End While
        ' C stops at 1 when no "-" exists; a "-" in first position also ends there, so both cases
        ' give an empty magnification.
        If C > 1 Then
            Automorf1.IngrandimentoFileAcquisiti = UCase(ID)
        Else
            Automorf1.IngrandimentoFileAcquisiti = ""
        End If

        ' In administrator mode the header and calibration checks are skipped entirely.
        If FlagAdministratorEnabled_1 = False Then
            For R = 1 To Automorf1.ContaFileSelezionati
                For Q = 1 To NumeroFileTrovati(R)
                    TempString = NomeFileSequenzaDiElaborazione(R, Q)
                    ' A missing file is skipped without a message and the next file of the case is
                    ' tried.
                    If System.IO.File.Exists(TempString) Then
                        GoTo DoControllo
                    Else
                        GoTo FileInesistente
                    End If
DoControllo:
                    iSuccess = ReadGraphicsFilePostHeaderAndResolution(TempString)
                    Select Case iSuccess
                        Case errMiscNoError
                            ' A successful read leaves the inner loop, so the files after it in
                            ' that case are not read.
                            Exit For
                        Case errGraFileReadWriteError
                            Beep()
                            TempString = "ERROR: MISMATCH BETWEEN CURRENT CALIBRATION AND CALIBRATION EMBEDDED IN GRAPHICS FILES!"
                            Temp = "(AT RISK OF ERRORS) YOU CAN TRY TO REMOVE FILE CHECKS: " & _
                            "(Setup " & Automorf1.Freccia & " Advanced " & Automorf1.Freccia & " File checks)."
                            Automorf1.MsgFormMessage = TempString & vbLf & vbLf & Temp
                            Automorf1.ButtonsFormMessage = 2
                            Automorf1.ApriFormMessage(1)
                            ' Each fatal result restores the starting calibrations, shows the
                            ' restart message, closes the form and sets FlagForceEnd before
                            ' leaving.
                            Automorf1.RipristinaCalibrazioniIniziali()
                            Automorf1.MsgRestartMyProgramBasic((""))
                            Close()
                            FlagForceEnd = True
                            Exit Sub
                        Case errProExecutionFile, errExecutionFileNotFound
                            Automorf1.RipristinaCalibrazioniIniziali()
                            Automorf1.MsgRestartMyProgramBasic((""))
                            Close()
                            FlagForceEnd = True
                            Exit Sub
                        Case errFileNameDoesntMatch
                            TempString = "INFO: THE CORRECT FILENAME IS <" & Automorf1.GlobalFileRightName & ">"
                            Automorf1.MsgFormMessage = TempString
                            Automorf1.ButtonsFormMessage = 2
                            Automorf1.ApriFormMessage(1)
                            Automorf1.RipristinaCalibrazioniIniziali()
                            Automorf1.MsgRestartMyProgramBasic((""))
                            Close()
                            FlagForceEnd = True
                            Exit Sub
                        Case errResolutionsMismatch
                            TempString = "WARNING: THE RESOLUTION OF ONE OR MORE FILES IS DIFFERENT"
                            Temp = "FROM THE RESOLUTION OF THE FILES USED FOR CALIBRATION"
                            Automorf1.MsgFormMessage = TempString & vbLf & vbLf & Temp
                            Automorf1.ButtonsFormMessage = 2
                            Automorf1.ApriFormMessage(1)
                            Automorf1.RipristinaCalibrazioniIniziali()
                            Automorf1.MsgRestartMyProgramBasic((""))
                            Close()
                            FlagForceEnd = True
                            Exit Sub
                        Case errGraFileInputError
                            TempString = "INFO: INPUT FILE ERROR."
                            Temp = "YOU CAN TRY TO REMOVE FILE CHECKS: " & _
                            "(Setup " & Automorf1.Freccia & " Advanced " & Automorf1.Freccia & " File checks)."
                            Automorf1.MsgFormMessage = TempString & vbLf & vbLf & Temp
                            Automorf1.ButtonsFormMessage = 2
                            Automorf1.ApriFormMessage(1)
                            Automorf1.RipristinaCalibrazioniIniziali()
                            Automorf1.MsgRestartMyProgramBasic((""))
                            Close()
                            FlagForceEnd = True
                            Exit Sub
                        Case errGetShortPathName, errGetLongPathName, errTooMuchGraphicsFilesInProgramFolder
                            Automorf1.RipristinaCalibrazioniIniziali()
                            Automorf1.MsgRestartMyProgramBasic((""))
                            Close()
                            FlagForceEnd = True
                            Exit Sub
                        Case Else
GestioneErrore:
                            ' Unlisted result codes are reported, and the check then moves on to
                            ' the next file.
                            Automorf1.MsgErrore(iSuccess, 0, "SelezionaElaboraMyProgramSetCellSize")
                    End Select
FileInesistente:
                Next Q
            Next R
        End If

        ' The form stays hidden while the cases run in the FormStabilo dialogs.
        Me.Visible = False

        For R = 1 To Automorf1.ContaFileSelezionati

            NumeroCasoInEsame = R
            TitoloCaso = NomeCaso(R)
            Automorf1.ContaVideateMisurate = NumeroFileTrovati(R)
            ' Only the first file of each case is loaded here; after sorting it is the one with
            ' the lowest type number.
            Q = 1
            TempNomeFile = PathFilesImmagini & "\" & FileTrovato(R, Q)
            OriginalBitmap = New Bitmap(IO.Path.GetFullPath(TempNomeFile))
            If PercentageResize < 100.0 Then
                ' Downscaling happens only below 100 percent, so DifferentialMap below matches the
                ' resized bitmap.
                OriginalBitmap = Automorf1.RidimensionaBitmap(OriginalBitmap, PercentageResize)
            End If
            ' Three entries per pixel across the width; a 640 by 480 bitmap gives indices 0 to
            ' 1919 by 0 to 479.
            ReDim DifferentialMap(OriginalBitmap.Width * 3 - 1, OriginalBitmap.Height - 1)

            Automorf1.GetInfoImmagine()

            NomeFileElaborazione = TempNomeFile
            NomeFileSequenzaDiElaborazione(R, Q) = NomeFileElaborazione
            NomeFileImmagineBianca = RicavaRootNomeFileImmagine(1, FileTrovato(R, Q))
            NomeFileAreaLinfocitaria = RicavaRootNomeFileImmagine(2, FileTrovato(R, Q))
            ' An empty processing name stops the application at once with End.
            If NomeFileElaborazione = "" Then
                Beep()
                End
            End If


            ' ShowDialog blocks, so each case finishes before the next one starts.
            MyForm = New FormStabilo()
            MyForm.ShowDialog()
            MyForm.Dispose()

            ' Shared state and temporary files are reset after each case so the next case starts
            ' clean.
            ResetLightAutomorf()

            CancellazioneOrdinariaFilesTMP()

            ' A run stopped from the dialog leaves the loop without processing the remaining
            ' cases.
            If FlagElaborazioneTerminata = True Then
                Exit Sub
            End If

        Next R

        Exit Sub

OnError:
        ' Reset closes files opened through the VB file functions before the message; End then
        ' terminates the program.
        Reset()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (SelezionaElaboraMyProgramSetCellSize)"
        rit = DisplayMessaggio(Automorf1.TestoMessaggio, 0)
        End

' Reached only from the pending-case warning above.
exitsub:
    End Sub

    ''' <summary>
    ''' Counts the checked rows and their files and writes the count into the form title; in modes
    ''' 13 and 14 it also shows Button4 when the single checked case has a note.
    ''' </summary>
    Private Sub AggiornaTitoloeRigheFormProc()
        Dim NomeCaso As String

        Dim j As Integer, l As Integer
        Dim NumeroRigheSelezionate As Short
        Dim ContaFileInRigheSelezionate As Integer
        Dim NumeroFile As String

        NumeroFile = ""
        NumeroRigheSelezionate = 0
        ContaFileInRigheSelezionate = 0
        NomeCaso = ""

        With ListView1
            For j = 1 To .Items.Count
                If .Items(j - 1).Checked = True Then
                    ' Row j is read as case j in NumeroFileTrovati, so the array must follow the
                    ' list's row order.
                    ContaFileInRigheSelezionate = ContaFileInRigheSelezionate + NumeroFileTrovati(j)
                    NumeroRigheSelezionate = NumeroRigheSelezionate + 1
                    NomeCaso = .Items(j - 1).Text
                    ' Text from the first "(" onward is list decoration, so NumeroFile keeps only
                    ' the name; with several rows checked the last one wins.
                    l = InStr(NomeCaso, "(", CompareMethod.Text)
                    If l <> 0 Then
                        NomeCaso = MyLeft(NomeCaso, l - 1)
                    End If
                    NumeroFile = Trim(NomeCaso)
                End If
            Next j
        End With

        ' Modes 4 and 5 report only a row count; with nothing checked NomeCaso stays empty and the
        ' bare title is used.
        If TipoSelezioneFormProc = 4 Or TipoSelezioneFormProc = 5 Then
            If NumeroRigheSelezionate > 0 Then NomeCaso = "   (" & Trim(Str(NumeroRigheSelezionate)) & " file" & Plural(NumeroRigheSelezionate) & " selected)"
            Me.Text = TitoloFormProc & NomeCaso
        Else
            If NumeroRigheSelezionate = 1 And (TipoSelezioneFormProc = 13 Or TipoSelezioneFormProc = 14) Then
                ' The note check looks at the first file of the case, built as name + ".01" +
                ' program identifier + image extension.
                NomeCaso = PathFilesImmagini & "\" & NumeroFile & ".01" & UCase(IdentificativoProgramma) & ExtGeneraleFilesImmagini
                If CheckNote(NomeCaso) = 1 Then
                    Button4.Visible = True
                Else
                    Button4.Visible = False
                End If
            End If
            ' Button4 is tied to exactly one checked case; it is hidden for none or for several.
            If NumeroRigheSelezionate = 0 Or NumeroRigheSelezionate > 1 Then Button4.Visible = False
            If NumeroRigheSelezionate > 0 Then NomeCaso = "   (" & Trim(Str(NumeroRigheSelezionate)) & " case" & Plural(NumeroRigheSelezionate) & " - " _
            & Trim(Str(ContaFileInRigheSelezionate)) & " file" & Plural(ContaFileInRigheSelezionate) & " selected)"
            Me.Text = TitoloFormProc & NomeCaso
        End If

    End Sub
    ''' <summary>
    ''' Fires after the check state changes, so the count includes the new state.
    ''' </summary>
    Private Sub ListView1_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView1.ItemChecked
        AggiornaTitoloeRigheFormProc()
    End Sub

    ''' <summary>
    ''' Without multi-select, checking or unchecking one item unchecks all the others, and each of
    ''' those changes raises ItemChecked again.
    ''' </summary>
    Private Sub ListView1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView1.ItemCheck
        Dim i As Integer
        If MyMultiSelectFlag = False Then
            With ListView1
                For i = 0 To .Items.Count - 1
                    If i <> e.Index Then .Items(i).Checked = False
                Next i
            End With
        End If
    End Sub

    ''' <summary>
    ''' Blanks the first occurrence of each list marker with spaces, then trims. "CASE1 (Note +)"
    ''' becomes "CASE1"; a marker in the middle leaves its spaces inside the name.
    ''' </summary>
    Private Function RipulisciNomeFile(ByVal NomeFileInput As String)
        Dim TempStr1 As String, TempStr2 As String
        Dim NomeFileTemp As String, SpaceDimension As Short
        Dim IndexTemp As Integer

        NomeFileTemp = Trim(NomeFileInput)
        TempStr2 = "(Still to be processed)"
        IndexTemp = InStr(UCase(NomeFileTemp), UCase(TempStr2), CompareMethod.Text)
        ' The Mid$ statement overwrites in place and never lengthens the string; if fewer
        ' characters remain than requested, it stops at the end.
        If IndexTemp <> 0 Then Mid$(NomeFileTemp, IndexTemp, Len(TempStr2)) = Space(Len(TempStr2))

        TempStr2 = "(" & Ext2GlobalString & " ="
        ' Twelve characters covers the marker and the text that follows it inside the parentheses.
        SpaceDimension = 12
        IndexTemp = InStr(UCase(NomeFileTemp), UCase(TempStr2), CompareMethod.Text)
        If IndexTemp <> 0 Then Mid$(NomeFileTemp, IndexTemp, SpaceDimension) = Space(SpaceDimension)

        TempStr2 = "(" & Ext1GlobalString & " ="
        SpaceDimension = 12
        IndexTemp = InStr(UCase(NomeFileTemp), UCase(TempStr2), CompareMethod.Text)
        If IndexTemp <> 0 Then Mid$(NomeFileTemp, IndexTemp, SpaceDimension) = Space(SpaceDimension)

        TempStr2 = "(Note +)"
        SpaceDimension = 8
        IndexTemp = InStr(UCase(NomeFileTemp), UCase(TempStr2), CompareMethod.Text)
        If IndexTemp <> 0 Then Mid$(NomeFileTemp, IndexTemp, SpaceDimension) = Space(SpaceDimension)

        TempStr1 = "(n°"
        ' Seven characters covers the count marker and the digits that follow it.
        SpaceDimension = 7
        IndexTemp = InStr(NomeFileTemp, TempStr1, CompareMethod.Text)
        If IndexTemp <> 0 Then Mid$(NomeFileTemp, IndexTemp, SpaceDimension) = Space(SpaceDimension)

        TempStr1 = "(n."
        SpaceDimension = 7
        IndexTemp = InStr(NomeFileTemp, TempStr1, CompareMethod.Text)
        If IndexTemp <> 0 Then Mid$(NomeFileTemp, IndexTemp, SpaceDimension) = Space(SpaceDimension)

        NomeFileTemp = Trim(NomeFileTemp)

        RipulisciNomeFile = NomeFileTemp
    End Function

    ''' <summary>
    ''' Handles the OK button: archive or recover in modes 4 and 5, otherwise it collects the
    ''' checked cases and starts the automatic count.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> _
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        'OK BUTTON

        Dim i As Integer
        Dim j As Integer


        Dim NumeroCaso As Integer
        Dim TitoloCaso As String
        Dim NumeroFiles As Short
        Dim Msg As String, OutFile As String, FileDiTesto As String
        Dim Temp As String, TempNomeFile As String, TempNomeFile2 As String
        Dim TempLunghezza As Short
        Dim PrimaRiga As String, TitoloForm As String, FileNamePath As String
        Dim TempTitoloCaso As String
        Dim FlagTitoloCaso As Boolean, FlagModello() As Boolean
        Dim PathName As String, TempKar As String, TempString As String
        Dim DirectoryName As String, StringaDiComponenti() As String
        Dim DirExist As Object, SLN As Short

        Dim NomeFileWMN As String
        Dim TextWMN As String
        Dim NumeroRigheWMN As Short
        Dim NomeDirectory As String
        Dim ContaFiles As Short
        Dim NumeroRighe As Short
        Dim TempNomeFile3 As String
        Dim TempNomeFile4 As String
        Dim TempNomeFile5 As String
        Dim NomeFileTemp() As String
        Dim ElementoTrovato As Boolean
        Dim RootNomeFile As String


        Dim ApertaOutputFile As Boolean


        ' An empty list does nothing.
        If ListView1.Items.Count = 0 Then GoTo exitsub

        If TipoSelezioneFormProc = 4 Then
            ' Archive and recover each end the dialog here, so none of the setup below runs for
            ' them.
            Archivia()
            Close()
            Dispose()
            GoTo exitsub
        End If
        If TipoSelezioneFormProc = 5 Then
            Recupera()
            Close()
            Dispose()
            GoTo exitsub
        End If

        TitoloCaso = ""
        TempNomeFile = ""
        Msg = ""
        TempNomeFile2 = ""
        TempTitoloCaso = ""

        PrimaRiga = vbLf & vbCr & vbLf & vbCr


        FlagIdOutputFile = 1
        ContaFileSelezionati = 0


        ' The handler returns silently unless all three activation flags hold the expected values.
        If Not FlagActivation1 Then
            Exit Sub
        End If

        If FlagActivation2 <> 253 Then
            Exit Sub
        End If

        If FlagActivation3 <> 127290 Then
            Exit Sub
        End If

        ' Checked rows are packed into NomeFileSelezionato from index 1 in list order, and each
        ' name is cleaned on the way in.
        j = 0
        For i = 1 To ListView1.Items.Count
            If ListView1.Items(i - 1).Checked = True Then
                j = j + 1
                TempNomeFile = ListView1.Items(i - 1).Text
                NomeFileSelezionato(j) = RipulisciNomeFile(TempNomeFile)
            End If
        Next i

        ContaFileSelezionati = j

        ' With nothing checked, the user is warned and the form stays open.
        If ContaFileSelezionati = 0 Then
            Beep()
            TempNomeFile = "WARNING: NO ITEM HAS BEEN SELECTED"
            Automorf1.MsgFormMessage = TempNomeFile
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
            Exit Sub
        End If

        ' A notice is shown whenever the reference lymphocyte area is not the first choice.
        If FlagReferenceLymphocyteAreaSelection <> 1 Then
            TempNomeFile = "INFO: ACTIVE REFERENCE LYMPHOCYTE AREA IS SET TO:"
            TempNomeFile2 = "<" & UCase(LabelChooseAreaReference(FlagReferenceLymphocyteAreaSelection)) & ">"
            Automorf1.MsgFormMessage = TempNomeFile & vbLf & vbLf & TempNomeFile2
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
        End If

        ' Fit-to-screen mode 2 is switched to mode 1 and the resize is set to 100 percent, so the
        ' automatic analysis runs on full-size images.
        If FlagFitToScreen = 2 Then
            FlagFitToScreen = 1
            PercentageResize = 100.0
            TempNomeFile = "INFO: AUTOMATIC ANALYSIS WILL BE PERFORMED ON FULL SIZE IMAGES"
            Automorf1.MsgFormMessage = TempNomeFile
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
        End If

        ' Both arguments are passed as True; the run uses the selection gathered above.
        SelezionaElaboraContatoreAutomatico(True, True)
        GoTo exitsub


exitsub:

    End Sub

End Class
