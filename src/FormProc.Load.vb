' Sets up FormProc's list of files or cases as the form loads, in one of the modes chosen by
' TipoSelezioneFormProc: 4 stores analysis data, 5 recovers stored archives, and 13 and 14 list
' image cases. Names move from a folder listing in lstFileList0 through a name filter into
' lstFileList1, then into the 1-based NomeFile array, and from there into grouped keys that fill
' ListView1 with one row per case. Results are written to module-level arrays and counters rather
' than returned. Any runtime error goes to ForceError2, which reports it and ends the program.
' Under Option Compare Text every =, <> and InStr here ignores case, so the UCase calls shape the
' stored strings more than the matching.
Option Compare Text

Partial Friend Class FormProc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does all setup in one pass and in this order: pick the mode's folder and size, filter the
    ''' names, group them into cases, count the files per case, then lay out the controls and centre
    ''' the form. The early exits call Me.Close and return before the Visible = True at the end. The
    ''' calibration exits and the user-abort exit also set FlagForceEnd.
    ''' </summary>
    Private Sub FormProc_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim NumeroFilesControllati, NumeroF2 As Integer
        Dim LarghezzaForm, AltezzaForm As Integer

        ' From here on, any runtime error jumps to ForceError2, including an index past an array
        ' bound. That handler never returns to the caller: it shows a message and ends the
        ' application.
        On Error GoTo ForceError2

        Dim Counter, Counter1, Counter2, Counter3, Counter4, LocationPoint, sta As Integer
        Dim SiteAntibodyCode As Short
        Dim X, Y, TemporaryString, Appoggio, TestoLabelFileCount, TipoEstensione, NomeFileDebug, FileIcsName, NomeFileVerificaNote, TestoTitolo2, TestoTitolo3 As String
        Dim ACapo As String = vbCrLf

        ' Both arrays are used from index 1 and sized to NumeroMassimoFilesFolder. An index beyond
        ' that raises an error that is routed to ForceError2.
        ReDim NumeroFileTrovati(NumeroMassimoFilesFolder)
        ReDim NomeFileArchivi(NumeroMassimoFilesFolder)

        Dim Radice As String
        Dim Trovato As Short
        Dim ContaFileArcivi As Byte
        Dim WBNumeroFileAnalizzati, NumeroFileTrovatiIcs, NumeroFileTrovatiNotIcs, NumeroFileTrovatiImmagine, NumeroFileAnalizzati As Integer
        Dim WBPercentualeFile, FileEscluso As Byte
        Dim FlagArchivi As Boolean = False
        Dim NotaCaseString As String
        Dim NumeroFileElaborati As Integer = 0
        Dim TestStringa As String = ""

        LarghezzaImmagineOriginale = 0

        ' When FlagActivation3 holds this value the handler returns before any setup, so none of
        ' the colours, lists or layout below are applied.
        If FlagActivation3 = -89123 Then
            Exit Sub
        End If

        DisableX(Me)

        ' Mode 14 uses colour set 2; modes 4, 5 and 13 use set 1.
        If TipoSelezioneFormProc < 14 Then
            ImpostaColoriAttivi(1)
        Else
            ImpostaColoriAttivi(2)
        End If

        SettaColoriForm()

        ' The form stays hidden with layout suspended while controls are moved and resized. Both
        ' are undone only at the end of the normal path.
        Me.Visible = False
        Me.SuspendLayout()

        Application.DoEvents()

        ' The dot is added so later code can match Right(name, Len(ext)) against the whole suffix
        ' and take MyRight(..., 3) as the bare extension; for example tif gives .tif and tif.
        ExtGeneraleFilesImmagini = "." & ActiveFileExt

        Button3.Visible = False

        Dim TemporaryValue4 As String
        Dim LarghezzaScreen, AltezzaScreen As Integer
        Dim Larg00, Alt00 As Integer

        Select Case TipoSelezioneFormProc
            Case 4
                ' Modes 4 and 5 need an active calibration. A zero FlagCalibrazioneAttiva closes
                ' the form and sets FlagForceEnd before returning.
                If FlagCalibrazioneAttiva = 0 Then
                    Beep()
                    MsgActivateCalibration()

                    Me.Close()
                    FlagForceEnd = True
                    Exit Sub
                End If

                TestStringa = "CASE SELECTION"
                LarghezzaForm = 500
                AltezzaForm = 620

                Me.Width = LarghezzaForm
                Me.Height = AltezzaForm

                ' With FlagArchivi False, the later NomeFile pass copies every filtered name
                ' without an extension check and without Trim or UCase.
                FlagArchivi = False
                'Acquisizione file sulla listbox
                If MyDirExists(PathFilesImmagini) = False Then
                    Beep()
                    Y = "WARNING: <" & NamePathFilesImmagini & "> FOLDER DOESN'T EXIST"
                    TestoTitolo3 = "CHECK <" & "Start " & Freccia & " #1 Set folders and labels" & ">"
                    MsgFormMessage = Y & vbLf & vbLf & TestoTitolo3
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    Me.Close()
                    Exit Sub
                Else
                    ' GetFiles returns full paths, and this mode does not sort them.
                    lstFileList0.DataSource = My.Computer.FileSystem.GetFiles(PathFilesImmagini)
                End If

            Case 5
                If FlagCalibrazioneAttiva = 0 Then
                    Beep()
                    MsgActivateCalibration()

                    Me.Close()
                    FlagForceEnd = True
                    Exit Sub
                End If
                TestStringa = "CASE SELECTION"
                LarghezzaForm = 500
                AltezzaForm = 620

                Me.Width = LarghezzaForm
                Me.Height = AltezzaForm

                ' Mode 5 lists the acquired-images folder, and the NomeFile pass keeps only names
                ' ending in ExtFilesArchivi.
                FlagArchivi = True
                'Acquisizione file sulla listbox
                If MyDirExists(PathImmaginiAcquisite) = False Then
                    Beep()
                    Y = "WARNING: <" & NamePathImmaginiAcquisite & "> FOLDER DOESN'T EXIST"
                    TestoTitolo3 = "CHECK <" & "Start " & Freccia & " #1 Set folders and labels" & ">"
                    MsgFormMessage = Y & vbLf & vbLf & TestoTitolo3
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    Me.Close()
                    Exit Sub
                Else
                    lstFileList0.DataSource = My.Computer.FileSystem.GetFiles(PathImmaginiAcquisite)
                End If

            ' Modes 13 and 14 use a 700-pixel form and keep only names ending in the dotted image
            ' extension.
            Case 13, 14
                'Nucleus selection
                TestStringa = "IMAGE SELECTION"
                LarghezzaForm = 700
                AltezzaForm = 620

                Me.Width = LarghezzaForm
                Me.Height = AltezzaForm

                FlagArchivi = True
                'Acquisizione file sulla listbox
                If MyDirExists(PathFilesImmagini) = False Then
                    Beep()
                    Y = "WARNING: <" & NamePathFilesImmagini & "> FOLDER DOESN'T EXIST"
                    TestoTitolo3 = "CHECK <" & "Start " & Freccia & " #1 Set folders and labels" & ">"
                    MsgFormMessage = Y & vbLf & vbLf & TestoTitolo3
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    Me.Close()
                    Exit Sub
                Else
                    ' In name order, as Windows lists a folder: the file counts are kept in scan order and
                    ' read back by the position of the sorted list (AggiornaTitoloeRigheFormProc).
                    lstFileList0.DataSource = My.Computer.FileSystem.GetFiles(PathFilesImmagini).OrderBy(Function(NomeLoc) NomeLoc, StringComparer.OrdinalIgnoreCase).ToList()
                End If

        End Select

        ' This count is of full paths. It is replaced below by the number of names kept in
        ' lstFileList1, and the later arrays are sized from that number.
        NumeroFileslstFileList1 = lstFileList0.Items.Count

        'controllo per il tipo DRABEMEX: per la branca di ricerca dei files elimino i files di archivio

        If TipoSelezioneFormProc = 5 Then
            WBNumeroFileAnalizzati = 0

            For Counter = 1 To NumeroFileslstFileList1
                ' Mode 5 keeps every name OttieniNomeFile returns for the trimmed, upper-cased
                ' path, so archives are not tested for the program letter.
                X = OttieniNomeFile(Trim(UCase(lstFileList0.Items(Counter - 1))))
                WBNumeroFileAnalizzati = WBNumeroFileAnalizzati + 1
                lstFileList1.Items.Add(X)
            Next Counter

            NumeroFileslstFileList1 = WBNumeroFileAnalizzati

            If NumeroFileslstFileList1 = 0 Then
                ' An empty list skips all grouping and goes straight to the not-found label at
                ' uscita.
                GoTo uscita
            End If
        Else
            WBNumeroFileAnalizzati = 0

            For Counter = 1 To NumeroFileslstFileList1
                X = OttieniNomeFile(Trim(UCase(lstFileList0.Items(Counter - 1))))
                FileEscluso = 0
                ' A name is kept only when its fifth character from the end is the program letter,
                ' which is the position just before a four-character extension. In CASE.01M.TIF
                ' (12 characters), position 8 is M. The length test comes first because OrElse
                ' short-circuits, so Mid never gets a start below 1.
                If Len(X) < 5 OrElse UCase(Mid(X, Len(X) - 4, 1)) <> UCase(IdentificativoProgramma) Then
                    FileEscluso = 1
                End If

                If FileEscluso = 0 Then
                    WBNumeroFileAnalizzati = WBNumeroFileAnalizzati + 1

                    lstFileList1.Items.Add(X)
                End If
            Next Counter

            NumeroFileslstFileList1 = WBNumeroFileAnalizzati

            If NumeroFileslstFileList1 = 0 Then
                GoTo uscita
            End If
        End If

        '--------------------------------------------

        If TipoSelezioneFormProc = 5 Then
            ' TemporaryValue4 is the suffix the NomeFile pass requires when FlagArchivi is True:
            ' ExtFilesArchivi for mode 5, and the dotted image extension for modes 13 and 14.
            TemporaryValue4 = ExtFilesArchivi
        Else
            TemporaryValue4 = ExtGeneraleFilesImmagini
        End If

        ContaFileSelezionati = 0
        ' The arrays are sized one above the kept count because they are filled from index 1.
        ReDim NomeFileSelezionato(NumeroFileslstFileList1 + 1)

        ReDim NumeroNucleiCasoSelezionato(NumeroFileslstFileList1 + 1)

        ReDim NomeFile(NumeroFileslstFileList1 + 1)

        WBNumeroFileAnalizzati = 0

        ' While Segnale is 1, ForceError2 reports any error as too many files. Segnale is cleared
        ' right after the loop, so later errors get the generic message.
        Segnale = 1 ''provvisorio
        For Counter = 1 To NumeroFileslstFileList1
            If FlagArchivi = True Then
                TemporaryString = Trim(UCase(lstFileList1.Items(Counter - 1)))
                ' Compares the last Len(TemporaryValue4) characters, for example the last four for
                ' .tif. A name must therefore end in the full dotted suffix.
                If UCase(Microsoft.VisualBasic.Right(TemporaryString, Len(TemporaryValue4))) = UCase(TemporaryValue4) Then
                    WBNumeroFileAnalizzati = WBNumeroFileAnalizzati + 1
                    NomeFile(WBNumeroFileAnalizzati) = TemporaryString
                End If
            Else
                ' Mode 4 copies each filtered name exactly as the list holds it.
                WBNumeroFileAnalizzati = WBNumeroFileAnalizzati + 1
                TemporaryString = lstFileList1.Items(Counter - 1)
                NomeFile(WBNumeroFileAnalizzati) = TemporaryString
            End If
        Next Counter
        Segnale = 0

        ' NumeroTotaleFile becomes the number of valid NomeFile entries. Every later loop over
        ' NomeFile stops there, not at the array bound.
        NumeroTotaleFile = WBNumeroFileAnalizzati

        NumeroFileAnalizzati = NumeroTotaleFile

        Dim SomeString As String
        If TipoSelezioneFormProc > 12 Then

            ' In modes 13 and 14 the region-count arrays take the active calibration's image size.
            ' Only names tagged with that calibration's magnification stay in NomeFile.
            DimXMatriceImSoglia = ImageWidthCalibration(FlagCalibrazioneAttiva)
            DimYMatriceImSoglia = ImageHeightCalibration(FlagCalibrazioneAttiva)
            ContatoreModificaArraysContaRegioni = 0
            RidimensionaArraysContaRegioni()

            NotaCaseString = UCase(Magnification(FlagCalibrazioneAttiva))

            WBNumeroFileAnalizzati = 0
            For Counter = 1 To NumeroTotaleFile
                SomeString = UCase(NomeFile(Counter))
                ' A name stays only if the magnification text first occurs after position 1 with a
                ' hyphen just before it. With 40X, CASE-40X.01M.TIF stays, while CASE40X.01M.TIF
                ' and names starting with 40X are dropped. Kept names are compacted toward the
                ' front in place, which works because the write index never passes the read index.
                LocationPoint = InStr(SomeString, NotaCaseString, vbTextCompare)
                If LocationPoint > 1 Then
                    If Mid(SomeString, LocationPoint - 1, 1) = "-" Then
                        WBNumeroFileAnalizzati = WBNumeroFileAnalizzati + 1
                        NomeFile(WBNumeroFileAnalizzati) = SomeString
                    End If
                End If
            Next Counter

            ' If no name carries this magnification, NumeroFilesControllati stays 0 and uscita
            ' shows the not-found text.
            If WBNumeroFileAnalizzati = 0 Then
                NumeroFilesControllati = 0
                GoTo uscita
            End If

            NumeroTotaleFile = WBNumeroFileAnalizzati

            NumeroFileAnalizzati = NumeroTotaleFile
        End If

        'preparazione array globale per branca di ricerca files

        If TipoSelezioneFormProc = 5 Then
        Else
            ' Mode 5 builds none of these arrays. For the other modes each is sized to the
            ' kept-name count, which bounds the number of distinct roots.
            ReDim RadiceComuneDeiFILE(NumeroFileslstFileList1)
            ReDim RadiceComuneDeiCASI(NumeroFileslstFileList1)

            ReDim ArrayFileDelleAreeLinfocitarie(NumeroFileslstFileList1)
            ContatoreRadiceComuneDeiFILE = 0
            ContatoreRadiceComuneDeiCASI = 0
            ContatoreFileDelleAreeLinfocitarie = 0
            For Counter = 1 To NumeroTotaleFile
                ' Names shorter than seven characters cannot hold the numbered suffix and are
                ' skipped.
                If Len(NomeFile(Counter)) < 7 Then
                    GoTo salta11
                End If

                ' The last seven characters carry a two-digit image number: 05M.TIF in
                ' CASE-40X.05M.TIF reads as 5. Only numbers from 1 to 99 make a name part of a
                ' case.
                X = MyRight(NomeFile(Counter), 7)
                SiteAntibodyCode = MyVal(MyLeft(X, 2))
                ' The duplicate search is linear. Trovato keeps the index of the last
                ' match, and 0 means the root is new, so each root is stored once.
                If SiteAntibodyCode >= 1 And SiteAntibodyCode <= 99 Then
                    ' The root drops eight characters, the seven read above plus the separator
                    ' before them, so CASE-40X.05M.TIF gives CASE-40X.
                    X = MyLeft(NomeFile(Counter), Len(NomeFile(Counter)) - 8)
                    Trovato = 0
                    For Counter3 = 1 To ContatoreRadiceComuneDeiFILE
                        Y = RadiceComuneDeiFILE(Counter3)
                        If X = Y Then
                            Trovato = Counter3
                        End If
                    Next Counter3

                    If Trovato = 0 Then
                        ContatoreRadiceComuneDeiFILE = ContatoreRadiceComuneDeiFILE + 1
                        RadiceComuneDeiFILE(ContatoreRadiceComuneDeiFILE) = X

                    End If
                End If
salta11:
            Next Counter

            ' Second grouping: the first 11 characters of each file root name a case. Roots that
            ' differ only after position 11 therefore collapse into one entry of
            ' RadiceComuneDeiCASI.
            For Counter = 1 To ContatoreRadiceComuneDeiFILE
                X = MyLeft(RadiceComuneDeiFILE(Counter), 11)
                Trovato = 0
                For Counter3 = 1 To ContatoreRadiceComuneDeiCASI
                    Y = RadiceComuneDeiCASI(Counter3)
                    If X = Y Then
                        Trovato = Counter3
                    End If
                Next Counter3

                If Trovato = 0 Then
                    ContatoreRadiceComuneDeiCASI = ContatoreRadiceComuneDeiCASI + 1
                    RadiceComuneDeiCASI(ContatoreRadiceComuneDeiCASI) = X

                End If

            Next Counter

            ' Scans every kept name in lstFileList1, not just NomeFile, and collects those whose
            ' last three characters equal Ext2GlobalString.
            For Counter = 1 To NumeroFileslstFileList1
                TemporaryString = Trim(UCase(lstFileList1.Items(Counter - 1)))

                If MyRight(TemporaryString, 3) = UCase(Ext2GlobalString) Then
                    ContatoreFileDelleAreeLinfocitarie = ContatoreFileDelleAreeLinfocitarie + 1
                    ArrayFileDelleAreeLinfocitarie(ContatoreFileDelleAreeLinfocitarie) = TemporaryString
                End If
            Next Counter
        End If
        '-------------

        ContaFileArchivi = 0

        ContaFileSelezionati = 0
        NumeroFilesControllati = 0
        ' Groups NomeFile into distinct keys, each stored once in first-seen order. Modes 4 and 5
        ' key on the first 11 characters; modes 13 and 14 key on the name minus its
        ' eight-character numbered suffix.
        For Counter = 1 To NumeroTotaleFile
            Select Case TipoSelezioneFormProc
                Case 4, 5
                    Appoggio = MyLeft(NomeFile(Counter), 11)
                    ' The local ContaFileArcivi is only a 0/1 found flag. ContaFileArchivi,
                    ' spelled with an h, is the running count of stored keys.
                    ContaFileArcivi = 0
                    For sta = 1 To ContaFileArchivi
                        If Appoggio = NomeFileArchivi(sta) Then
                            ContaFileArcivi = 1
                        End If
                    Next sta
                    If ContaFileArcivi = 0 Then
                        ContaFileArchivi = ContaFileArchivi + 1
                        NomeFileArchivi(ContaFileArchivi) = Appoggio
                    End If
                Case 13, 14
                    X = MyRight(NomeFile(Counter), 7)
                    SiteAntibodyCode = MyVal(MyLeft(X, 2))
                    ' This uses the same root rule as RadiceComuneDeiFILE, but here every name in
                    ' NomeFile yields a root, whatever its number.
                    Appoggio = MyLeft(NomeFile(Counter), Len(NomeFile(Counter)) - 8)

                    Trovato = 0
                    For Counter3 = 1 To ContaFileSelezionati
                        Y = NomeFileSelezionato(Counter3)
                        If Appoggio = Y Then
                            Trovato = Counter3
                        End If
                    Next Counter3

                    If Trovato = 0 Then
                        ContaFileSelezionati = ContaFileSelezionati + 1
                        NomeFileSelezionato(ContaFileSelezionati) = Appoggio
                    End If

            End Select
        Next Counter

        If TipoSelezioneFormProc = 4 Or TipoSelezioneFormProc = 5 Then

            ' Each 11-character key becomes one ListView row. The row count is what later chooses
            ' between the list and the not-found label.
            For Counter = 1 To ContaFileArchivi

                Appoggio = NomeFileArchivi(Counter)

                ListView1.Items.Add(Appoggio)

            Next Counter
            NumeroFilesControllati = ContaFileArchivi
        End If

        'calcolo file trovati
        If TipoSelezioneFormProc > 12 Then

            ' Restarted at 0 and raised once per root below, so in modes 13 and 14 it counts the
            ' listed cases.
            NumeroFilesControllati = 0
            TipoFormAttendere = 3

            ' The progress label is rewritten and DoEvents called on each step so the label
            ' repaints during the scan. CancellaControlli is paired with RipristinaControlli,
            ' which runs after the loop and on the abort path.
            FormAttendereNew.Show()

            FormAttendereNew.Label1.Text = "WAIT. PROCESSING IN PROGRESS  " & PuntinoChar & " " & PuntinoChar & " " & PuntinoChar

            Application.DoEvents()

            CancellaControlli()

            For Counter1 = 1 To ContaFileSelezionati
                If ContaFileSelezionati > 0 Then
                    ' Progress is the share of roots done: the third of eight roots gives 37.5.
                    PercentualeProgressioneGlobale = (Counter1 * 100) / ContaFileSelezionati

                    FormAttendereNew.Label1.Text = "WAIT. PROCESSING IN PROGRESS  " & PuntinoChar & " " & PuntinoChar & " " & PuntinoChar & "    (" & Trim(Str(PercentualeProgressioneGlobale)) & "%)"
                    Application.DoEvents()

                End If
                X = NomeFileSelezionato(Counter1)
                NumeroFileTrovatiIcs = 0
                NumeroFileTrovatiNotIcs = 0
                NumeroFileTrovatiImmagine = 0

                ' For each root, walks all kept names that start with the root and counts them by
                ' their last three characters: image files, Ext1GlobalString files and
                ' Ext2GlobalString files. Under Option Compare Text these tests ignore case, so
                ' upper-cased names still match a lower-case tif.
                For Counter2 = 1 To NumeroFileslstFileList1

                    FileIcsName = Trim(UCase(lstFileList1.Items(Counter2 - 1)))
                    Y = MyLeft(FileIcsName, Len(NomeFileSelezionato(Counter1)))

                    TipoEstensione = MyRight(FileIcsName, 3)
                    If Y = X Then
                        If TipoEstensione = MyRight(ExtGeneraleFilesImmagini, 3) Then
                            NumeroFileTrovatiIcs = NumeroFileTrovatiIcs + 1
                        End If
                        If TipoEstensione = Ext1GlobalString Then
                            NumeroFileTrovatiNotIcs = NumeroFileTrovatiNotIcs + 1
                        End If
                        If TipoEstensione = Ext2GlobalString Then
                            NumeroFileTrovatiImmagine = NumeroFileTrovatiImmagine + 1
                        End If
                    End If
                Next Counter2

                ' NumeroFileTrovati is sized to NumeroMassimoFilesFolder, so more roots than that
                ' raise an error into ForceError2.
                NumeroFileTrovati(Counter1) = NumeroFileTrovatiIcs

                TestoLabelFileCount = " (n. " & CompletaNumero(Trim(Str(NumeroFileTrovatiIcs)), 2) & ")"

                TestoTitolo2 = " (Still To be processed)"

                Select Case TipoSelezioneFormProc
                    Case 13
                        If NumeroFileTrovatiNotIcs > 0 Then
                            ' The ratio is a Double stored into the Byte WBPercentualeFile, so it
                            ' is rounded: 1 of 3 gives 33. A ratio over 255 cannot convert and
                            ' raises an overflow into ForceError2. So do Ext1 files with no image
                            ' files, because the division by zero gives infinity.
                            WBPercentualeFile = (NumeroFileTrovatiNotIcs * 100) / NumeroFileTrovatiIcs

                            TestoTitolo2 = " (" & Ext1GlobalString & " = " & CompletaNumero(Trim(Str(WBPercentualeFile)), 3) & "%)"

                        End If

                        ' Mode 13 totals Ext1 and Ext2 files over all roots. A nonzero total is
                        ' what shows the Delete analyses button.
                        NumeroFileElaborati = NumeroFileElaborati + NumeroFileTrovatiNotIcs + NumeroFileTrovatiImmagine

                    Case 14
                        If NumeroFileTrovatiNotIcs > 0 Then
                            WBPercentualeFile = (NumeroFileTrovatiNotIcs * 100) / NumeroFileTrovatiIcs

                            TestoTitolo2 = " (" & Ext1GlobalString & " = " & CompletaNumero(Trim(Str(WBPercentualeFile)), 3) & "%)"

                        End If

                        ' Mode 14 appends the Ext2 share to the Ext1 text. Ext2 files with no Ext1
                        ' files prompt the user. An answer of 2 undoes CancellaControlli, closes
                        ' both forms, sets FlagForceEnd and returns.
                        If NumeroFileTrovatiImmagine > 0 Then
                            WBPercentualeFile = (NumeroFileTrovatiImmagine * 100) / NumeroFileTrovatiIcs

                            TestoTitolo2 = TestoTitolo2 & " (" & Ext2GlobalString & " = " & CompletaNumero(Trim(Str(WBPercentualeFile)), 3) & "%)"
                            If NumeroFileTrovatiNotIcs = 0 Then
                                Y = "WARNING: THERE ARE <." & Ext2GlobalString & "> FILES WITHOUT CORRESPONDING <." & Ext1GlobalString & "> FILES."
                                ' The prompt's percent is progress through the roots: root 2 of 8
                                ' gives 25.
                                TestoTitolo3 = "DO YOU WANT TO PROCEED ANYWAY  (" & Trim(Str(CInt((Counter1 * 100) / ContaFileSelezionati))) & "%) ?"
                                MsgFormMessage = Y & vbLf & vbLf & TestoTitolo3
                                ButtonsFormMessage = 11
                                ApriFormMessage(1)
                                If ResponseFormMessage = 2 Then
                                    RipristinaControlli()
                                    FormAttendereNew.Close()
                                    Me.Close()
                                    FlagForceEnd = True
                                    Exit Sub
                                End If
                            End If
                        End If
                End Select

                ' Builds the name of the root's first numbered image: root CASE-40X with letter M
                ' and .tif gives the folder path plus CASE-40X.01M.tif. The row is marked when
                ' CheckNote returns 1 for it.
                NomeFileVerificaNote = PathFilesImmagini & "\" & X & ".01" & UCase(IdentificativoProgramma) & ExtGeneraleFilesImmagini

                If CheckNote(NomeFileVerificaNote) = 1 Then
                    TestoTitolo2 = TestoTitolo2 & " (Note +)"
                End If

                NumeroFilesControllati = NumeroFilesControllati + 1
                ' NumeroF2 sums image files over all roots for the title. As a local Integer it
                ' starts at 0.
                NumeroF2 = NumeroF2 + NumeroFileTrovatiIcs

                ListView1.Items.Add(X & TestoLabelFileCount & TestoTitolo2)
            Next Counter1
            RipristinaControlli()

            FormAttendereNew.Close()
            Application.DoEvents()

        End If

        ' From here each mode sets its title and chooses which buttons show. Button7 is hidden
        ' first, and each of the four listed modes turns it back on.
        Button7.Visible = False
        Select Case TipoSelezioneFormProc
            Case 4
                TitoloFormProc = "Store analysis data"
                MyMultiSelectFlag = True
                Button1.Visible = False
                Button2.Visible = False
                Button3.Visible = False

                Button4.Visible = False

                Button5.Visible = False
                Button6.Visible = False
                SelezioneGlobale.Visible = True
                DeselezioneGlobale.Visible = True

                TastoOK.Visible = False
                TextBox1.Visible = False

                SelezioneGlobale.Top = 130
                DeselezioneGlobale.Top = 130

                TastoTest.Left = SelezioneGlobale.Left
                TastoTest.Width = SelezioneGlobale.Width
                TastoTest.Enabled = False

                Button7.Visible = True
                Button7.Text = "OK"
                Button7.Left = SelezioneGlobale.Left
                ' Twice SelezioneGlobale's width plus 7, so a width of 80 gives 167.
                Button7.Width = SelezioneGlobale.Width * 2 + 7

            Case 5
                TitoloFormProc = "Recover stored analysis data"
                MyMultiSelectFlag = True
                Button2.Visible = False
                Button3.Visible = False
                Button4.Visible = False

                Button5.Visible = False
                Button6.Visible = False

                TastoOK.Visible = False
                TextBox1.Visible = False

                SelezioneGlobale.Visible = True
                DeselezioneGlobale.Visible = True

                ' Mode 5 raises the select pair to 85 to make room below it: Delete at 123, OK at
                ' 161, and the test and cancel buttons at 199, each 38 pixels apart.
                SelezioneGlobale.Top = 85
                DeselezioneGlobale.Top = 85

                Button1.Visible = True
                Button1.Text = "Delete"
                Button1.Left = SelezioneGlobale.Left
                Button1.Top = 123
                Button1.Width = SelezioneGlobale.Width * 2 + 7

                Button7.Visible = True
                Button7.Text = "OK"
                Button7.Top = 161
                Button7.Left = SelezioneGlobale.Left
                Button7.Width = SelezioneGlobale.Width * 2 + 7

                TastoTest.Top = 199

                TastoTest.Left = SelezioneGlobale.Left
                TastoTest.Width = SelezioneGlobale.Width
                TastoTest.Enabled = False

                TastoCan.Top = 199
                TastoCan.Left = DeselezioneGlobale.Left

            Case 13
                TitoloFormProc = TitoloSinteticoProgramma & ": "
                MyMultiSelectFlag = True

                SelezioneGlobale.Visible = True
                DeselezioneGlobale.Visible = True

                ' Delete analyses appears only when some root already has Ext1 or Ext2 files.
                If NumeroFileElaborati > 0 Then
                    Button2.Visible = True
                    Button2.Text = "Delete analyses"

                Else
                    Button2.Visible = False
                End If

                Button3.Visible = True

                Button4.Visible = False
                Button4.Text = "View note"

                Button7.Visible = True

            Case 14
                TitoloFormProc = TitoloSinteticoProgramma & ": Lymphocyte area  "
                MyMultiSelectFlag = True
                SelezioneGlobale.Visible = True
                DeselezioneGlobale.Visible = True

                Button2.Visible = False
                Button3.Visible = True
                Button4.Visible = False

                Button4.Text = "View note"

                Button5.Visible = False
                Button6.Visible = False

                TextBox1.Visible = False
                Button7.Visible = True

        End Select
        Me.Text = TitoloFormProc

        ' Modes 4 and 5 with at least one key jump past uscita. Their title gets no count, and the
        ' site and antibody arrays are not rebuilt.
        If (TipoSelezioneFormProc = 4 Or TipoSelezioneFormProc = 5) AndAlso NumeroFilesControllati > 0 Then
            GoTo skipstart
        End If
        If NumeroTotaleFile > 0 And ContaFileSelezionati = 0 Then
            MsgBox("Is default file extension correct? (current value = " & ExtGeneraleFilesImmagini & ")")
        End If

' Reached by the empty-list and no-magnification jumps as well as by fall-through.
' ContaFileSelezionati is cleared on all of these paths, while NomeFileSelezionato keeps its
' roots.
uscita:
        ContaFileSelezionati = 0

        If NumeroFilesControllati = 0 Then

            ' The mode-specific not-found texts are used only when the program letter is M,
            ' matched without regard to case under Option Compare Text. Any other letter gets a
            ' single generic line.
            If IdentificativoProgramma = "M" Then
                Label1.Visible = True

                Select Case TipoSelezioneFormProc

                    Case 4
                        TitoloFormProc = "Store analysis data"

                        Me.Text = TitoloFormProc

                        Button1.Visible = False
                        Button2.Visible = False
                        Button3.Visible = False
                        Button4.Visible = False
                        Button5.Visible = False
                        Button6.Visible = False
                        SelezioneGlobale.Visible = False
                        DeselezioneGlobale.Visible = False
                        TastoOK.Visible = False
                        TextBox1.Visible = False
                        Button7.Visible = False
                        TastoTest.Enabled = False
                        Y = "<Data file(s) not found>"
                        Label1.Text = Y

                    Case 5
                        TitoloFormProc = "Recover stored analysis data"
                        Me.Text = TitoloFormProc

                        Button1.Visible = False
                        Button2.Visible = False
                        Button3.Visible = False
                        Button4.Visible = False
                        Button5.Visible = False
                        Button6.Visible = False
                        SelezioneGlobale.Visible = False
                        DeselezioneGlobale.Visible = False
                        TastoOK.Visible = False
                        TextBox1.Visible = False
                        Button7.Visible = False
                        TastoTest.Enabled = False
                        Y = "<" & ExtFilesArchivi & " archive file(s) not found>"
                        Label1.Text = Y

                    ' Modes other than 4 and 5 keep the buttons visible but disabled, with setup
                    ' tips in the label.
                    Case Else
                        Y = "<" & ProgramGlobalString & " file(s) not found>"
                        Y = Y & ACapo & ACapo & "Tip: do you have set right file type in " & ApreComando & "Start " & Freccia & " #1 Set folders and labels" & ChiudeComando & "?"

                        Y = Y & ACapo & ACapo & "Tip: do you have renamed files in " & ApreComando & "Image capture" & ChiudeComando & "?"

                        Label1.Text = Y
                        Button1.Enabled = False

                        Button2.Enabled = False
                        Button3.Visible = True
                        Button3.Enabled = False
                        Button4.Enabled = False
                        Button5.Enabled = False
                        Button6.Enabled = False
                        SelezioneGlobale.Enabled = False
                        DeselezioneGlobale.Enabled = False
                        TastoOK.Enabled = False
                        TastoTest.Enabled = False
                        TextBox1.Enabled = False
                        Button7.Enabled = False

                End Select

                ListView1.Visible = False

            Else
                Label1.Visible = True
                Label1.Text = "<" & UCase(IdentificativoProgramma) & "> file(s) not found"
                ListView1.Visible = False
            End If
        Else
            Label1.Visible = False
            ListView1.Visible = True

            ' Appends the case and file counts. With NumeroFilesControllati 3 and NumeroF2 21, the
            ' title gains 3 case and No. 21 file, each followed by what Plural returns.
            TitoloFormProc = TitoloFormProc & "  " & Trim(Str(NumeroFilesControllati)) & " case" & Plural(NumeroFilesControllati) & " (No. " & Trim(Str(NumeroF2)) & " file" & Plural(NumeroF2) & ")"
            Me.Text = TitoloFormProc

            ' The site, antibody and combination lists are rebuilt from scratch: 4 site slots, 6
            ' antibody slots and 24 (6 x 4) combinations. ReDim without Preserve clears their old
            ' contents.
            GlobalSiteNum = 0
            GlobalAntibodyNum = 0
            GlobalAntibodySiteNum = 0
            ReDim GlobalSiteString(4)
            ReDim GlobalAntibodyString(6)
            ReDim GlobalAntibodySiteString(24)

            GlobalSiteString(1) = Trim(UCase(StringaSedeCampionamento1))
            GlobalSiteString(2) = Trim(UCase(StringaSedeCampionamento2))
            GlobalSiteString(3) = Trim(UCase(StringaSedeCampionamento3))
            GlobalSiteString(4) = Trim(UCase(StringaSedeCampionamento4))

            ' A configured site is kept if it appears anywhere in any kept name. Kept sites move
            ' to the front in order, and slots past GlobalSiteNum still hold their earlier text.
            For SiteAntibodyCode = 1 To 4
                If GlobalSiteString(SiteAntibodyCode) <> "" Then
                    Trovato = 0
                    For Counter4 = 1 To NumeroFileslstFileList1

                        TemporaryString = Trim(UCase(lstFileList1.Items(Counter4 - 1)))
                        If InStr(TemporaryString, GlobalSiteString(SiteAntibodyCode), vbTextCompare) <> 0 Then
                            Trovato = 1

                        End If
                    Next Counter4
                    If Trovato = 1 Then
                        GlobalSiteNum = GlobalSiteNum + 1
                        GlobalSiteString(GlobalSiteNum) = GlobalSiteString(SiteAntibodyCode)

                    End If
                End If

            Next SiteAntibodyCode

            For SiteAntibodyCode = 1 To 6
                If Antibody(SiteAntibodyCode) <> "" Then
                    Trovato = 0
                    For Counter4 = 1 To NumeroFileslstFileList1

                        TemporaryString = Trim(UCase(lstFileList1.Items(Counter4 - 1)))

                        ' The antibody is the text from position 13 up to the next hyphen:
                        ' ABCDEFGHIJK-CD20-40X.01M.TIF gives CD20. A name with no hyphen at or
                        ' after position 13 never matches.
                        LocationPoint = InStr(13, TemporaryString, "-", vbTextCompare)
                        Radice = ""
                        If LocationPoint > 0 Then Radice = UCase(Mid(TemporaryString, 13, LocationPoint - 13))

                        If LocationPoint > 0 AndAlso Radice = Trim(UCase(Antibody(SiteAntibodyCode))) Then
                            Trovato = 1

                        End If
                    Next Counter4
                    If Trovato = 1 Then
                        GlobalAntibodyNum = GlobalAntibodyNum + 1
                        GlobalAntibodyString(GlobalAntibodyNum) = Antibody(SiteAntibodyCode)

                    End If
                End If

            Next SiteAntibodyCode

            ' Combinations run antibody first: CD20 and CD3 with sites A and B give CD20-A,
            ' CD20-B, CD3-A and CD3-B. The count is GlobalAntibodyNum times GlobalSiteNum, at most
            ' 24.
            For Counter1 = 1 To GlobalAntibodyNum
                For Counter2 = 1 To GlobalSiteNum
                    GlobalAntibodySiteNum = GlobalAntibodySiteNum + 1
                    GlobalAntibodySiteString(GlobalAntibodySiteNum) = GlobalAntibodyString(Counter1) & "-" & GlobalSiteString(Counter2)
                Next Counter2
            Next Counter1
        End If
' Every path that goes on to show the form meets here for layout.
skipstart:

        ' ReDim without Preserve recreates the array, so every nucleus count starts at zero.
        ReDim NumeroGlobaleNuclei(NumeroMassimoNuclei)

        Label1.Width = LarghezzaForm
        Label1.Left = 0

        Label1.Top = 100

        ListView1.View = View.Details

        ListView1.LabelEdit = False
        ListView1.AllowColumnReorder = False
        ListView1.FullRowSelect = False

        ListView1.GridLines = False

        ListView1.MultiSelect = True
        ListView1.CheckBoxes = True

        ListView1.Sorting = SortOrder.Ascending

        ' A width of -2 makes the column fit its header text, CASE SELECTION or IMAGE SELECTION.
        ListView1.Columns.Add(TestStringa, -2, HorizontalAlignment.Left)

        ' Sizes follow the mode's form size, and storing the Double results in Integer properties
        ' rounds half to even. At width 700 the list is 595 wide and its Left of 47.5 is stored as
        ' 48; at 500 it is 425 wide and 32.5 becomes 32. A height of 620 gives Top 12 and Height
        ' 384.
        ListView1.Top = AltezzaForm * 2 / 100
        ListView1.Height = AltezzaForm * 62 / 100
        ListView1.Width = LarghezzaForm * 85 / 100
        ListView1.Left = (LarghezzaForm - ListView1.Width) / 2 - 5

        Application.DoEvents()

        GroupBox1.Top = ListView1.Top + ListView1.Height + 10

        GroupBox1.Left = (LarghezzaForm - GroupBox1.Width) / 2 - 5

        Application.DoEvents()

        ' The form height is recomputed to end 55 pixels below the group box. With the list at 12
        ' + 384, the box Top is 406, so the form is 461 plus the box height.
        AltezzaForm = GroupBox1.Top + GroupBox1.Height + 55

        Me.Height = AltezzaForm

        Application.DoEvents()

        LarghezzaScreen = Screen.PrimaryScreen.Bounds.Width
        AltezzaScreen = Screen.PrimaryScreen.Bounds.Height

        ' Centres the form on the primary screen: a 700-wide form on a 1920-wide screen gets Left
        ' 610.
        Larg00 = (LarghezzaScreen - Me.Width) / 2
        Alt00 = (AltezzaScreen - Me.Height) / 2

        Me.Left = Larg00
        Me.Top = Alt00

        ' TopMost keeps the dialog above other non-topmost windows.
        TopMost = True

        Me.ResumeLayout()
        Me.Visible = True
        Exit Sub

' Each branch first calls FileSystem.Reset, which closes files opened with FileOpen. It then shows
' its message and stops the application with End, so a load error never returns to the caller.
ForceError2:

        If Segnale = 1 Then
            FileSystem.Reset()
            TestoMessaggio = "Error: too many files!"
            rit = DisplayMessaggio(TestoMessaggio, 0)
            End
        End If

        If Segnale = 9 Then
            FileSystem.Reset()
            TestoMessaggio = "Warning:  '" & NomeFileDebug & "'  file is corrupt."
            rit = DisplayMessaggio(TestoMessaggio, 0)
            End
        End If

        ' Any other Segnale value falls through to the generic message, built from the error
        ' number and tagged with the form name.
        FileSystem.Reset()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Load FormProc)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Sub

End Class
