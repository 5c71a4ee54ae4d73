Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' STEP #4 of the capture wizard: the user saves all the fields of the slide into the Capture in
''' progress folder, site after site. The step waits for the files, then renames them in saving
''' order to the sequences set in steps 1-3 (RinominaFilesAcquisiti, as RenameFiles does), runs the
''' automatic analysis of the case when CheckBox1 is set, and closes.
''' </summary>
Public Class FormWizard4
    Dim NumeroTotaleImmaginiDaCatturare As Integer
    Dim TitoloProgrammaLoc As String = AcronimoGlobalString & " - " & "Capture wizard"
    ''' <summary>
    ''' Built when the form is constructed, like FormWizard3's, from the globals of step 1.
    ''' </summary>
    Dim TitoloLabelCase As String = NumeroAnnoWizard & "-" & FlagCasoWizard & "-" & NumeroEsameWizard

    Private Sub FormWizard4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Sito As Integer

        ' Disattivazione pulsante X
        Call DisableX(Me)

        ' Ridimensiono la form
        Me.Width = 480
        Me.Height = 560

        ' Intestazione della form
        Me.Text = TitoloProgrammaLoc
        LabelCase.Text = TitoloLabelCase
        LabelAntibody.Text = AnticorpoWizard
        IstruzioniRiga2.Text = "STEP #4:  CAPTURE THE FIELDS IN THE ORDER OF THE SITES"
        IstruzioniRiga3.Text = "SAVING THEM (" & UCase(ActiveFileExt) & ") TO <" & UCase(NamePathImmaginiInAcquisizione) & "> FOLDER"

        ' Elenco delle sequenze da catturare
        NumeroTotaleImmaginiDaCatturare = 0
        For Sito = 1 To 4
            If NomeSito(Sito) <> "" And NumeroImmaginiSito(Sito) > 0 Then
                NumeroTotaleImmaginiDaCatturare = NumeroTotaleImmaginiDaCatturare + NumeroImmaginiSito(Sito)
                ListBox1.Items.Add(Trim(Str(Sito)) & ") " & NomeSito(Sito) & ":  " & Trim(Str(NumeroImmaginiSito(Sito))) & " image" & Plural(NumeroImmaginiSito(Sito)) & ",  n° " & CompletaNumero(Trim(Str(OffsetNumeroImmaginiSito(Sito) + 1)), 2) & " - " & CompletaNumero(Trim(Str(OffsetNumeroImmaginiSito(Sito) + NumeroImmaginiSito(Sito))), 2))
            End If
        Next Sito

        ' Cancello i bordi dei panels (FormWizard4_Paint li ridisegna)
        PanelIstruzioni.BorderStyle = BorderStyle.None
        PanelCase.BorderStyle = BorderStyle.None
        Panel1.BorderStyle = BorderStyle.None
        PanelAvanzamento.BorderStyle = BorderStyle.None

        Call SettaColoriForm()

        ' Attesa dei files
        AggiornaFilesCatturati()
        Timer1.Start()

    End Sub

    Private Function NomeSito(ByVal Sito As Integer) As String
        Select Case Sito
            Case 1 : Return StringaSedeCampionamento1
            Case 2 : Return StringaSedeCampionamento2
            Case 3 : Return StringaSedeCampionamento3
            Case 4 : Return StringaSedeCampionamento4
        End Select
        Return ""
    End Function

    Private Function NumeroImmaginiSito(ByVal Sito As Integer) As Integer
        Select Case Sito
            Case 1 : Return NumeroImmaginiSito1Wizard
            Case 2 : Return NumeroImmaginiSito2Wizard
            Case 3 : Return NumeroImmaginiSito3Wizard
            Case 4 : Return NumeroImmaginiSito4Wizard
        End Select
        Return 0
    End Function

    Private Function OffsetNumeroImmaginiSito(ByVal Sito As Integer) As Integer
        Select Case Sito
            Case 1 : Return OffsetNumeroImmaginiSito1Wizard
            Case 2 : Return OffsetNumeroImmaginiSito2Wizard
            Case 3 : Return OffsetNumeroImmaginiSito3Wizard
            Case 4 : Return OffsetNumeroImmaginiSito4Wizard
        End Select
        Return 0
    End Function

    ''' <summary>Shows how many files have been saved so far and returns that number.</summary>
    Private Function AggiornaFilesCatturati() As Integer
        Dim NumeroFilesCatturati As Integer = UBound(ElencoFilesInAcquisizione())
        Label1.Text = "Captured files = " & Trim(Str(NumeroFilesCatturati)) & " / " & Trim(Str(NumeroTotaleImmaginiDaCatturare))
        Return NumeroFilesCatturati
    End Function

    ''' <summary>Once all the fields are saved, they are renamed without waiting for RENAME.</summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If AggiornaFilesCatturati() = NumeroTotaleImmaginiDaCatturare Then
            Timer1.Stop()
            RinominaFilesWizard()
        End If
    End Sub

    Private Sub ButtonNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonNext.Click
        Dim NumeroFilesCatturati As Integer = AggiornaFilesCatturati()

        ' Every field of the slide must be there: the numbers of step 3 follow the saving order.
        If NumeroFilesCatturati <> NumeroTotaleImmaginiDaCatturare Then
            Beep()
            MsgFormMessage = "WARNING: " & Trim(Str(NumeroFilesCatturati)) & " FILE" & UCase(Plural(NumeroFilesCatturati)) & " IN <" & UCase(NamePathImmaginiInAcquisizione) & "> FOLDER, " & Trim(Str(NumeroTotaleImmaginiDaCatturare)) & " EXPECTED"
            ButtonsFormMessage = 1
            Call ApriFormMessage(1)
            Exit Sub
        End If
        Timer1.Stop()
        RinominaFilesWizard()
    End Sub

    ''' <summary>
    ''' Pairs the saved files, oldest first, with the sequences of the sites in their order and
    ''' renames them. After the renaming the optional analysis runs and the step closes; if the
    ''' user stops, the step stays open (RENAME tries again).
    ''' </summary>
    Private Sub RinominaFilesWizard()
        Dim ElencoFiles() As String = ElencoFilesInAcquisizione()
        Dim RadiceLoc As String
        Dim Sito As Integer
        Dim k As Integer
        Dim n As Integer = 0
        Dim NumeroFilesRinominati As Integer

        ReDim ArrayNomeFilesRenameInput(NumeroTotaleImmaginiDaCatturare)
        ReDim ArrayNomeFilesRenameOutput(NumeroTotaleImmaginiDaCatturare)
        For Sito = 1 To 4
            If NomeSito(Sito) <> "" Then
                RadiceLoc = TitoloLabelCase & "-" & AnticorpoWizard & "-" & NomeSito(Sito) & "-" & UCase(Magnification(FlagCalibrazioneAttiva))
                For k = 1 To NumeroImmaginiSito(Sito)
                    n = n + 1
                    ArrayNomeFilesRenameInput(n) = ElencoFiles(n)
                    ArrayNomeFilesRenameOutput(n) = NomeFileRinominato(RadiceLoc, OffsetNumeroImmaginiSito(Sito) + k)
                Next k
            End If
        Next Sito
        NumeroFilesDaRinominareGlob = n

        NumeroFilesRinominati = RinominaFilesAcquisiti(TextNota.Text)
        If NumeroFilesRinominati = 0 Then Exit Sub

        If CheckBox1.Checked Then AnalisiAutomatica()

        MsgFormMessage = "INFO: " & Trim(Str(NumeroFilesRinominati)) & " FILE" & UCase(Plural(NumeroFilesRinominati)) & " RENAMED IN <" & UCase(NamePathFilesImmagini) & "> FOLDER"
        ButtonsFormMessage = 1
        Call ApriFormMessage(1)
        Close()
    End Sub

    ''' <summary>
    ''' Runs the full batch analysis (FormProc mode 13) on the sequences just renamed. With
    ''' FlagElaborazioneAutomaticaOnTheFly set, FormAutoNew closes at its end instead of ending the
    ''' program.
    ''' </summary>
    Private Sub AnalisiAutomatica()
        Dim Sito As Integer

        FlagElaborazioneAutomaticaOnTheFly = True
        TipoSelezioneFormProc = 13
        Dim FormAnalisi As New FormProc
        FormAnalisi.Show()
        Application.DoEvents()

        ReDim NomeFileSelezionato(5)
        ContaFileSelezionati = 0
        For Sito = 1 To 4
            If NomeSito(Sito) <> "" And NumeroImmaginiSito(Sito) > 0 Then
                ContaFileSelezionati = ContaFileSelezionati + 1
                NomeFileSelezionato(ContaFileSelezionati) = UCase(TitoloLabelCase & "-" & AnticorpoWizard & "-" & NomeSito(Sito) & "-" & Magnification(FlagCalibrazioneAttiva))
            End If
        Next Sito
        FlagIdOutputFile = 1
        FormAnalisi.SelezionaElaboraContatoreAutomatico(True, True)

        FlagElaborazioneAutomaticaOnTheFly = False
        FlagElaborazioneAutomaticaOnTheFlyExecuted = True
    End Sub

    Private Sub ButtonBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonBack.Click
        Timer1.Stop()
        Close()
    End Sub

    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        Dim StringaAttuale() As String
        Dim CRLF As String

        StringaAttuale = FORMWIZARD4_HELP()
        CRLF = Chr(13) & Chr(10)
        Call MyCommonJustifyHelpText(StringaAttuale)

        Me.Visible = False
        MsgFormMessage = ""
        For i = 1 To UBound(StringaAttuale)
            MsgFormMessage = MsgFormMessage & StringaAttuale(i) & CRLF
        Next i
        ButtonsFormMessage = 255
        Call ApriFormMessage(1)
        Me.Visible = True
    End Sub

    Private Sub ButtonHistory_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ButtonHistory.Click
        Dim HistoryForm As System.Windows.Forms.Form

        If (HistoryNumeroFilesRinominati = 0) Then
            MsgFormMessage = "INFO: CAPTURED FILE HISTORY IS EMPTY"
            ButtonsFormMessage = 1
            Call ApriFormMessage(1)
        Else
            TipoFormHistory = 0
            HistoryForm = New FormHistory
            Me.Visible = False
            HistoryForm.ShowDialog()
            Me.Visible = True
        End If
    End Sub

    Private Sub SettaColoriForm()

        ' Set dei colori
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        IstruzioniRiga2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        IstruzioniRiga3.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        LabelCase.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        LabelAntibody.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)

        IstruzioniRiga2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        IstruzioniRiga3.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        LabelCase.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        LabelAntibody.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        CheckBox1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)

        Button1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonBack.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonNext.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonHistory.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)

        Button1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonBack.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonNext.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonHistory.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

        GroupBox2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox3.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox4.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox5.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)

        ' Forzo il refresh della label in modo da mostrarla
        Application.DoEvents()

    End Sub

    Private Sub FormWizard4_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        Dim ColoreBordo As Color
        Dim PennaDisegno As Pen

        If FlagIlluminazione = 1 Then
            ColoreBordo = ColorTranslator.FromOle(RGB(173, 173, 173))
        Else
            ColoreBordo = ColorTranslator.FromOle(RGB(220, 220, 220))
        End If

        ' Come negli altri passi: una cornice attorno a ogni Panel della form
        PennaDisegno = New Pen(ColoreBordo, 2)
        For Each Ele As System.Windows.Forms.Control In Me.Controls
            If TypeOf Ele Is System.Windows.Forms.Panel Then
                e.Graphics.DrawRectangle(PennaDisegno, New Rectangle(Ele.Location.X, Ele.Location.Y, Ele.Size.Width, Ele.Size.Height))
            End If
        Next
        PennaDisegno.Dispose()

    End Sub

    Private Sub FormWizard4_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        Timer1.Stop()
    End Sub
End Class
