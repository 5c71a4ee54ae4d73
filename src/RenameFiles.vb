Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Image capture > Automated processing (RenameFilesFormType 1) and Manual processing (2): the
''' graphics files of the Capture in progress folder, in saving order, get the names
''' "case-antibody-site-magnification.nnM.ext" and go to the Image analysis folder
''' (RinominaFilesAcquisiti). Manual: one site and its number of images at a time. Automated: the
''' images per antibody and site of the automation setup (NomeFileMyProgramRenameSequence).
''' </summary>
Public Class RenameFiles

    ''' <summary>
    ''' Window title without the magnification suffix; it is chosen once in RenameFiles_Load from
    ''' RenameFilesFormType, 1 giving Automated and any other value Manual.
    ''' </summary>
    Dim TitoloProgrammaLoc As String
    ''' <summary>Full paths of the files in Capture in progress, from index 1, oldest first.</summary>
    Dim ElencoFiles() As String
    ''' <summary>Automation setup: images per antibody (1..6) and site (1..4).</summary>
    Dim NumeroImmaginiAutomazione(6, 4) As Integer
    ''' <summary>
    ''' 0 until a site button is checked, then 1..4 from the button's name; while it is 0 the manual
    ''' sequence label stays empty and a manual rename is refused.
    ''' </summary>
    Dim SitoSelezionato As Integer = 0
    ''' <summary>
    ''' True between the two clicks of ButtonAutomazione; only then are the four count boxes enabled
    ''' and their TextChanged writes into NumeroImmaginiAutomazione.
    ''' </summary>
    Dim FlagModificaAutomazione As Boolean = False

    ''' <summary>
    ''' The order of steps matters: IngrandimentoFormRename is set before anything calls
    ''' RadiceSequenza, and the automation counts are loaded before any antibody button is checked,
    ''' so MostraAutomazione shows the loaded values.
    ''' </summary>
    Private Sub RenameFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '............disabilita chiusura
        DisableX(Me)

        '............setta titolo
        If RenameFilesFormType = 1 Then
            TitoloProgrammaLoc = AcronimoGlobalString & " - Automated processing"
        Else
            TitoloProgrammaLoc = AcronimoGlobalString & " - Manual processing"
        End If
        ' The upper-cased magnification becomes the last field of every root built by
        ' RadiceSequenza and stays fixed while the form is open.
        IngrandimentoFormRename = UCase(Magnification(FlagCalibrazioneAttiva))
        Me.Text = TitoloProgrammaLoc & "  (MAGNIFICATION = " & IngrandimentoFormRename & ")"

        ' FormShowImage shows the files of this folder.
        PathFilesInInput = PathImmaginiInAcquisizione

        '............anticorpi e siti
        If CaricaAbMagnificationFile() = 0 Then
            Me.Close()
            Exit Sub
        End If
        ' Buttons 1..6 stand for Antibody(1..6) by their number, which Anticorpo_CheckedChanged
        ' later reads back from the button name.
        ImpostaScelta(RadioButton1, Antibody(1))
        ImpostaScelta(RadioButton2, Antibody(2))
        ImpostaScelta(RadioButton3, Antibody(3))
        ImpostaScelta(RadioButton4, Antibody(4))
        ImpostaScelta(RadioButton5, Antibody(5))
        ImpostaScelta(RadioButton6, Antibody(6))
        ImpostaScelta(RadioButton7, StringaSedeCampionamento1)
        ImpostaScelta(RadioButton8, StringaSedeCampionamento2)
        ImpostaScelta(RadioButton9, StringaSedeCampionamento3)
        ImpostaScelta(RadioButton10, StringaSedeCampionamento4)
        Label7.Text = StringaSedeCampionamento1
        Label8.Text = StringaSedeCampionamento2
        Label9.Text = StringaSedeCampionamento3
        Label10.Text = StringaSedeCampionamento4
        ' A count box is shown only for a named site, the same test SitoEsistente applies when the
        ' automated total is summed.
        TextBox1.Visible = (StringaSedeCampionamento1 <> "")
        TextBox2.Visible = (StringaSedeCampionamento2 <> "")
        TextBox3.Visible = (StringaSedeCampionamento3 <> "")
        TextBox4.Visible = (StringaSedeCampionamento4 <> "")

        '............manuale o automatico
        GroupBox4.Visible = (RenameFilesFormType = 2)
        GroupBox5.Visible = (RenameFilesFormType = 1)
        ' Only Automated mode reads the setup file; in Manual mode NumeroImmaginiAutomazione keeps
        ' its initial zeros.
        If RenameFilesFormType = 1 Then CaricaSequenzaRinomina()

        ' The antibody and the number of images chosen last time are kept.
        Select Case AntibodyIndex
            Case 1 : RadioButton1.Checked = RadioButton1.Visible
            Case 2 : RadioButton2.Checked = RadioButton2.Visible
            Case 3 : RadioButton3.Checked = RadioButton3.Visible
            Case 4 : RadioButton4.Checked = RadioButton4.Visible
            Case 5 : RadioButton5.Checked = RadioButton5.Visible
            Case 6 : RadioButton6.Checked = RadioButton6.Visible
        End Select
        ' The image count of the last manual rename refills the box; at 0 the box keeps its
        ' designer text.
        If NumImagesSeq > 0 Then TextImmagini.Text = Trim(Str(NumImagesSeq))

        ' AggiornaElencoFiles also calls AggiornaSequenza, so the prefix and sequence label are
        ' set by the end of Load.
        AggiornaElencoFiles()
        SettaColoriForm()
        TextAnno.Focus()

    End Sub

    ''' <summary>
    ''' An empty label hides the button; unchecking fires CheckedChanged, but both handlers return
    ''' at once for an unchecked button.
    ''' </summary>
    Private Sub ImpostaScelta(ByVal Scelta As RadioButton, ByVal Etichetta As String)
        Scelta.Text = Etichetta
        Scelta.Visible = (Etichetta <> "")
        Scelta.Checked = False
    End Sub

    ''' <summary>Reads the Capture in progress folder again into the list.</summary>
    Private Sub AggiornaElencoFiles()
        Dim i As Integer

        ' Slot 0 of the array is not a file, so UBound is the file count and a folder with no
        ' files gives 0 and an empty loop.
        ElencoFiles = ElencoFilesInAcquisizione()
        ListBox1.Items.Clear()
        For i = 1 To UBound(ElencoFiles)
            ListBox1.Items.Add(OttieniNomeFile(ElencoFiles(i)))
        Next i
        LabelNumeroFiles.Text = Trim(Str(UBound(ElencoFiles))) & " " & UCase(ActiveFileExt) & " file" & Plural(UBound(ElencoFiles)) & " (saving order)"
        ' Recomputed after every rereading, including the one that follows a rename, so the shown
        ' first number follows the current state.
        AggiornaSequenza()
    End Sub

    ''' <summary>
    ''' Case prefix "year-flag-number" from Set data, e.g. "24-B-000123"; "" while the data are
    ''' incomplete (year 1-99, flag A-Z or 0-9, number 1-999999).
    ''' </summary>
    Private Function GeneraTitoloCaso() As String
        ' Trim on all three fields; the flag is upper-cased here, so a lower-case letter passes
        ' the A-Z test below.
        Dim AnnoLoc As String = Trim(TextAnno.Text)
        Dim FlagLoc As String = UCase(Trim(TextFlag.Text))
        Dim NumeroLoc As String = Trim(TextNumero.Text)
        Dim t As Integer

        GeneraTitoloCaso = ""
        ' Length checks before the character checks: year 1-2 characters, number 1-6, flag exactly
        ' one.
        If AnnoLoc = "" Or Len(AnnoLoc) > 2 Or NumeroLoc = "" Or Len(NumeroLoc) > 6 Or Len(FlagLoc) <> 1 Then Exit Function
        ' Only ASCII digits 48-57 are accepted, so signs, decimal points and inner spaces make the
        ' prefix empty.
        For t = 1 To Len(AnnoLoc)
            If Asc(Mid(AnnoLoc, t, 1)) < 48 Or Asc(Mid(AnnoLoc, t, 1)) > 57 Then Exit Function
        Next
        For t = 1 To Len(NumeroLoc)
            If Asc(Mid(NumeroLoc, t, 1)) < 48 Or Asc(Mid(NumeroLoc, t, 1)) > 57 Then Exit Function
        Next
        If Not ((Asc(FlagLoc) >= 48 And Asc(FlagLoc) <= 57) Or (Asc(FlagLoc) >= 65 And Asc(FlagLoc) <= 90)) Then Exit Function
        ' After CompletaNumero to widths 2 and 6, an all-zero year or number is rejected; with the
        ' example in the summary, year "24", flag "b" and number "123" give "24-B-000123".
        AnnoLoc = CompletaNumero(AnnoLoc, 2)
        NumeroLoc = CompletaNumero(NumeroLoc, 6)
        If AnnoLoc = "00" Or NumeroLoc = "000000" Then Exit Function

        GeneraTitoloCaso = AnnoLoc & "-" & FlagLoc & "-" & NumeroLoc
    End Function

    ''' <summary>"case-antibody-site-magnification" of site 1..4 for the chosen antibody.</summary>
    Private Function RadiceSequenza(ByVal TitoloCaso As String, ByVal Sito As Integer) As String
        ' A site with no name leaves an empty field, giving a double dash in the root.
        Dim SitoLoc As String = ""
        Select Case Sito
            Case 1 : SitoLoc = StringaSedeCampionamento1
            Case 2 : SitoLoc = StringaSedeCampionamento2
            Case 3 : SitoLoc = StringaSedeCampionamento3
            Case 4 : SitoLoc = StringaSedeCampionamento4
        End Select
        ' The antibody comes from the shared AntibodyIndex, not from a parameter, so callers check
        ' that it is not 0 first; e.g. "24-B-000123", antibody "abc", site "x", magnification
        ' "40X" give "24-B-000123-ABC-X-40X".
        RadiceSequenza = UCase(TitoloCaso & "-" & Antibody(AntibodyIndex) & "-" & SitoLoc & "-" & IngrandimentoFormRename)
    End Function

    ''' <summary>Shows where the manual sequence starts.</summary>
    Private Sub AggiornaSequenza()
        ' Runs on every change of year, flag or number, of antibody or site, and after each folder
        ' reading.
        Dim TitoloCaso As String = GeneraTitoloCaso()

        TextPrefix.Text = TitoloCaso
        If TitoloCaso = "" Then
            TextPrefix.BackColor = Color.White
        Else
            TextPrefix.BackColor = Color.PaleGreen
        End If
        ' The label uses the same PrimoNumeroLiberoSequenza call on the same root as
        ' ButtonRinomina_Click, so it shows the number the next manual rename starts from.
        If TitoloCaso = "" Or AntibodyIndex = 0 Or SitoSelezionato = 0 Then
            LabelSequenza.Text = ""
        Else
            LabelSequenza.Text = "first n° of the sequence = " & Trim(Str(PrimoNumeroLiberoSequenza(RadiceSequenza(TitoloCaso, SitoSelezionato))))
        End If
    End Sub

    ''' <summary>
    ''' Validates in a fixed order, builds input/output name pairs by position in the oldest-first
    ''' list, then hands them to RinominaFilesAcquisiti; any failed check exits before that call, so
    ''' no file is renamed.
    ''' </summary>
    Private Sub ButtonRinomina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRinomina.Click
        Dim TitoloCaso As String
        Dim NumeroFilesTrovati As Integer
        Dim NumeroImmagini As Integer
        Dim PrimoNumero As Integer
        Dim Sito As Integer
        Dim k As Integer
        Dim n As Integer

        TitoloCaso = GeneraTitoloCaso()
        If TitoloCaso = "" Then
            Beep()
            MsgFormMessage = "WARNING: MISSING OUTPUT DATA" & vbLf & vbLf & "(CHECK <Set data>)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If
        If AntibodyIndex = 0 Then
            Beep()
            MsgFormMessage = "WARNING: YOU MUST SET AN ANTIBODY"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        ' The folder is read again here so the pairs match the disk at this moment, not the list
        ' shown earlier.
        AggiornaElencoFiles()
        NumeroFilesTrovati = UBound(ElencoFiles)
        If NumeroFilesTrovati = 0 Then
            Beep()
            MsgFormMessage = "WARNING: NO " & UCase(ActiveFileExt) & " FILE IN <" & UCase(NamePathImmaginiInAcquisizione) & "> FOLDER"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        ' Both arrays are used from index 1 up to n; slot 0 stays empty, matching ElencoFiles.
        ReDim ArrayNomeFilesRenameInput(NumeroFilesTrovati)
        ReDim ArrayNomeFilesRenameOutput(NumeroFilesTrovati)
        n = 0

        If RenameFilesFormType = 2 Then
            '............manuale: i primi N files per la sede scelta
            NumeroImmagini = MyVal(TextImmagini.Text)
            If SitoSelezionato = 0 Then
                Beep()
                MsgFormMessage = "WARNING: YOU MUST SET THE SITE"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Exit Sub
            End If
            If NumeroImmagini < 1 Or NumeroImmagini > 99 Then
                Beep()
                MsgFormMessage = "WARNING: NO. OF IMAGES IS INCORRECT (RANGE 1-99)"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Exit Sub
            End If
            ' More files than needed is allowed: only the N oldest are renamed and the rest stay
            ' in the folder.
            If NumeroImmagini > NumeroFilesTrovati Then
                Beep()
                MsgFormMessage = "WARNING: " & Trim(Str(NumeroFilesTrovati)) & " FILE" & UCase(Plural(NumeroFilesTrovati)) & " IN <" & UCase(NamePathImmaginiInAcquisizione) & "> FOLDER, " & Trim(Str(NumeroImmagini)) & " EXPECTED"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Exit Sub
            End If
            ' Stored before the number checks, so the next opening of the form refills this count
            ' even if this rename stops below.
            NumImagesSeq = NumeroImmagini
            PrimoNumero = PrimoNumeroLiberoSequenza(RadiceSequenza(TitoloCaso, SitoSelezionato))
            ' Example: first free number 95 and 6 images give 95 + 6 - 1 = 100 > 99, so nothing is
            ' renamed.
            If PrimoNumero + NumeroImmagini - 1 > 99 Then
                MessaggioSequenzaOltre99(SitoSelezionato)
                Exit Sub
            End If
            ' n starts at 0 and grows with k, so file k of the oldest-first list gets number
            ' PrimoNumero + k - 1; first free 4 with 3 images gives 4, 5 and 6.
            For k = 1 To NumeroImmagini
                n = n + 1
                ArrayNomeFilesRenameInput(n) = ElencoFiles(n)
                ArrayNomeFilesRenameOutput(n) = NomeFileRinominato(RadiceSequenza(TitoloCaso, SitoSelezionato), PrimoNumero + k - 1)
            Next k
        Else
            '............automatico: la sequenza dell'automation setup, sede dopo sede
            NumeroImmagini = 0
            ' Counts of unnamed sites are ignored even if set in the setup.
            For Sito = 1 To 4
                If SitoEsistente(Sito) Then NumeroImmagini = NumeroImmagini + NumeroImmaginiAutomazione(AntibodyIndex, Sito)
            Next Sito
            If NumeroImmagini = 0 Then
                Beep()
                MsgFormMessage = "WARNING: NO IMAGE IN THE AUTOMATION SETUP OF " & UCase(Antibody(AntibodyIndex)) & vbLf & vbLf & "(CLICK <Automation setup>)"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Exit Sub
            End If
            ' Unlike Manual mode, the file count must match the setup exactly.
            If NumeroImmagini <> NumeroFilesTrovati Then
                Beep()
                MsgFormMessage = "WARNING: " & Trim(Str(NumeroFilesTrovati)) & " FILE" & UCase(Plural(NumeroFilesTrovati)) & " IN <" & UCase(NamePathImmaginiInAcquisizione) & "> FOLDER, " & Trim(Str(NumeroImmagini)) & " EXPECTED BY THE AUTOMATION SETUP"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Exit Sub
            End If
            ' Sites take consecutive runs of the oldest-first list: with counts 2, 0, 3, 1 files
            ' 1-2 go to site 1, files 3-5 to site 3 and file 6 to site 4.
            For Sito = 1 To 4
                If SitoEsistente(Sito) And NumeroImmaginiAutomazione(AntibodyIndex, Sito) > 0 Then
                    PrimoNumero = PrimoNumeroLiberoSequenza(RadiceSequenza(TitoloCaso, Sito))
                    ' If a later site overflows, the pairs already built for earlier sites are
                    ' dropped too, as the exit comes before RinominaFilesAcquisiti.
                    If PrimoNumero + NumeroImmaginiAutomazione(AntibodyIndex, Sito) - 1 > 99 Then
                        MessaggioSequenzaOltre99(Sito)
                        Exit Sub
                    End If
                    For k = 1 To NumeroImmaginiAutomazione(AntibodyIndex, Sito)
                        n = n + 1
                        ArrayNomeFilesRenameInput(n) = ElencoFiles(n)
                        ArrayNomeFilesRenameOutput(n) = NomeFileRinominato(RadiceSequenza(TitoloCaso, Sito), PrimoNumero + k - 1)
                    Next k
                End If
            Next Sito
        End If
        ' Tells RinominaFilesAcquisiti how many pairs of the two arrays are filled.
        NumeroFilesDaRinominareGlob = n

        ' k is reused for the returned count of renamed files; the note text goes along with the
        ' files.
        k = RinominaFilesAcquisiti(TextNota.Text)

        ' The note is cleared and the report shown only when at least one file was renamed.
        If k > 0 Then
            TextNota.Text = ""
            MsgFormMessage = "INFO: " & Trim(Str(k)) & " FILE" & UCase(Plural(k)) & " RENAMED IN <" & UCase(NamePathFilesImmagini) & "> FOLDER"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If
        AggiornaElencoFiles()

    End Sub

    ''' <summary>
    ''' A site exists when its name is not empty; any number outside 1..4 counts as missing.
    ''' </summary>
    Private Function SitoEsistente(ByVal Sito As Integer) As Boolean
        Select Case Sito
            Case 1 : Return StringaSedeCampionamento1 <> ""
            Case 2 : Return StringaSedeCampionamento2 <> ""
            Case 3 : Return StringaSedeCampionamento3 <> ""
            Case 4 : Return StringaSedeCampionamento4 <> ""
        End Select
        Return False
    End Function

    ''' <summary>
    ''' The message names the site by its number 1..4, not by its label.
    ''' </summary>
    Private Sub MessaggioSequenzaOltre99(ByVal Sito As Integer)
        Beep()
        MsgFormMessage = "WARNING: SEQUENCE N° " & Trim(Str(Sito)) & " GOES BEYOND 99 IMAGES"
        ButtonsFormMessage = 1
        ApriFormMessage(1)
    End Sub

    '*********************************************************************************************
    ' AUTOMATION SETUP (DRABEMEX_FileRenameSequence.dat: images per antibody 1..6 and site 1..4)
    '*********************************************************************************************

    Private Sub CaricaSequenzaRinomina()
        ' Any error while reading closes the channel and warns; counts read before the error keep
        ' their new values, the rest their old ones.
        On Error GoTo Errore
        Dim k As Integer
        Dim i, j As Integer
        Dim NomeFileLoc As String = PathSetupMyProgram & "\" & NomeFileMyProgramRenameSequence

        ' A missing file means no setup yet: every count stays 0.
        If Not FileExists(NomeFileLoc) Then Exit Sub
        HF = New clsCompression2()
        k = FreeFile()
        FileOpen(k, NomeFileLoc, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ' After the common header come 24 items, antibody by antibody and site by site, the same
        ' order SalvaSequenzaRinomina writes.
        ReadFileCommonHeader(k)
        For i = 1 To 6
            For j = 1 To 4
                ' Each item is unpacked by clsCompression2.DecodeData2 from two hex digits per
                ' character and then turned into a number.
                NumeroImmaginiAutomazione(i, j) = MyVal(HF.DecodeData2(MyGet(k)))
            Next j
        Next i
        FileClose(k)
        Exit Sub
Errore:
        FileClose(k)
        MsgFormMessage = "WARNING: AUTOMATION SETUP FILE ERROR"
        ButtonsFormMessage = 1
        ApriFormMessage(1)
    End Sub

    Private Sub SalvaSequenzaRinomina()
        Dim k As Integer
        Dim i, j As Integer
        Dim NomeFileLoc As String = PathSetupMyProgram & "\" & NomeFileMyProgramRenameSequence

        HF = New clsCompression2()
        ' Deleted first, because a Binary open writes over an existing file without shortening it,
        ' which would leave old bytes after the new items.
        If FileExists(NomeFileLoc) Then Kill(NomeFileLoc)
        k = FreeFile()
        FileOpen(k, NomeFileLoc, OpenMode.Binary, OpenAccess.Write)
        WriteFileCommonHeader(k)
        For i = 1 To 6
            For j = 1 To 4
                ' All 24 counts are written, not only those of the chosen antibody; Str puts a
                ' leading space before a non-negative number, and that space is packed too.
                MyPut(k, HF.EncodeData2(Str(NumeroImmaginiAutomazione(i, j))))
            Next j
        Next i
        ' No error handler here, so a write failure reaches ButtonAutomazione_Click.
        FileClose(k)
    End Sub

    ''' <summary>Shows the automation setup of the chosen antibody.</summary>
    Private Sub MostraAutomazione()
        If AntibodyIndex = 0 Then Exit Sub
        ' Setting Text fires TextBoxAutomazione_TextChanged, which stores only while editing and
        ' then writes back the same value.
        TextBox1.Text = Trim(Str(NumeroImmaginiAutomazione(AntibodyIndex, 1)))
        TextBox2.Text = Trim(Str(NumeroImmaginiAutomazione(AntibodyIndex, 2)))
        TextBox3.Text = Trim(Str(NumeroImmaginiAutomazione(AntibodyIndex, 3)))
        TextBox4.Text = Trim(Str(NumeroImmaginiAutomazione(AntibodyIndex, 4)))
    End Sub

    ''' <summary>
    ''' First click enables the boxes, the second saves the whole table to disk and disables them;
    ''' without an antibody neither happens.
    ''' </summary>
    Private Sub ButtonAutomazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAutomazione.Click
        If AntibodyIndex = 0 Then
            Beep()
            MsgFormMessage = "WARNING: YOU MUST SET AN ANTIBODY"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If
        If Not FlagModificaAutomazione Then
            FlagModificaAutomazione = True
            ButtonAutomazione.Text = "Save setup"
        Else
            FlagModificaAutomazione = False
            ButtonAutomazione.Text = "Automation setup"
            SalvaSequenzaRinomina()
        End If
        TextBox1.Enabled = FlagModificaAutomazione
        TextBox2.Enabled = FlagModificaAutomazione
        TextBox3.Enabled = FlagModificaAutomazione
        TextBox4.Enabled = FlagModificaAutomazione
    End Sub

    Private Sub TextBoxAutomazione_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged, TextBox2.TextChanged, TextBox3.TextChanged, TextBox4.TextChanged
        ' The shared handler finds its site from the last character of the box name: TextBox3
        ' writes site 3.
        Dim Casella As TextBox = sender
        Dim Valore As Integer

        If Not FlagModificaAutomazione Or AntibodyIndex = 0 Then Exit Sub
        Valore = MyVal(Casella.Text)
        ' Out-of-range values become "0"; setting that text fires this handler again, which stores
        ' 0 for the site.
        If Valore < 0 Or Valore > 99 Then
            Beep()
            Casella.Text = "0"
            Exit Sub
        End If
        NumeroImmaginiAutomazione(AntibodyIndex, CInt(MyRight(Casella.Name, 1))) = Valore
    End Sub

    '*********************************************************************************************

    Private Sub Anticorpo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged, RadioButton6.CheckedChanged
        Dim Scelta As RadioButton = sender
        If Not Scelta.Checked Then Exit Sub
        ' "RadioButton" has 11 characters, so Mid from 12 gives the number: RadioButton4 gives
        ' antibody 4.
        AntibodyIndex = CInt(Mid(Scelta.Name, 12))
        MostraAutomazione()
        AggiornaSequenza()
    End Sub

    Private Sub Sito_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged, RadioButton8.CheckedChanged, RadioButton9.CheckedChanged, RadioButton10.CheckedChanged
        Dim Scelta As RadioButton = sender
        If Not Scelta.Checked Then Exit Sub
        ' The site buttons are RadioButton7..10, so subtracting 6 gives sites 1..4.
        SitoSelezionato = CInt(Mid(Scelta.Name, 12)) - 6
        AggiornaSequenza()
    End Sub

    Private Sub Dati_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextAnno.TextChanged, TextFlag.TextChanged, TextNumero.TextChanged
        AggiornaSequenza()
    End Sub

    Private Sub ButtonRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRefresh.Click
        AggiornaElencoFiles()
    End Sub

    ''' <summary>Ctrl + click on a file shows it (FormShowImage, which clears CtrlPress).</summary>
    Private Sub ListBox1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListBox1.MouseDown
        ' IndexFromPoint gives -1 for a click below the last item, which the check below ignores.
        Dim Indice As Integer = ListBox1.IndexFromPoint(e.Location)

        VerificaPressioneShiftAltCtrl()
        If Not CtrlPress Or Indice < 0 Then Exit Sub
        ' Only the file name is passed; the folder comes from PathFilesInInput, set in Load.
        StringaNomeFile = ListBox1.Items(Indice)
        Dim FormImmagine As New FormShowImage
        FormImmagine.ShowDialog()
    End Sub

    Private Sub ButtonHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHelp.Click
        Dim i As Integer
        Dim LStr() As String

        If RenameFilesFormType = 1 Then
            LStr = AutomorfHelpLabels.AUTOMATED_RENAMING_HELP()
        Else
            LStr = AutomorfHelpLabels.MANUAL_RENAMING_HELP()
        End If
        MyCommonJustifyHelpText(LStr)
        ' The form is hidden while the help text is shown and visible again once ApriFormMessage
        ' returns.
        Me.Visible = False
        MsgFormMessage = ""
        ' LStr is used from index 1.
        For i = 1 To UBound(LStr)
            MsgFormMessage = MsgFormMessage & LStr(i) & vbCrLf
        Next
        ButtonsFormMessage = 255
        ApriFormMessage(1)
        Me.Visible = True
    End Sub

    Private Sub ButtonEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEsci.Click
        Me.Close()
    End Sub

    Private Sub SettaColoriForm()

        ' The shared colours are OLE colour values, turned into Color by ColorTranslator.FromOle.
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        LabelNumeroFiles.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        LabelNumeroFiles.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        For Each Gruppo As Control In New Control() {GroupBox1, GroupBox2, GroupBox3, GroupBox4, GroupBox5, GroupBox6}
            Gruppo.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Next
        For Each Comando As Button In New Button() {ButtonRefresh, ButtonHelp, ButtonEsci, ButtonRinomina, ButtonAutomazione}
            Comando.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
            Comando.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Next
        ' DoEvents handles pending window messages so the new colours are painted before Load
        ' ends.
        Application.DoEvents()

    End Sub

End Class
