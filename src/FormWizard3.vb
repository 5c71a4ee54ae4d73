' Runs the third step of the capture wizard, which collects for up to four sampling sites how many
' images to capture and the number their sequence starts from. On load it reads the image folder
' listing once. For each site it proposes a starting number one above the highest two-digit index
' already used by files that carry that site's case, antibody, site and magnification prefix, and
' it shows only the rows of sites that have a name. Text boxes and scroll bars keep the shared
' per-site counts in step through their events, and each valid change refreshes the running total.
' Next checks that every sequence stays within 1-99, then hides this form and opens FormWizard4
' modally, reopening it while FlagForceReloadForm is raised; Back saves the counts and closes.
' Option Compare Text makes every = and <> on strings in this class case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Public Class FormWizard3
    ''' <summary>
    ''' Sum of the four per-site counts, kept current by AggiornaTotaleImmaginiDaCatturare;
    ''' ButtonNext refuses to continue while it is zero.
    ''' </summary>
    Dim NumeroTotaleImmaginiDaCatturare As Integer
    Dim TitoloProgrammaLoc As String = AcronimoGlobalString & " - " & "Capture wizard"
    ''' <summary>
    ''' Both titles are built once, when the form object is created, so the shared case year, flag
    ''' and exam number must be set before FormWizard3 is instantiated; later changes to them do not
    ''' reach these texts.
    ''' </summary>
    Dim TitoloLabelCase As String = NumeroAnnoWizard & "-" & FlagCasoWizard & "-" & NumeroEsameWizard
    Private Sub FormWizard3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim j As Integer
        Dim FileDaRinominare() As String
        Dim StringaFileDaRinominare As String
        Dim PosizioneTrovata As Integer
        Dim VNumStringa As Integer
        Dim MaggiorNumStringa As Integer
        Dim StringaTemp As String


        ' Disattivazione pulsante X
        Call DisableX(Me)

        ' Ridimensiono la form
        Me.Width = 480
        Me.Height = 530

        ' Intestazione della form
        Me.Text = TitoloProgrammaLoc

        ' Trovo il file numerico con il numero più alto per il case id corrente
        ReDim FileDaRinominare(Math.Max(NumeroMassimoFilesFolder, My.Computer.FileSystem.GetFiles(PathFilesImmagini).Count))
        ' The array has at least NumeroMassimoFilesFolder + 1 slots and at least one slot more
        ' than the number of files, and GetFiles fills them from index 0
        ' with full paths. Unfilled slots stay Nothing, which equals "" in a VB string comparison,
        ' so the loop below stops at the first unused slot and leaves i equal to the number of
        ' files found.
        My.Computer.FileSystem.GetFiles(PathFilesImmagini).CopyTo(FileDaRinominare, 0)
        i = 0
        Do Until FileDaRinominare(i) = ""
            i = i + 1
        Loop

        ' Aggiorno label case id e anticorpo
        LabelCase.Text = TitoloLabelCase
        LabelAntibody.Text = AnticorpoWizard


        ' Calcolo offset sede #1 (indice primo file disponibile)
        StringaFileDaRinominare = ""
        If (StringaSedeCampionamento1 <> "") Then
            ' Prefix searched in each path: case label, antibody, site name and the upper-case
            ' magnification of the active calibration, joined by hyphens.
            StringaFileDaRinominare = TitoloLabelCase & "-" & AnticorpoWizard & "-" & StringaSedeCampionamento1 & "-" & UCase(Magnification(FlagCalibrazioneAttiva))
            ' Highest index seen so far; if it stays 0 no file matched, and the starting-number
            ' box keeps the text it already has.
            MaggiorNumStringa = 0
            ' j runs up to i inclusive; slot i is the first unused one, which holds Nothing and
            ' cannot match.
            For j = 0 To i
                ' InStr searches the whole path, not only the file name, with a case-insensitive
                ' compare, and returns the 1-based start of the prefix or 0 when it is absent; a
                ' folder name containing the prefix would also match.
                PosizioneTrovata = InStr(UCase(FileDaRinominare(j)), StringaFileDaRinominare, CompareMethod.Text)
                If (PosizioneTrovata <> 0) Then
                    ' Skips the prefix and one separator character so that Mid$ reads the two
                    ' index characters. Example: a 20-character prefix found at position 31
                    ' occupies 31-50, the separator is at 51, and reading starts at 52; for a name
                    ' with '-07' after the prefix the text read is '07', giving 7.
                    PosizioneTrovata = PosizioneTrovata + Len(StringaFileDaRinominare) + 1
                    VNumStringa = MyVal(Mid$(FileDaRinominare(j), PosizioneTrovata, 2))
                    ' Only indices 1-99 are counted, matching the two-digit range that ButtonNext
                    ' enforces.
                    If (VNumStringa > 0 And VNumStringa < 100) Then
                        If (VNumStringa > MaggiorNumStringa) Then
                            MaggiorNumStringa = VNumStringa
                        End If
                    End If
                End If
            Next j
            If (MaggiorNumStringa > 0) Then
                ' Proposes the first free number: if the highest index found is 7, the box shows
                ' 8. The yellow and dark red colours mark a value taken from existing files.
                TextBox5.Text = Trim$(Str(MaggiorNumStringa + 1))
                TextBox5.BackColor = MyColoreGialloChiaro
                TextBox5.ForeColor = Color.DarkRed
            End If
        End If

        ' Calcolo offset sede #2 (indice primo file disponibile)
        If (StringaSedeCampionamento2 <> "") Then
            ' Same search as for site 1, using site 2's name; the proposal goes to TextBox6.
            StringaFileDaRinominare = TitoloLabelCase & "-" & AnticorpoWizard & "-" & StringaSedeCampionamento2 & "-" & UCase(Magnification(FlagCalibrazioneAttiva))
            MaggiorNumStringa = 0
            For j = 0 To i
                PosizioneTrovata = InStr(UCase(FileDaRinominare(j)), StringaFileDaRinominare, CompareMethod.Text)
                If (PosizioneTrovata <> 0) Then
                    PosizioneTrovata = PosizioneTrovata + Len(StringaFileDaRinominare) + 1
                    VNumStringa = MyVal(Mid$(FileDaRinominare(j), PosizioneTrovata, 2))
                    If (VNumStringa > 0 And VNumStringa < 100) Then
                        If (VNumStringa > MaggiorNumStringa) Then
                            MaggiorNumStringa = VNumStringa
                        End If
                    End If
                End If
            Next j
            If (MaggiorNumStringa > 0) Then
                TextBox6.Text = Trim$(Str(MaggiorNumStringa + 1))
                TextBox6.BackColor = MyColoreGialloChiaro
                TextBox6.ForeColor = Color.DarkRed
            End If
        End If

        ' Calcolo offset sede #3 (indice primo file disponibile)
        If (StringaSedeCampionamento3 <> "") Then
            ' Same search as for site 1, using site 3's name; the proposal goes to TextBox7.
            StringaFileDaRinominare = TitoloLabelCase & "-" & AnticorpoWizard & "-" & StringaSedeCampionamento3 & "-" & UCase(Magnification(FlagCalibrazioneAttiva))
            MaggiorNumStringa = 0
            For j = 0 To i
                PosizioneTrovata = InStr(UCase(FileDaRinominare(j)), StringaFileDaRinominare, CompareMethod.Text)
                If (PosizioneTrovata <> 0) Then
                    PosizioneTrovata = PosizioneTrovata + Len(StringaFileDaRinominare) + 1
                    VNumStringa = MyVal(Mid$(FileDaRinominare(j), PosizioneTrovata, 2))
                    If (VNumStringa > 0 And VNumStringa < 100) Then
                        If (VNumStringa > MaggiorNumStringa) Then
                            MaggiorNumStringa = VNumStringa
                        End If
                    End If
                End If
            Next j
            If (MaggiorNumStringa > 0) Then
                TextBox7.Text = Trim$(Str(MaggiorNumStringa + 1))
                TextBox7.BackColor = MyColoreGialloChiaro
                TextBox7.ForeColor = Color.DarkRed
            End If
        End If

        ' Calcolo offset sede #4 (indice primo file disponibile)
        If (StringaSedeCampionamento4 <> "") Then
            ' Same search as for site 1, using site 4's name; the proposal goes to TextBox8.
            StringaFileDaRinominare = TitoloLabelCase & "-" & AnticorpoWizard & "-" & StringaSedeCampionamento4 & "-" & UCase(Magnification(FlagCalibrazioneAttiva))
            MaggiorNumStringa = 0
            For j = 0 To i
                PosizioneTrovata = InStr(UCase(FileDaRinominare(j)), StringaFileDaRinominare, CompareMethod.Text)
                If (PosizioneTrovata <> 0) Then
                    PosizioneTrovata = PosizioneTrovata + Len(StringaFileDaRinominare) + 1
                    VNumStringa = MyVal(Mid$(FileDaRinominare(j), PosizioneTrovata, 2))
                    If (VNumStringa > 0 And VNumStringa < 100) Then
                        If (VNumStringa > MaggiorNumStringa) Then
                            MaggiorNumStringa = VNumStringa
                        End If
                    End If
                End If
            Next j
            If (MaggiorNumStringa > 0) Then
                TextBox8.Text = Trim$(Str(MaggiorNumStringa + 1))
                TextBox8.BackColor = MyColoreGialloChiaro
                TextBox8.ForeColor = Color.DarkRed
            End If
        End If

        ' Aggiorno istruzioni
        IstruzioniRiga2.Text = "STEP #3:  ENTER THE N° OF FIELDS/IMAGES"
        IstruzioniRiga3.Text = "TO CAPTURE AT " & Magnification(FlagCalibrazioneAttiva) & " MAGNIFICATION"

        ' Computes the total from the shared counts as they stand. Setting the count boxes further
        ' down raises their TextChanged handlers, which compute it again.
        AggiornaTotaleImmaginiDaCatturare()

        ' Cancello i bordi dei panels
        PanelIstruzioni.BorderStyle = BorderStyle.None
        ' Borders are turned off here because FormWizard3_Paint draws its own rectangle around
        ' each panel.
        PanelCase.BorderStyle = BorderStyle.None
        Panel1.BorderStyle = BorderStyle.None
        PanelAvanzamento.BorderStyle = BorderStyle.None

        ' Nascondo tutti i campi inutili al momento
        Label3.Visible = False
        Label4.Visible = False
        Label5.Visible = False
        Label6.Visible = False
        TextBox1.Visible = False
        TextBox2.Visible = False
        TextBox3.Visible = False
        TextBox4.Visible = False
        Label2.Visible = False
        Label7.Visible = False
        Label8.Visible = False
        Label9.Visible = False
        TextBox5.Visible = False
        TextBox6.Visible = False
        TextBox7.Visible = False
        TextBox8.Visible = False
        LineaGroupBox1.Visible = False
        LineaGroupBox2.Visible = False
        LineaGroupBox3.Visible = False
        HScrollBar1.Visible = False
        HScrollBar2.Visible = False
        HScrollBar3.Visible = False
        HScrollBar4.Visible = False

        ' Inserisco solo i siti di capture richiesti dall'utente
        If (StringaSedeCampionamento1 <> "") Then
            StringaTemp = "1) No. of " & StringaSedeCampionamento1 & " images"
            Label3.Text = StringaTemp
            Label3.Visible = True
            TextBox1.Visible = True
            ' Setting the text raises TextBox1_TextChanged, which validates the value, stores it,
            ' moves the scroll bar and refreshes the total.
            TextBox1.Text = Trim$(Str(NumeroImmaginiSito1Wizard))
            HScrollBar1.Visible = True
            HScrollBar1.Value = NumeroImmaginiSito1Wizard
            Label2.Visible = True
            TextBox5.Visible = True
        End If
        If (StringaSedeCampionamento2 <> "") Then
            StringaTemp = "2) No. of " & StringaSedeCampionamento2 & " images"
            Label4.Text = StringaTemp
            Label4.Visible = True
            TextBox2.Visible = True
            TextBox2.Text = Trim$(Str(NumeroImmaginiSito2Wizard))
            HScrollBar2.Visible = True
            HScrollBar2.Value = NumeroImmaginiSito2Wizard
            Label7.Visible = True
            TextBox6.Visible = True
        End If
        If (StringaSedeCampionamento3 <> "") Then
            StringaTemp = "3) No. of " & StringaSedeCampionamento3 & " images"
            Label5.Text = StringaTemp
            Label5.Visible = True
            TextBox3.Visible = True
            TextBox3.Text = Trim$(Str(NumeroImmaginiSito3Wizard))
            HScrollBar3.Visible = True
            HScrollBar3.Value = NumeroImmaginiSito3Wizard
            Label8.Visible = True
            TextBox7.Visible = True
        End If
        If (StringaSedeCampionamento4 <> "") Then
            StringaTemp = "4) No. of " & StringaSedeCampionamento4 & " images"
            Label6.Text = StringaTemp
            Label6.Visible = True
            TextBox4.Visible = True
            TextBox4.Text = Trim$(Str(NumeroImmaginiSito4Wizard))
            HScrollBar4.Visible = True
            HScrollBar4.Value = NumeroImmaginiSito4Wizard
            Label9.Visible = True
            TextBox8.Visible = True
        End If

        ' Aggiorno le linee orizzontali tra siti di capture
        If (StringaSedeCampionamento1 <> "") Then
            ' Separator line n is shown when site n has a name; there is no line after site 4.
            LineaGroupBox1.Visible = True
        End If
        If (StringaSedeCampionamento2 <> "") Then
            LineaGroupBox2.Visible = True
        End If
        If (StringaSedeCampionamento3 <> "") Then
            LineaGroupBox3.Visible = True
        End If

        ' Set dei colori
        Call SettaColoriForm()

    End Sub

    ''' <summary>
    ''' Adds all four shared counts, including those of sites without a name, and writes the sum
    ''' into Label1. Example: counts 5, 3, 0 and 0 give 8.
    ''' </summary>
    Private Sub AggiornaTotaleImmaginiDaCatturare()
        NumeroTotaleImmaginiDaCatturare = NumeroImmaginiSito1Wizard + NumeroImmaginiSito2Wizard + NumeroImmaginiSito3Wizard + NumeroImmaginiSito4Wizard
        Label1.Text = "Overall sum of fields to be captured = " & Trim$(Str(NumeroTotaleImmaginiDaCatturare))
    End Sub

    Private Sub ButtonBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonBack.Click
        ' Reads back all four boxes, hidden ones included, so that the previous step sees the
        ' counts as they were left here.
        NumeroImmaginiSito1Wizard = MyVal(TextBox1.Text)
        NumeroImmaginiSito2Wizard = MyVal(TextBox2.Text)
        NumeroImmaginiSito3Wizard = MyVal(TextBox3.Text)
        NumeroImmaginiSito4Wizard = MyVal(TextBox4.Text)

        Close()
    End Sub

    Private Sub ButtonNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonNext.Click
        ' Number of the failing site; 0 means no error was found.
        Dim ValoreErrore As Byte = 0

        ' The total is kept up to date by the TextChanged handlers, so it already reflects the
        ' latest valid entries.
        If (NumeroTotaleImmaginiDaCatturare = 0) Then
            Beep()
            MsgFormMessage = "WARNING: NO IMAGE TO CAPTURE"
            ButtonsFormMessage = 1
            Call ApriFormMessage(1)
        Else
            NumeroImmaginiSito1Wizard = MyVal(TextBox1.Text)
            NumeroImmaginiSito2Wizard = MyVal(TextBox2.Text)
            NumeroImmaginiSito3Wizard = MyVal(TextBox3.Text)
            NumeroImmaginiSito4Wizard = MyVal(TextBox4.Text)

            ' Offset is the starting number minus one, so the first image of a site gets number
            ' offset + 1. Example: a box showing 8 gives offset 7.
            OffsetNumeroImmaginiSito1Wizard = CInt(MyVal(TextBox5.Text)) - 1
            OffsetNumeroImmaginiSito2Wizard = CInt(MyVal(TextBox6.Text)) - 1
            OffsetNumeroImmaginiSito3Wizard = CInt(MyVal(TextBox7.Text)) - 1
            OffsetNumeroImmaginiSito4Wizard = CInt(MyVal(TextBox8.Text)) - 1

            ' Verifica coerenza numerazione immagini campionate (facce inesistenti)
            ValoreErrore = 0
            If (NumeroImmaginiSito1Wizard + OffsetNumeroImmaginiSito1Wizard) >= 100 Then
                ValoreErrore = 1
            End If
            If (NumeroImmaginiSito2Wizard + OffsetNumeroImmaginiSito2Wizard) >= 100 Then
                ValoreErrore = 2
            End If
            If (NumeroImmaginiSito3Wizard + OffsetNumeroImmaginiSito3Wizard) >= 100 Then
                ValoreErrore = 3
            End If
            If (NumeroImmaginiSito4Wizard + OffsetNumeroImmaginiSito4Wizard) >= 100 Then
                ValoreErrore = 4
            End If

            If (ValoreErrore <> 0) Then
                Beep()
                MsgFormMessage = "WARNING: STARTING NUMBER OF SEQUENCE N° " & Trim$(Str(ValoreErrore)) & " IS INCORRECT (RANGE 1-99)"
                ButtonsFormMessage = 1
                Call ApriFormMessage(1)
            Else
                ' Verifica coerenza numerazione immagini campionate
                ValoreErrore = 0
                If OffsetNumeroImmaginiSito1Wizard < 0 Or OffsetNumeroImmaginiSito1Wizard > 98 Then
                    ValoreErrore = 1
                End If
                If OffsetNumeroImmaginiSito2Wizard < 0 Or OffsetNumeroImmaginiSito2Wizard > 98 Then
                    ValoreErrore = 2
                End If
                If OffsetNumeroImmaginiSito3Wizard < 0 Or OffsetNumeroImmaginiSito3Wizard > 98 Then
                    ValoreErrore = 3
                End If
                If OffsetNumeroImmaginiSito4Wizard < 0 Or OffsetNumeroImmaginiSito4Wizard > 98 Then
                    ValoreErrore = 4
                End If
                If (ValoreErrore <> 0) Then
                    Beep()
                    MsgFormMessage = "WARNING: STARTING NUMBER OF SEQUENCE N° " & Trim$(Str(ValoreErrore)) & " IS INCORRECT (RANGE 1-99)"
                    ButtonsFormMessage = 1
                    Call ApriFormMessage(1)
                Else
                    ' Hidden rather than closed, so that it stays open while the next step runs.
                    Me.Visible = False
                    ' Each pass creates a fresh FormWizard4. If FlagForceReloadForm is true after
                    ' it closes, the flag is cleared and a new instance is shown. Otherwise the
                    ' loop ends and this form closes as well.
                    Do While True
                        Dim FormWiz4 As FormWizard4 = New FormWizard4()
                        FormWiz4.ShowDialog()
                        FormWiz4.Dispose()
                        If (FlagForceReloadForm = False) Then
                            Exit Do
                        End If
                        FlagForceReloadForm = False
                    Loop
                    Close()
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Maps the shared OLE colour values onto the form, labels, buttons and group boxes through
    ''' ColorTranslator.FromOle.
    ''' </summary>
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

        Button1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonBack.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonNext.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonHistory.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)

        Button1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonBack.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonNext.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonHistory.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

        GroupBox4.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox3.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)

        ' Forzo il refresh della label in modo da mostrarla
        Application.DoEvents()

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        Dim ValoreNumerico As Object
        Dim ValoreConvertito As Integer

        ValoreNumerico = Trim$(TextBox1.Text)
        ' Non-numeric input is replaced by '1'. That assignment raises this handler again, and the
        ' second pass stores 1, moves the scroll bar and refreshes the total.
        If Not (IsNumeric(ValoreNumerico)) Then
            Beep()
            TextBox1.Text = "1"
        Else
            ' CInt rounds fractional text; for example '3.6' becomes 4.
            ValoreConvertito = CInt(ValoreNumerico)
            ' Example: typing 150 beeps and resets the box to 1, with the same re-entry into this
            ' handler.
            If ValoreConvertito < 0 Or ValoreConvertito > 99 Then
                Beep()
                TextBox1.Text = "1"
            Else
                NumeroImmaginiSito1Wizard = ValoreConvertito
                ' Setting Value from code does not raise the Scroll event, so this does not loop
                ' back into HScrollBar1_Scroll.
                HScrollBar1.Value = NumeroImmaginiSito1Wizard
                AggiornaTotaleImmaginiDaCatturare()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rules as TextBox1_TextChanged, applied to site 2's count and scroll bar.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        Dim ValoreNumerico As Object
        Dim ValoreConvertito As Integer

        ValoreNumerico = Trim$(TextBox2.Text)
        If Not (IsNumeric(ValoreNumerico)) Then
            Beep()
            TextBox2.Text = "1"
        Else
            ValoreConvertito = CInt(ValoreNumerico)
            If ValoreConvertito < 0 Or ValoreConvertito > 99 Then
                Beep()
                TextBox2.Text = "1"
            Else
                NumeroImmaginiSito2Wizard = ValoreConvertito
                HScrollBar2.Value = NumeroImmaginiSito2Wizard
                AggiornaTotaleImmaginiDaCatturare()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rules as TextBox1_TextChanged, applied to site 3's count and scroll bar.
    ''' </summary>
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        Dim ValoreNumerico As Object
        Dim ValoreConvertito As Integer

        ValoreNumerico = Trim$(TextBox3.Text)
        If Not (IsNumeric(ValoreNumerico)) Then
            Beep()
            TextBox3.Text = "1"
        Else
            ValoreConvertito = CInt(ValoreNumerico)
            If ValoreConvertito < 0 Or ValoreConvertito > 99 Then
                Beep()
                TextBox3.Text = "1"
            Else
                NumeroImmaginiSito3Wizard = ValoreConvertito
                HScrollBar3.Value = NumeroImmaginiSito3Wizard
                AggiornaTotaleImmaginiDaCatturare()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rules as TextBox1_TextChanged, applied to site 4's count and scroll bar.
    ''' </summary>
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        Dim ValoreNumerico As Object
        Dim ValoreConvertito As Integer

        ValoreNumerico = Trim$(TextBox4.Text)
        If Not (IsNumeric(ValoreNumerico)) Then
            Beep()
            TextBox4.Text = "1"
        Else
            ValoreConvertito = CInt(ValoreNumerico)
            If ValoreConvertito < 0 Or ValoreConvertito > 99 Then
                Beep()
                TextBox4.Text = "1"
            Else
                NumeroImmaginiSito4Wizard = ValoreConvertito
                HScrollBar4.Value = NumeroImmaginiSito4Wizard
                AggiornaTotaleImmaginiDaCatturare()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws a 2-pixel border around each Panel that is a direct child of the form, in place of the
    ''' borders turned off in Load. Panels nested inside other containers are not reached through
    ''' Me.Controls.
    ''' </summary>
    Private Sub FormWizard3_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        Dim ColoreBordo As Color
        Dim PennaDisegno As Pen
        Dim PosX As Integer
        Dim PosY As Integer
        Dim LarX As Integer
        Dim HigY As Integer
        Dim BoxRect As Rectangle

        ' Disegno bordo in funzione del bordo del BorderStyle da disegnare
        If FlagIlluminazione = 1 Then
            ColoreBordo = ColorTranslator.FromOle(RGB(173, 173, 173))
        Else
            ColoreBordo = ColorTranslator.FromOle(RGB(220, 220, 220))
        End If

        ' Disegno bordo in funzione del bordo del BorderStyle da disegnare scorrendo gli oggetti con un simile attributo
        With e.Graphics
            PennaDisegno = New Pen(ColoreBordo, 2)
            For Each Ele As System.Windows.Forms.Control In Me.Controls
                If TypeOf Ele Is System.Windows.Forms.Panel Then
                    PosX = Ele.Location.X
                    PosY = Ele.Location.Y
                    LarX = Ele.Size.Width
                    HigY = Ele.Size.Height
                    BoxRect.X = PosX
                    BoxRect.Y = PosY
                    BoxRect.Height = HigY
                    BoxRect.Width = LarX
                    .DrawRectangle(PennaDisegno, New Rectangle(PosX, PosY, LarX, HigY))
                End If
            Next
        End With

        ' Rilascio la memoria
        PennaDisegno.Dispose()

    End Sub

    ''' <summary>
    ''' Copies the scroll position into the shared count and the text box. The text change runs
    ''' TextBox1_TextChanged, which refreshes the total.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        NumeroImmaginiSito1Wizard = HScrollBar1.Value
        TextBox1.Text = Trim$(Str(NumeroImmaginiSito1Wizard))
    End Sub

    ''' <summary>
    ''' Same as HScrollBar1_Scroll, for site 2.
    ''' </summary>
    Private Sub HScrollBar2_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar2.Scroll
        NumeroImmaginiSito2Wizard = HScrollBar2.Value
        TextBox2.Text = Trim$(Str(NumeroImmaginiSito2Wizard))
    End Sub

    ''' <summary>
    ''' Same as HScrollBar1_Scroll, for site 3.
    ''' </summary>
    Private Sub HScrollBar3_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar3.Scroll
        NumeroImmaginiSito3Wizard = HScrollBar3.Value
        TextBox3.Text = Trim$(Str(NumeroImmaginiSito3Wizard))
    End Sub

    ''' <summary>
    ''' Same as HScrollBar1_Scroll, for site 4.
    ''' </summary>
    Private Sub HScrollBar4_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar4.Scroll
        NumeroImmaginiSito4Wizard = HScrollBar4.Value
        TextBox4.Text = Trim$(Str(NumeroImmaginiSito4Wizard))
    End Sub

    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click

        Dim i As Integer
        Dim StringaAttuale() As String
        Dim CRLF As String

        ' The help lines come back as an array and are justified before being joined into one
        ' message.
        StringaAttuale = FORMWIZARD3_HELP()
        CRLF = Chr(13) & Chr(10)
        Call MyCommonJustifyHelpText(StringaAttuale)

        ' Costruisco il messaggio da far comparire
        Me.Visible = False
        MsgFormMessage = ""
        ' Starts at index 1, so element 0 of the help array is never shown; each line ends with CR
        ' LF.
        For i = 1 To UBound(StringaAttuale)
            MsgFormMessage = MsgFormMessage & StringaAttuale(i) & CRLF
        Next i
        ButtonsFormMessage = 255
        Call ApriFormMessage(1)

        Me.Visible = True
    End Sub

    Private Sub ButtonHistory_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ButtonHistory.Click
        Dim HistoryForm As System.Windows.Forms.Form

        ' An empty history only produces an info message. Otherwise TipoFormHistory is set to 0
        ' before FormHistory is created and shown modally while this form is hidden.
        If (HistoryNumeroFilesRinominati = 0) Then
            MsgFormMessage = "INFO: CAPTURED FILE HISTORY IS EMPTY"
            ButtonsFormMessage = 1
            Call ApriFormMessage(1)
        Else
            ' Process history
            TipoFormHistory = 0
            HistoryForm = New FormHistory
            ' Visualizzo la form della tabella
            Me.Visible = False
            HistoryForm.ShowDialog()
            HistoryForm.Dispose()
            Me.Visible = True
        End If

    End Sub
End Class
