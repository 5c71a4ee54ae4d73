' Drives the first step of a capture wizard. Each edit of TextAnno, TextFlag or TextNumero
' rebuilds a case prefix in TextPrefix through GeneraTitoloProvvisorioCaso, which also fills the
' wizard globals, and then Checkatore recomputes FlagDatiIncompleti. Next opens FormWizard2
' modally only while that flag is clear. Back asks for confirmation, copies captured files with
' the active extension that are missing from the image-analysis folder, optionally deletes the
' copied originals, and closes the form. Dialogs all go through the shared MsgFormMessage,
' ButtonsFormMessage and ResponseFormMessage globals and ApriFormMessage, and Option Compare Text
' makes the string comparisons here case-insensitive.
Option Compare Text

Public Class FormWizard1

    ''' <summary>
    ''' Starts False and is recomputed by Checkatore after every TextChanged handler; ButtonNext
    ''' refuses to advance while it is True.
    ''' </summary>
    Dim FlagDatiIncompleti As Boolean = False

    ''' <summary>
    ''' Built once from the global acronym when the form instance is created, then applied as the
    ''' caption on Load.
    ''' </summary>
    Dim TitoloProgrammaLoc As String = AcronimoGlobalString + " - Capture wizard"

    Private Sub FormWizard1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '............disabilita chiusura
        DisableX(Me)

        '............setta dimensioni
        Me.Width = 480
        Me.Height = 430

        '............setta titolo
        Me.Text = TitoloProgrammaLoc

        '............setta testo istruzioni
        Me.IstruzioniRiga2.Text = "STEP #1: ENTER DATA TO DEFINE THE CASE"

        '............setta bordi frames
        PanelIstruzioni.BorderStyle = BorderStyle.None
        Panel1.BorderStyle = BorderStyle.None
        PanelAvanzamento.BorderStyle = BorderStyle.None

        '............setta colori
        SettaColoriForm()

        '...........focus
        TextAnno.Focus()

        '............Fine.......

    End Sub

    ''' <summary>
    ''' Runs the exit path of the wizard: confirmation, copy of pending captured files, optional
    ''' deletion, then Close.
    ''' </summary>
    Private Sub ButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBack.Click

        Dim XT As String
        Dim NomeFileCompletoTemp As String

        Dim AC As String = UCase(ActiveFileExt)
        Dim FlagErrore As Byte = 0
        Dim NumeroFilesDaEliminare As Integer = 0
        Dim NumeroFilesCopiatiInImageAnalysis As Integer = 0

        '.........chk
        MsgFormMessage = "DO YOU WANT TO EXIT FROM CAPTURE WIZARD?"
        ButtonsFormMessage = 11
        ApriFormMessage(1)
        ' A response of 2 leaves the wizard open without touching any file.
        If ResponseFormMessage = 2 Then Exit Sub

        '.......carico files in NomeFileTemp() e conto
        ReDim NomeFileMyProgramTrovatoWizard(NumeroMassimoFilesFolder)
        ' The array runs from 0 to the larger of NumeroMassimoFilesFolder and the file count, so
        ' the upper bound is never below the file count.
        Dim NomeFilesFolder(Math.Max(NumeroMassimoFilesFolder, My.Computer.FileSystem.GetFiles(PathImmaginiAcquisite).Count)) As String
        ' The array has at least one slot more than the number of files, so CopyTo fits and the
        ' count below stops at an empty slot.
        My.Computer.FileSystem.GetFiles(PathImmaginiAcquisite).CopyTo(NomeFilesFolder, 0)
        Dim NumeroFilesTotaliAcquisiti As Integer = 0
        ' Unused slots hold Nothing, which equals "" in this comparison, so with 3 files slots 0
        ' to 2 are counted and the loop stops at slot 3 with a count of 3.
        While NomeFilesFolder(NumeroFilesTotaliAcquisiti) <> ""
            NumeroFilesTotaliAcquisiti = NumeroFilesTotaliAcquisiti + 1
        End While
        ' Copies the paths into a 1-based array so the later loops can run from 1 to the count.
        Dim NomeFileTemporaneo(NumeroFilesTotaliAcquisiti) As String
        For n As Integer = 1 To NumeroFilesTotaliAcquisiti
            NomeFileTemporaneo(n) = NomeFilesFolder(n - 1)
        Next
        '.........conto files in image analysis
        If NumeroFilesTotaliAcquisiti > 0 Then
            ' The array is compacted in place: a write index that never passes the read index n
            ' keeps in slots 1 to NumeroFilesDaEliminare the bare names of files ending in the
            ' active extension that have no same-named file in PathFilesImmagini. With a.tif,
            ' b.jpg and c.tif, extension TIF and c.tif already present, slot 1 becomes a.tif and
            ' the count is 1.
            For n As Integer = 1 To NumeroFilesTotaliAcquisiti
                XT = OttieniNomeFile(NomeFileTemporaneo(n))
                If UCase(MyRight(XT, Len(AC))) = UCase(AC) Then
                    NomeFileCompletoTemp = PathFilesImmagini & "\" & XT
                    If Not System.IO.File.Exists(NomeFileCompletoTemp) Then
                        NumeroFilesDaEliminare = NumeroFilesDaEliminare + 1
                        NomeFileTemporaneo(NumeroFilesDaEliminare) = XT
                    End If
                End If
            Next
        End If

        ' From here errors jump to L1, and FlagErrore tells the handler whether a copy (1) or a
        ' delete (2) was running.
        On Error GoTo L1

        '.........copio files (se ci sono)
        If Not FlagElaborazioneAutomaticaOnTheFlyExecuted And NumeroFilesDaEliminare > 0 Then
            Cursor.Current = Cursors.WaitCursor
            For n As Integer = 1 To NumeroFilesDaEliminare
                XT = NomeFileTemporaneo(n)
                If Not System.IO.File.Exists(PathFilesImmagini & "\" & XT) Then
                    ' The counter rises before the copy, so the total in the message also includes
                    ' files whose copy raised an error.
                    NumeroFilesCopiatiInImageAnalysis = NumeroFilesCopiatiInImageAnalysis + 1
                    FlagErrore = 1
                    ' File.Copy without the overwrite argument raises an error if the target
                    ' exists; the check just above keeps that from happening.
                    System.IO.File.Copy(PathImmaginiAcquisite & "\" & XT, PathFilesImmagini & "\" & XT)
                    FlagErrore = 0
                End If
            Next
            Cursor.Current = Cursors.Default
            If NumeroFilesCopiatiInImageAnalysis > 0 Then
                '.........chk
                XT = "INFO:  " & ProgramGlobalString & " HAS COPIED " & Trim$(Str$(NumeroFilesCopiatiInImageAnalysis)) & " FILE" & UCase(Plural(NumeroFilesCopiatiInImageAnalysis)) & " IN <IMAGE ANALYSIS> FOLDER"
                NomeFileCompletoTemp = "DO YOU WANT TO DELETE FILE" & UCase(Plural(NumeroFilesCopiatiInImageAnalysis)) & " FROM <CAPTURED IMAGES> FOLDER"
                MsgFormMessage = XT & vbLf & vbLf & NomeFileCompletoTemp
                ButtonsFormMessage = 11
                ApriFormMessage(1)
                ' A response of 1 deletes; any other answer keeps every original in the
                ' captured-images folder.
                If ResponseFormMessage = 1 Then
                    For n As Integer = 1 To NumeroFilesDaEliminare
                        FlagErrore = 2
                        XT = NomeFileTemporaneo(n)
                        ' A file whose copy failed is kept.
                        If System.IO.File.Exists(PathFilesImmagini & "\" & XT) Then System.IO.File.Delete(PathImmaginiAcquisite & "\" & XT)
                        FlagErrore = 0
                    Next
                End If
            End If

        End If

        '....exit
        Me.Close()
        Exit Sub

        '.....chkerror
L1:

        ' Resume Next continues with the statement after the failing Copy or Delete, which resets
        ' FlagErrore, so the loop goes on with the next file after the warning.
        If FlagErrore = 1 Then
            Cursor.Current = Cursors.Default
            MsgFormMessage = "WARNING: FILE COPY ERROR"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Resume Next
        End If

        ' An error raised with FlagErrore 0, outside the copy and delete steps, falls through both
        ' branches to End, which terminates the whole application.
        If FlagErrore = 2 Then
            Cursor.Current = Cursors.Default
            MsgFormMessage = "WARNING: FILE DELETE ERROR"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Resume Next
        End If

        '............fine errore
        End

    End Sub

    Private Sub ButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNext.Click

        '.................controlla dati
        If FlagDatiIncompleti Then
            ' Blocked while Checkatore has marked the data incomplete, which happens when the
            ' prefix is empty or a field is blank.
            Beep()
            MsgFormMessage = "WARNING: MISSING OUTPUT DATA" + vbLf + vbLf + "(CHECK <Data prefix>)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        '.................begin
        Me.Visible = False

        '.................creo frame3
        Dim FormWizard2 As New FormWizard2()
        ' ShowDialog blocks here, so this form stays hidden until FormWizard2 closes, is disposed,
        ' and this form is shown again.
        FormWizard2.ShowDialog()
        FormWizard2.Dispose()

        '.................fine
        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Returns the prefix "AA-F-NNNNNN" built from the three fields, for example "24", "B" and
    ''' "001234" give "24-B-001234", or "" when any check fails; it also colours TextPrefix and, on
    ''' success only, stores the parts in the wizard globals.
    ''' </summary>
    Private Function GeneraTitoloProvvisorioCaso() As String

        ' Any runtime error goes to L1, which reports it and ends the program instead of
        ' returning.
        On Error GoTo L1

        Dim t As Integer
        Dim Numerino As String
        Dim AnnoLoc As String = ""
        Dim FlagLoc As String = ""   '................serie 
        Dim NumeroLoc As String = ""
        Dim NumeroAnticorpoLoc As String = ""
        Dim DataLoc As String = ""
        Dim FlagLocAntic As String = ""
        Dim NomeProvvisorio As String = ""
        Dim FlagOkNumero As Boolean = False

        '..numero
        Numerino = TextAnno.Text
        ' Val reads the leading numeric part, so these two tests bound the value to 0 through 99
        ' before the per-character check.
        If Val(Numerino) < 0 Then
            Beep()
            NomeProvvisorio = ""
            GoTo SaltaOK
        End If
        If Val(Numerino) > 99 Then
            Beep()
            NomeProvvisorio = ""
            GoTo SaltaOK
        End If
        ' Every character must be an ASCII digit from 48 to 57, so signs, spaces and decimal
        ' points are rejected; an empty field passes this loop.
        For t = 1 To Len(Numerino)
            If Asc(Mid(Numerino, t, 1)) < 48 Or Asc(Mid(Numerino, t, 1)) > 57 Then
                Beep()
                NomeProvvisorio = ""
                GoTo SaltaOK
            End If
        Next
        TextAnno.Text = Numerino
        AnnoLoc = Numerino
        ' The two-character width matters because the prefix layout and Checkatore's Mid$ position
        ' both assume it.
        If Len(AnnoLoc) < 2 Then AnnoLoc = CompletaNumero(AnnoLoc, 2)

        FlagLoc = Trim(TextFlag.Text)
        ' Unlike the other failures, a missing flag also opens a warning dialog, and
        ' TextFlag_TextChanged calls this function whenever the flag is cleared.
        If FlagLoc = "" Then
            Beep()
            MsgFormMessage = "WARNING: FLAG IS MISSING"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            NomeProvvisorio = ""
            GoTo SaltaOK
        End If

        '..numero
        Numerino = TextNumero.Text
        If Val(Numerino) < 0 Then
            Beep()
            NomeProvvisorio = ""
            GoTo SaltaOK
        End If
        ' Caps the number at six digits, matching the six-character width it is brought to below.
        If Val(Numerino) > 999999 Then
            Beep()
            NomeProvvisorio = ""
            GoTo SaltaOK
        End If
        For t = 1 To Len(Numerino)
            If Asc(Mid(Numerino, t, 1)) < 48 Or Asc(Mid(Numerino, t, 1)) > 57 Then
                Beep()
                NomeProvvisorio = ""
                GoTo SaltaOK
            End If
        Next
        If Len(Numerino) < 6 Then Numerino = CompletaNumero(Numerino, 6)
        NumeroLoc = Numerino

        ' All-zero fields count as no entry; because the globals are written only in the Else
        ' branch, a failed check leaves the values from the last valid prefix in them.
        If AnnoLoc = "00" Or NumeroLoc = "000000" Then '........piena
            FlagOkNumero = False
            NomeProvvisorio = ""
        Else
            FlagOkNumero = True
            NomeProvvisorio = AnnoLoc + "-" + FlagLoc + "-" + NumeroLoc
            NumeroAnnoWizard = AnnoLoc
            FlagCasoWizard = FlagLoc
            NumeroEsameWizard = NumeroLoc
            ' Choosing a new case resets the selected index to 0.
            NumeroAnticorpoSceltoWizard = 0
        End If

' Every exit path meets here so the colour always matches the result: pale green only when a
' prefix was built.
SaltaOK:
        If Not FlagOkNumero Then
            TextPrefix.BackColor = Color.White
        Else
            TextPrefix.BackColor = Color.PaleGreen
        End If
        Return NomeProvvisorio

        '.....chkerror
L1:
        ' Reset closes any open disk files before the error text is shown and End stops the
        ' application.
        Reset()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Tit.Gen.Wiz.)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

        '...........fine

    End Function

    ''' <summary>
    ''' Marks the data incomplete when the prefix is empty, TextAnno or TextFlag is blank, or the
    ''' number part is all zeros.
    ''' </summary>
    Private Sub Checkatore()

        FlagDatiIncompleti = False
        ' The TextChanged handlers have already set TextPrefix from this function, so its text is
        ' reused here.
        Dim G0 As String = TextPrefix.Text
        If G0 = "" Then FlagDatiIncompleti = True : Exit Sub
        If Trim(TextAnno.Text) = "" Then FlagDatiIncompleti = True : Exit Sub
        If Trim(TextFlag.Text) = "" Then FlagDatiIncompleti = True : Exit Sub
        ' In "AA-F-NNNNNN" the six characters from position 6 are the number, so "24-B-000000" is
        ' rejected.
        If Mid$(G0, 6, 6) = "000000" Then FlagDatiIncompleti = True : Exit Sub
        '...........fine

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        Dim LStr() As String
        LStr = AutomorfHelpLabels.FORMWIZARD1_HELP()
        Dim LFNa As String = vbCrLf
        MyCommonJustifyHelpText(LStr)
        Me.Visible = False
        MsgFormMessage = ""
        For i = 1 To UBound(LStr)
            MsgFormMessage = MsgFormMessage & LStr(i) & LFNa
        Next
        ButtonsFormMessage = 255
        ApriFormMessage(1)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Draws a 3-pixel light-grey frame on the left, top, right and bottom edges, sized from
    ''' e.ClipRectangle, with the top edge left open between x 10 and x 62.
    ''' </summary>
    Private Sub GroupBoxIstruzioni_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(System.Drawing.Brushes.LightGray, 3)
        g.DrawLine(myPen, 0, 5, 0, e.ClipRectangle.Height - 2)
        g.DrawLine(myPen, 0, 5, 10, 5)
        g.DrawLine(myPen, 62, 5, e.ClipRectangle.Width - 2, 5)
        g.DrawLine(myPen, e.ClipRectangle.Width - 2, 5, e.ClipRectangle.Width - 2, e.ClipRectangle.Height - 2)
        g.DrawLine(myPen, e.ClipRectangle.Width - 2, e.ClipRectangle.Height - 2, 0, e.ClipRectangle.Height - 2)
        '.......fine
    End Sub

    ''' <summary>
    ''' Draws the same frame as GroupBoxIstruzioni_Paint, with the same gap in the top edge.
    ''' </summary>
    Private Sub GroupBoxAvanzamento_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(System.Drawing.Brushes.LightGray, 3)
        g.DrawLine(myPen, 0, 5, 0, e.ClipRectangle.Height - 2)
        g.DrawLine(myPen, 0, 5, 10, 5)
        g.DrawLine(myPen, 62, 5, e.ClipRectangle.Width - 2, 5)
        g.DrawLine(myPen, e.ClipRectangle.Width - 2, 5, e.ClipRectangle.Width - 2, e.ClipRectangle.Height - 2)
        g.DrawLine(myPen, e.ClipRectangle.Width - 2, e.ClipRectangle.Height - 2, 0, e.ClipRectangle.Height - 2)
        '.......fine
    End Sub

    Private Sub SettaColoriForm()

        ' The colour globals hold OLE colour values, so each goes through ColorTranslator.FromOle.
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        IstruzioniRiga2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label3.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label6.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label7.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        IstruzioniRiga2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label6.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label7.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Button1.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonBack.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonNext.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonHistory.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonBack.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonNext.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonHistory.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        GroupBox5.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        ' DoEvents lets the pending repaints with the new colours run before Load goes on.
        Application.DoEvents()

    End Sub

    Private Sub TextAnno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextAnno.TextChanged
        ' Clearing the text raises TextChanged again, so the nested call rebuilds the prefix from
        ' an empty field before this call repeats the work.
        If Len(TextAnno.Text) > 3 Then TextAnno.Text = ""
        TextPrefix.Text = GeneraTitoloProvvisorioCaso()
        Checkatore()
    End Sub

    Private Sub TextFlag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFlag.TextChanged

        Dim XS As String = UCase(TextFlag.Text)
        If XS = "" Then
            TextPrefix.Text = GeneraTitoloProvvisorioCaso()
            Checkatore()
            Exit Sub
        End If
        ' Setting Text to its first character re-enters this handler; XS still holds the long
        ' upper-cased string, but Asc below reads only its first character.
        If Len(XS) > 1 Then TextFlag.Text = MyLeft(TextFlag.Text, 1)

        Dim C As Short = Asc(XS)
        Dim FlagOk As Byte = 0
        ' XS is upper-cased, so a lower-case letter is accepted as its capital; anything that is
        ' not A to Z or 0 to 9 is refused.
        If C >= 48 And C <= 57 Then FlagOk = 1
        If C >= 65 And C <= 90 Then FlagOk = 1
        If FlagOk = 0 Then
            XS = ""
            ' Clearing the text re-enters the handler through the empty branch, which rebuilds the
            ' prefix and shows the missing-flag warning.
            TextFlag.Text = ""
        Else
            XS = Chr(C)
            ' Writing back the upper-case form can raise TextChanged again, so the prefix may be
            ' rebuilt twice for one keystroke.
            TextFlag.Text = XS
            TextPrefix.Text = GeneraTitoloProvvisorioCaso()
            Checkatore()
        End If

    End Sub

    Private Sub TextNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextNumero.TextChanged
        TextPrefix.Text = GeneraTitoloProvvisorioCaso()
        Checkatore()
    End Sub

    ''' <summary>
    ''' Frames every Panel placed directly on the form with a 2-pixel pen, darker grey when
    ''' FlagIlluminazione is 1 and lighter otherwise.
    ''' </summary>
    Private Sub FormWizard1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim LC As Color
        If FlagIlluminazione = 1 Then
            LC = ColorTranslator.FromOle(RGB(173, 173, 173))
        Else
            LC = ColorTranslator.FromOle(RGB(220, 220, 220))
        End If
        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(LC, 2)
        Dim X As Integer
        Dim Y As Integer
        Dim DW As Integer
        Dim DH As Integer

        For Each ctrl As Control In Controls
            If TypeOf ctrl Is Panel Then
                X = ctrl.Location.X
                Y = ctrl.Location.Y
                DW = ctrl.Size.Width
                DH = ctrl.Size.Height
                Dim ctrlRect As Rectangle
                ctrlRect.X = X
                ctrlRect.Y = Y
                ctrlRect.Height = DH
                ctrlRect.Width = DW
                g.DrawRectangle(myPen, New Rectangle(X, Y, DW, DH))
            End If
        Next

        myPen.Dispose()

        '............FINE
    End Sub

    Private Sub ButtonHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHistory.Click
        ' With no renamed files recorded, only an info message is shown; otherwise TipoFormHistory
        ' is set to 0 before FormHistory opens modally while this form is hidden.
        If HistoryNumeroFilesRinominati = 0 Then
            MsgFormMessage = "INFO: CAPTURED FILE HISTORY IS EMPTY"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        Else
            TipoFormHistory = 0
            Dim FormRipristina As System.Windows.Forms.Form = New FormHistory()
            Me.Visible = False
            FormRipristina.ShowDialog()
            FormRipristina.Dispose()
            Me.Visible = True
        End If
        '.................fine
    End Sub

End Class
