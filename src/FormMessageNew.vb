' Shows one shared message window in one of several modes, chosen by Automorf1.ButtonsFormMessage
' when the form loads. Code 0 is a buttonless wait notice. Code 255 is a help panel with OK and
' copy buttons. Any other code is a general message whose buttons, font and position follow the
' code, and codes above 30 give a notice that closes itself after a set time. Every mode reads the
' text and screen size from Automorf1, computes sizes into the layout fields, applies them to
' Label1, the buttons and the form, and ends with SettaColoriForm. The answer goes back through
' Automorf1.ResponseFormMessage, set by the button and Escape handlers just before the form closes
' and disposes itself.
Option Explicit On
Option Strict On

#Const CODE_ANALYSIS = True

Public Class FormMessageNew
    ' On Mono a form refuses WM_CLOSE while another, modal form is active, so this window,
    ' closed from code under the modal FormAutoCount, would stay on screen; it is disposed.
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' WM_CLOSE on a modeless instance disposes the form and skips the base handler; a modal
        ' instance lets the base handler process the message as usual.
        If m.Msg = &H10 And Not Me.Modal Then Me.Dispose() : Exit Sub
        MyBase.WndProc(m)
    End Sub

#Region "Dichiarazioni"

    ''' <summary>
    ''' Layout values in pixels, computed by the layout routines before they are copied onto the
    ''' controls and the form; each routine sets the ones it uses, so they hold only the last
    ''' layout.
    ''' </summary>
    Private AltezzaFormLoc As Integer
    Private LarghezzaFormLoc As Integer

    Private LeftFormLoc As Integer
    Private TopFormLoc As Integer

    Private LarghezzaTestoLoc As Integer
    Private AltezzaTestoLoc As Integer

    Private LarghezzaComandiLoc As Integer
    Private AltezzaComandiLoc As Integer

    Private NumeroRigheMessaggioLoc As Integer

    ''' <summary>
    ''' Margins around the text and the button row: the general layout uses 24 above, 30 between
    ''' rows and below, and 80 at the sides, while the help layout uses 30 and 60.
    ''' </summary>
    Private NumSpaziTraBordoSinistroeTesto As Integer
    Private NumSpaziTraTestoeBordoDestro As Integer
    Private NumSpaziTraBordoAltoeTesto As Integer
    Private NumSpaziTraTestoeComandi As Integer
    Private NumSpaziTraTestoeBordoBasso As Integer

    Private TopTestoLoc As Integer
    Private LeftTestoLoc As Integer

    ''' <summary>
    ''' Planned position and size of each button, kept apart from the controls so every position is
    ''' known before any control is moved.
    ''' </summary>
    Private Command1Top As Integer
    Private Command1Left As Integer
    Private Command1Width As Integer
    Private Command1Height As Integer

    Private Command2Top As Integer
    Private Command2Left As Integer
    Private Command2Width As Integer
    Private Command2Height As Integer

    Private Command3Top As Integer
    Private Command3Left As Integer
    Private Command3Width As Integer
    Private Command3Height As Integer

    Private CopyClipboardTop As Integer
    Private CopyClipboardLeft As Integer
    Private CopyClipboardWidth As Integer
    Private CopyClipboardHeight As Integer
#End Region

#Region "Gestione Loads"

    Private Sub FormMessageNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any runtime error in the chosen layout routine jumps to LocalError, so a failed layout
        ' closes the form instead of leaving it half built.
        On Error GoTo LocalError

        ' With FlagNoMessage set, the form closes during Load and no layout runs.
        If Automorf1.FlagNoMessage = True Then
            Close()
            Exit Sub
        End If

        ' Codes 0 and 255 pick the wait and help layouts; every other value, including the timed
        ' codes above 30, goes through the general layout.
        Select Case Automorf1.ButtonsFormMessage
            Case Is = 0
                'finestra a scomparsa procedura lunga
                FinestraaScomparsa()

            Case Is = 255
                'finestra help specifico
                FinestraHelp()

            Case Else
                'resto gestioni generali
                FinestraGestioneGenerale()

        End Select

        Exit Sub

LocalError:

        Close()
        Exit Sub

    End Sub
#End Region

#Region "Gestione Finestra Generale"
    Private Sub FinestraGestioneGenerale()

        Dim StringaControllo As String

        'Set Controls Properties

        Label1.BorderStyle = BorderStyle.None

        ' Codes above 128 mean the same button set with a 12 point font. The 128 is removed from
        ' the shared value itself, so later checks here, AttivaTimer, SettaColoriForm and any
        ' later reader of Automorf1 see the reduced code; for example, 129 becomes 1, a single OK
        ' with large text.
        If Automorf1.ButtonsFormMessage <= 128 Then
            Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            Automorf1.ButtonsFormMessage = CShort(Automorf1.ButtonsFormMessage - 128)
            Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If

        ' Cleared here and set by the wait layout, so the flag tells which kind of window was laid
        ' out last.
        Automorf1.FlagNoButtonsFormMessageIsOpen = False

        NumSpaziTraBordoAltoeTesto = 24
        NumSpaziTraTestoeComandi = 30
        NumSpaziTraTestoeBordoBasso = 30
        NumSpaziTraBordoSinistroeTesto = 80
        NumSpaziTraTestoeBordoDestro = 80
        LarghezzaComandiLoc = 60
        AltezzaComandiLoc = 30

        Label1.Text = Trim(Automorf1.MsgFormMessage)

        StringaControllo = Automorf1.GetRowsMaxString(Trim(Automorf1.MsgFormMessage))
        Using GraficaLoc As System.Drawing.Graphics = Label1.CreateGraphics()
            LarghezzaTestoLoc = CInt(GraficaLoc.MeasureString(StringaControllo, Label1.Font).Width)

            NumeroRigheMessaggioLoc = Automorf1.GetRowsNumber(Automorf1.MsgFormMessage)
            ' The width comes from the string returned by GetRowsMaxString, and its single
            ' measured height is multiplied by the row count; a 15 pixel row and 3 rows give a 45
            ' pixel text area.
            AltezzaTestoLoc = CInt(GraficaLoc.MeasureString(StringaControllo, Label1.Font).Height) * NumeroRigheMessaggioLoc
        End Using

        ' The form size is the margins plus the text plus one button row. With 200 pixels of text
        ' and 2 rows of 15, the width is 80+200+80=360 and the height is 24+30+30+30+30=144.
        LarghezzaFormLoc = (NumSpaziTraBordoSinistroeTesto + LarghezzaTestoLoc + NumSpaziTraTestoeBordoDestro)
        AltezzaFormLoc = (NumSpaziTraBordoAltoeTesto + AltezzaTestoLoc + NumSpaziTraTestoeComandi + AltezzaComandiLoc + NumSpaziTraTestoeBordoBasso)

        ' Up to seven rows, the label spans the whole form width and centres its text; with eight
        ' or more rows it keeps the side margins, is left-aligned and keeps the measured text
        ' width.
        If NumeroRigheMessaggioLoc < 8 Then
            Label1.AutoSize = False
            Label1.TextAlign = ContentAlignment.MiddleCenter
            TopTestoLoc = NumSpaziTraBordoAltoeTesto
            LeftTestoLoc = 0
            LarghezzaTestoLoc = LarghezzaFormLoc
        Else
            Label1.AutoSize = False
            Label1.TextAlign = ContentAlignment.MiddleLeft
            TopTestoLoc = NumSpaziTraBordoAltoeTesto
            LeftTestoLoc = NumSpaziTraBordoSinistroeTesto
        End If

        Command1Width = LarghezzaComandiLoc
        Command1Height = AltezzaComandiLoc

        Command2Width = LarghezzaComandiLoc
        Command2Height = AltezzaComandiLoc

        Command3Width = LarghezzaComandiLoc
        Command3Height = AltezzaComandiLoc

        CopyClipboardWidth = LarghezzaComandiLoc * 2
        CopyClipboardHeight = AltezzaComandiLoc

        ' All buttons share one row, placed the text-to-button gap below the text; in the example
        ' above that is 24+30+30=84.
        Command1Top = NumSpaziTraBordoAltoeTesto + AltezzaTestoLoc + NumSpaziTraTestoeComandi
        Command2Top = Command1Top
        Command3Top = Command1Top
        CopyClipboardTop = Command1Top

        ' Button codes: 1 gives OK, 2 and 3 give OK plus copy, 11 gives YES/NO, 12 gives
        ' YES/NO/REVIEW, 13 gives YES/NO/CANCEL, and 21 gives OK/Cancel. Each left edge is centred
        ' on a fraction of the form width. In the 360 pixel example a centred OK sits at
        ' 180-30=150; with two buttons, Command1 sits at 270-30=240 and Command2 at 90-30=60, so
        ' the affirmative button is on the right.
        Select Case Automorf1.ButtonsFormMessage

            Case 1
                Command1Left = CInt((LarghezzaFormLoc / 2) - (LarghezzaComandiLoc / 2))
                Command1.Text = "OK"
                Command1.Visible = True
                Command2.Visible = False
                Command3.Visible = False
                CopyClipboard.Visible = False

            Case 2
                Command1Left = CInt((LarghezzaFormLoc / 2) - (LarghezzaComandiLoc / 2))
                CopyClipboardLeft = NumSpaziTraBordoSinistroeTesto
                Command1.Text = "OK"
                CopyClipboard.Text = "Copy to clipboard"
                Command1.Visible = True
                Command2.Visible = False
                Command3.Visible = False
                CopyClipboard.Visible = True

            Case 3
                ' The same buttons as code 2, but OK is placed at the three-quarter point instead
                ' of the centre.
                Command1Left = CInt(((LarghezzaFormLoc / 4) * 3) - (LarghezzaComandiLoc / 2))
                CopyClipboardLeft = NumSpaziTraBordoSinistroeTesto
                Command1.Text = "OK"
                CopyClipboard.Text = "Copy to clipboard"
                Command1.Visible = True
                Command2.Visible = False
                Command3.Visible = False
                CopyClipboard.Visible = True

            Case 11
                Command1Left = CInt(((LarghezzaFormLoc / 4) * 3) - (LarghezzaComandiLoc / 2))
                Command2Left = CInt((LarghezzaFormLoc / 4) - (LarghezzaComandiLoc / 2))
                Command1.Text = "YES"
                Command2.Text = "NO"
                Command1.Visible = True
                Command2.Visible = True
                Command3.Visible = False
                CopyClipboard.Visible = False

            Case 12
                Command1Left = CInt(((LarghezzaFormLoc / 4) * 3) - (LarghezzaComandiLoc / 2))
                Command2Left = CInt(((LarghezzaFormLoc / 4) * 2) - (LarghezzaComandiLoc / 2))
                Command3Left = CInt((LarghezzaFormLoc / 4) - (Command3.Width / 2))
                Command1.Text = "YES"
                Command2.Text = "NO"
                Command3.Text = "REVIEW"
                Command1.Visible = True
                Command2.Visible = True
                Command3.Visible = True
                CopyClipboard.Visible = False

            Case 13
                Command1Left = CInt(((LarghezzaFormLoc / 4) * 3) - (LarghezzaComandiLoc / 2))
                Command2Left = CInt(((LarghezzaFormLoc / 4) * 2) - (LarghezzaComandiLoc / 2))
                Command3Left = CInt((LarghezzaFormLoc / 4) - (Command3.Width / 2))
                Command1.Text = "YES"
                Command2.Text = "NO"
                Command3.Text = "CANCEL"
                Command1.Visible = True
                Command2.Visible = True
                Command3.Visible = True
                CopyClipboard.Visible = False

            Case 21
                Command1Left = CInt(((LarghezzaFormLoc / 4) * 3) - (LarghezzaComandiLoc / 2))
                Command2Left = CInt((LarghezzaFormLoc / 4) - (LarghezzaComandiLoc / 2))
                Command1.Text = "OK"
                Command2.Text = "Cancel"
                Command1.Visible = True
                Command2.Visible = True
                Command3.Visible = False
                CopyClipboard.Visible = False

            Case Else
                ' Any other code, which covers the timed codes above 30 and any unlisted value,
                ' hides every button and divides the height by 1.6, so 144 becomes 90.
                AltezzaFormLoc = CInt(AltezzaFormLoc / 1.6)
                Command1.Visible = False
                Command2.Visible = False
                Command3.Visible = False
                CopyClipboard.Visible = False

        End Select

        ' Code 12 pins the form at AltezzaAppBar from the top; every other code is centred
        ' vertically on the global screen height.
        Select Case Automorf1.ButtonsFormMessage
            Case 12
                TopFormLoc = Automorf1.AltezzaAppBar
            Case Else
                TopFormLoc = CInt((Automorf1.AltezzaSchermoGlobale - AltezzaFormLoc) / 2)
        End Select

        LeftFormLoc = CInt((Automorf1.LarghezzaSchermoGlobale - LarghezzaFormLoc) / 2)

        ' The computed values are applied only here, after the Select has set every field this
        ' layout needs.
        Label1.Top = TopTestoLoc
        Label1.Left = LeftTestoLoc
        Label1.Width = LarghezzaTestoLoc
        Label1.Height = AltezzaTestoLoc

        Command1.Top = Command1Top
        Command1.Left = Command1Left
        Command1.Width = Command1Width
        Command1.Height = Command1Height

        Command2.Top = Command2Top
        Command2.Left = Command2Left
        Command2.Width = Command2Width
        Command2.Height = Command2Height


        Command3.Top = Command3Top
        Command3.Left = Command3Left
        Command3.Width = Command3Width
        Command3.Height = Command3Height

        CopyClipboard.Top = CopyClipboardTop
        CopyClipboard.Left = CopyClipboardLeft
        CopyClipboard.Width = CopyClipboardWidth
        CopyClipboard.Height = CopyClipboardHeight

        'Show Form

        Left = LeftFormLoc
        Top = TopFormLoc
        Height = AltezzaFormLoc
        Width = LarghezzaFormLoc

        ' Focus on Command1 sends key presses through its KeyPress handler to CommonKeyPress.
        Command1.Focus()

        ' TopMost keeps the message above other windows, and DoEvents lets pending paint and
        ' layout messages run before the colours are set.
        TopMost = True
        System.Windows.Forms.Application.DoEvents()

        SettaColoriForm()

        ' Codes above 30 are shown at once from inside Load and then held by AttivaTimer, which
        ' closes the form itself; the DoEvents calls around it let the window paint before the
        ' sleep blocks the thread.
        If Automorf1.ButtonsFormMessage > 30 Then
            Visible = True
            System.Windows.Forms.Application.DoEvents()
            AttivaTimer()
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub
#End Region

#Region "Gestione Finestra a Scomparsa"

    ''' <summary>
    ''' Lays out the buttonless wait notice: fixed text on one line in a 12 point font, with 30
    ''' pixels at each side, 30 above and 34 below, the label centred in the form and the form
    ''' centred on screen. No button is visible, so this layout never writes a response.
    ''' </summary>
    Private Sub FinestraaScomparsa()

        'Corretta gestione messaggio per FINESTRA A SCOMPARSA PROCEDURA LUNGA
        'spostato su unica riga

        Dim MsgLoc As String

        Label1.BorderStyle = BorderStyle.None

        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        Automorf1.FlagNoButtonsFormMessageIsOpen = True

        Command1.Visible = False
        Command2.Visible = False
        Command3.Visible = False
        CopyClipboard.Visible = False

        ' The text is fixed, followed by three Automorf1.PuntinoChar characters separated by
        ' spaces.
        MsgLoc = "WAIT. PROCESSING IN PROGRESS  " & Automorf1.PuntinoChar & " " & Automorf1.PuntinoChar & " " & Automorf1.PuntinoChar
        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.AutoSize = True
        Label1.TextAlign = ContentAlignment.TopLeft
        Label1.Text = Trim(MsgLoc)

        Using GraficaLoc As System.Drawing.Graphics = Label1.CreateGraphics()
            LarghezzaTestoLoc = CInt(GraficaLoc.MeasureString(MsgLoc, Label1.Font).Width)
            AltezzaTestoLoc = CInt(GraficaLoc.MeasureString(MsgLoc, Label1.Font).Height)
        End Using

        Width = 30 + LarghezzaTestoLoc + 30
        Height = 30 + AltezzaTestoLoc + 34

        Label1.Width = LarghezzaTestoLoc
        Label1.Height = AltezzaTestoLoc

        ' The centring uses the form's outer Height and Width, which include its border and title
        ' bar.
        Label1.Top = CInt(Me.Height / 2) - CInt(AltezzaTestoLoc / 2)
        Label1.Left = CInt(Me.Width / 2) - CInt(LarghezzaTestoLoc / 2)

        Top = CInt((Automorf1.AltezzaSchermoGlobale - Height) / 2)
        Left = CInt((Automorf1.LarghezzaSchermoGlobale - Width) / 2)

        TopMost = True
        System.Windows.Forms.Application.DoEvents()

        SettaColoriForm()

    End Sub
#End Region

#Region "Gestione Finestra Help"
    ''' <summary>
    ''' Lays out the help panel for code 255: the text in a monospaced 9.75 point font inside a
    ''' sunken border, OK centred below it, the copy button at the left margin, and the form centred
    ''' on screen.
    ''' </summary>
    Private Sub FinestraHelp()

        Dim StringaControllo As String

        Automorf1.FlagNoButtonsFormMessageIsOpen = False


        LarghezzaComandiLoc = 60
        AltezzaComandiLoc = 30

        NumSpaziTraBordoAltoeTesto = 30
        NumSpaziTraTestoeComandi = 30
        NumSpaziTraTestoeBordoBasso = 30
        NumSpaziTraBordoSinistroeTesto = 60
        NumSpaziTraTestoeBordoDestro = 60

        'Set Controls Properties

        Label1.AutoSize = False
        Label1.BorderStyle = BorderStyle.Fixed3D
        Label1.Font = New System.Drawing.Font("Lucida Sans Typewriter", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.TextAlign = ContentAlignment.MiddleLeft

        StringaControllo = Automorf1.GetRowsMaxString(Trim(Automorf1.MsgFormMessage))

        'Calcola Larghezza Testo Messaggio
        Using GraficaLoc As System.Drawing.Graphics = Label1.CreateGraphics()
            LarghezzaTestoLoc = CInt(GraficaLoc.MeasureString(StringaControllo, Label1.Font).Width)
        End Using

        Dim Spazio_Larghezza_Loc As Integer

        Spazio_Larghezza_Loc = 40
        ' The measured width gets 40 extra pixels, and the next step adds one row to the count, so
        ' the bordered label has spare room; for example, 12 rows of 16 pixels give 13*16=208.
        LarghezzaTestoLoc = LarghezzaTestoLoc + Spazio_Larghezza_Loc

        'Calcola Altezza Testo Messaggio
        NumeroRigheMessaggioLoc = Automorf1.GetRowsNumber(Automorf1.MsgFormMessage) + 1
        Using GraficaLoc As System.Drawing.Graphics = Label1.CreateGraphics()
            AltezzaTestoLoc = CInt(GraficaLoc.MeasureString(StringaControllo, Label1.Font).Height) * NumeroRigheMessaggioLoc
        End Using

        Label1.Top = NumSpaziTraBordoAltoeTesto
        Label1.Left = NumSpaziTraBordoSinistroeTesto

        Label1.Width = LarghezzaTestoLoc
        Label1.Height = AltezzaTestoLoc

        ' The text is set after the size with AutoSize off, so the label keeps the computed box.
        Label1.Text = Trim(Automorf1.MsgFormMessage)

        'Set Form Properties

        LarghezzaFormLoc = (NumSpaziTraBordoSinistroeTesto + LarghezzaTestoLoc + NumSpaziTraTestoeBordoDestro)
        ' The same form formula as the general layout, with 30 pixel top and 60 pixel side
        ' margins.
        AltezzaFormLoc = (NumSpaziTraBordoAltoeTesto + AltezzaTestoLoc + NumSpaziTraTestoeComandi + AltezzaComandiLoc + NumSpaziTraTestoeBordoBasso)

        TopFormLoc = CInt((Automorf1.AltezzaSchermoGlobale - AltezzaFormLoc) / 2)
        LeftFormLoc = CInt((Automorf1.LarghezzaSchermoGlobale - LarghezzaFormLoc) / 2)

        Left = LeftFormLoc
        Top = TopFormLoc
        Height = AltezzaFormLoc
        Width = LarghezzaFormLoc

        'Set Command Buttons Properties

        Command1Top = NumSpaziTraBordoAltoeTesto + AltezzaTestoLoc + NumSpaziTraTestoeComandi
        ' Each value is stored in its field and applied to its control at once, while the general
        ' layout applies them all at the end.
        Command1.Top = Command1Top

        Command1Left = CInt((LarghezzaFormLoc / 2) - (LarghezzaComandiLoc / 2))
        Command1.Left = Command1Left

        Command1Width = LarghezzaComandiLoc
        Command1.Width = Command1Width

        Command1Height = AltezzaComandiLoc
        Command1.Height = Command1Height

        CopyClipboardTop = Command1Top
        CopyClipboard.Top = CopyClipboardTop

        CopyClipboardLeft = NumSpaziTraBordoSinistroeTesto
        CopyClipboard.Left = CopyClipboardLeft

        CopyClipboardWidth = LarghezzaComandiLoc * 2
        CopyClipboardHeight = AltezzaComandiLoc
        CopyClipboard.Width = CopyClipboardWidth
        CopyClipboard.Height = CopyClipboardHeight

        'Set Default Command 

        Command1.Text = "OK"
        CopyClipboard.Text = "Copy to clipboard"
        Command1.Visible = True
        Command2.Visible = False
        Command3.Visible = False
        ' Only OK and copy are visible; Command2 and Command3 stay hidden wherever they were last
        ' placed.
        CopyClipboard.Visible = True

        'Show Form

        Command1.Focus()

        TopMost = True
        System.Windows.Forms.Application.DoEvents()

        SettaColoriForm()

    End Sub

#End Region

#Region "Gestione Timer Locale"
    ''' <summary>
    ''' Holds the timed notice for 600 to 1500 milliseconds for codes 31 to 37; any other code
    ''' leaves the wait at 0, so the form closes straight away. The sleep runs on the UI thread, so
    ''' the window cannot respond while it lasts.
    ''' </summary>
    Private Sub AttivaTimer()

        Dim TempoAttesaLoc As Integer

        'Attiva timer e attesa su form

        Select Case Automorf1.ButtonsFormMessage

            Case 31
                TempoAttesaLoc = 600
            Case 32
                TempoAttesaLoc = 700
            Case 33
                TempoAttesaLoc = 800
            Case 34
                TempoAttesaLoc = 900
            Case 35
                TempoAttesaLoc = 1000
            Case 36
                TempoAttesaLoc = 1250
            Case 37
                TempoAttesaLoc = 1500

        End Select

        System.Threading.Thread.Sleep(TempoAttesaLoc)

        DialogResult = DialogResult.OK ' on Mono, Close alone is ignored while another modal form is the active one
        Close()

    End Sub
#End Region

#Region "Gestione Buttons Form Specifici"

    'Control command1
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> _
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click

        ' The answer must be stored before Dispose, because the caller reads it from Automorf1
        ' once the form is gone. Close comes before Dispose: on Mono only Close enables again the
        ' windows that ShowDialog disabled.
        Automorf1.ResponseFormMessage = 1

        Close()

        Me.Dispose()

    End Sub
    'Control Command2
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> _
    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click

        ' NO, or Cancel for code 21, answers 2, the same answer Escape gives.
        Automorf1.ResponseFormMessage = 2

        Close()

        Me.Dispose()

    End Sub

    'Gestione Keypress Command buttons

    'Command1
    Private Sub Command1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Command1.KeyPress

        ' Command1 and Command2 route their key presses here; Command3 has no KeyPress handler.
        CommonKeyPress(e.KeyChar)

    End Sub
    'Command2
    Private Sub Command2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress

        CommonKeyPress(e.KeyChar)

    End Sub
    'Command3
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> _
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click

        ' REVIEW or CANCEL answers 3.
        Automorf1.ResponseFormMessage = 3

        Close()

        Me.Dispose()

    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> _
    Public Sub CommonKeyPress(ByVal KeyChar As Char)

        ' Only Escape (character 27) acts: it answers 2, like NO or Cancel, then closes and
        ' disposes the form as the click handlers do. Any other key has no effect here.
        If KeyChar = ChrW(27) Then

            Automorf1.ResponseFormMessage = 2

            Close()

            Me.Dispose()

            Exit Sub

        End If

    End Sub

#End Region
    'Control CopyClipboard
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> _
    Private Sub CopyClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyClipboard.Click

        ' The message is copied untrimmed, as held in Automorf1. ResponseFormMessage is not
        ' written, so the caller sees whatever value was there before.
        Dim DOtB As New DataObject

        DOtB.SetData(DataFormats.Text, CType(Automorf1.MsgFormMessage, Object))
        Clipboard.SetDataObject(DOtB)

        ' The notice names the program through ProgramGlobalString, and then the form closes as it
        ' does after OK.
        MsgBox("Help has been copied to Windows clipboard." & Chr(10) & "Paste it into a text editor (e.g. NotePad) before closing " & Automorf1.ProgramGlobalString & ".")
        Close()

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Applies the shared colour scheme, converting each Automorf1 colour with
    ''' ColorTranslator.FromOle, so those values are OLE colour integers like the one RGB returns.
    ''' Only the help layout reaches here with code 255, since the general layout never receives it;
    ''' that layout gets a light grey label with black text instead of the shared label colours.
    ''' </summary>
    Private Sub SettaColoriForm()

        Dim Lgr_ColoreFontButtonNo, _
            Lgr_ColoreSfondoLabel, _
            Lgr_ColoreFontLabel As Color

        Lgr_ColoreFontButtonNo = ColorTranslator.FromOle(RGB(245, 245, 245))

        Me.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)

        Command1.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Command2.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Command3.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        CopyClipboard.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)

        Command1.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Command2.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Command3.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        CopyClipboard.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)

        If Automorf1.ButtonsFormMessage = 255 Then

            Label1.BackColor = Lgr_ColoreFontButtonNo
            Label1.ForeColor = Color.Black

        Else

            Lgr_ColoreSfondoLabel = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
            Lgr_ColoreFontLabel = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)

            Label1.BackColor = Lgr_ColoreSfondoLabel
            Label1.ForeColor = Lgr_ColoreFontLabel

        End If

        ' DoEvents lets the new colours paint before control returns to the layout routine.
        System.Windows.Forms.Application.DoEvents()

    End Sub


End Class
