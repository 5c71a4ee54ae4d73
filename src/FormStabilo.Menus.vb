' Menu handlers for FormStabilo read numeric settings from the user, check them against fixed
' ranges, store them on the shared Automorf1 object and persist them with Automorf1.SalvaSetup.
' They also switch the AOI type, the peripheral background mode and the light or dark colour
' scheme, and they handle leaving the form or the program. The InputBox handlers hide the form
' while the prompt is open and show it again on every path, whether the value was accepted or not.
' The MyInputBox handlers pass the label, default and result through Automorf1's MIB fields.
' Changes that alter the processed image are followed by SogliaOn, or SogliaOff after a scheme
' change, to redraw it.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Drawing.Imaging
Imports System.Drawing
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.IO

Partial Public Class FormStabilo
    Inherits System.Windows.Forms.Form
        ''' <summary>
        ''' Asks for the wait in seconds between processing runs, stored in milliseconds. The
        ''' default is the current value truncated to whole seconds, e.g. 2500 ms gives Int(2.5) =
        ''' 2. An accepted answer of "3" stores 3000. An empty answer, which is also what a
        ''' cancelled InputBox returns, keeps the old value. An answer outside 1..20 beeps and keeps
        ''' the old value. SalvaSetup runs in every case.
        ''' </summary>
        Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim NumeroSecondi As Integer
        Dim MsgBoxPrompt As String
        Dim Title As String
        Dim [Default] As String
        Dim MyResponse As String

        Title = "" 'Titolo box input

        NumeroSecondi = Int(Automorf1.Millisecondi / 1000)
        MsgBoxPrompt = "N° di secondi di attesa fra le elaborazioni" 'Messaggio
        [Default] = Trim(Str(NumeroSecondi))

        ' The form stays hidden only while the modal InputBox is open; it is made visible again
        ' below whatever the answer is.
        Me.Visible = False
        MyResponse = InputBox(MsgBoxPrompt, Title, [Default])
        ' The range checks read Automorf1.At, while the stored value is parsed from MyResponse;
        ' both hold the same string.
        Automorf1.At = MyResponse

        If Automorf1.At = "" Then
        Else
            ' Val parses only leading numeric text, so an answer such as "abc" gives 0, fails the
            ' lower bound and only beeps.
            If Val(Automorf1.At) < 1 Or Val(Automorf1.At) > 20 Then
                Beep()
            Else
                Automorf1.Millisecondi = Val(MyResponse) * 1000
            End If
        End If

        Me.Visible = True
        Automorf1.SalvaSetup()

    End Sub

    ''' <summary>
    ''' Asks for the starting threshold of the automatic threshold/colour processing, accepted in
    ''' 1..254. An empty answer changes nothing, and an out-of-range answer beeps and changes
    ''' nothing.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim MsgBoxPrompt As String
        Dim Title As String
        Dim [Default] As String
        Dim MyResponse As String

        Title = "" 'Titolo box input

        MsgBoxPrompt = "Soglia attiva e soglia iniziale nell'elaborazione automatica delle soglie/colore" 'Messaggio
        [Default] = Trim(Str(Automorf1.SogliaAttivaIniziale))

        Me.Visible = False
        MyResponse = InputBox(MsgBoxPrompt, Title, [Default])
        Automorf1.At = MyResponse

        If Automorf1.At = "" Then
        Else
            If Val(Automorf1.At) < 1 Or Val(Automorf1.At) > 254 Then
                Beep()
            Else
                Automorf1.SogliaAttivaIniziale = Val(MyResponse)
                ' The active threshold is reset to the new initial value at once, so the next
                ' processing starts from what was just entered rather than from a previously
                ' reached value.
                Automorf1.SogliaAttiva = Automorf1.SogliaAttivaIniziale
            End If
        End If

        Me.Visible = True
        Automorf1.SalvaSetup()

    End Sub

    ''' <summary>
    ''' Asks for the number of incremental loops of the automatic count, accepted in 1..100. Unlike
    ''' the handlers above, an out-of-range answer is dropped silently, without a beep.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click

        Dim MsgBoxPrompt As String
        Dim Title As String
        Dim [Default] As String
        Dim MyResponse As String

        Title = "" 'Titolo box input

        MsgBoxPrompt = "N° di loop incrementali del conteggio automatico" 'Messaggio
        [Default] = Trim(Str(Automorf1.NumeroLoopConteggioAutomatico))

        Me.Visible = False
        MyResponse = InputBox(MsgBoxPrompt, Title, [Default])
        Automorf1.At = MyResponse

        If Automorf1.At = "" Then
        Else
            If Val(Automorf1.At) < 1 Or Val(Automorf1.At) > 100 Then
                ' The jump skips only the assignment; the label still restores the form's
                ' visibility and saves the setup.
                GoTo fineMenuItem11_Click
            End If
            Automorf1.NumeroLoopConteggioAutomatico = Val(MyResponse)
        End If
fineMenuItem11_Click:
        Me.Visible = True
        Automorf1.SalvaSetup()

    End Sub

    ''' <summary>
    ''' Asks for the grey-level step between one loop of the automatic count and the next, accepted
    ''' in 1..100. It follows the same silent-reject pattern as MenuItem11, and the form is always
    ''' shown again and saved.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click

        Dim MsgBoxPrompt As String
        Dim Title As String
        Dim [Default] As String
        Dim MyResponse As String

        Title = "" 'Titolo box input

        MsgBoxPrompt = "N° di GL fra un loop e il loop successivo" 'Messaggio
        [Default] = Trim(Str(Automorf1.NumeroGLLooopConteggioAutomatico))

        Me.Visible = False
        MyResponse = InputBox(MsgBoxPrompt, Title, [Default])
        Automorf1.At = MyResponse

        If Automorf1.At = "" Then
        Else
            If Val(Automorf1.At) < 1 Or Val(Automorf1.At) > 100 Then
                GoTo fineMenuItem12_Click
            End If
            Automorf1.NumeroGLLooopConteggioAutomatico = Val(MyResponse)
        End If
fineMenuItem12_Click:
        Me.Visible = True
        Automorf1.SalvaSetup()

    End Sub


    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click

        ChangeColorMaskRange()

    End Sub

    ''' <summary>
    ''' Returns True and shows a one-button warning when an AOI selection is still running, so a
    ''' caller can stop its action. Otherwise it returns False with no message.
    ''' </summary>
    Private Function VerificaFlagSelezioneAOIInCorso() As Boolean
        If Automorf1.FlagSelezioneAOIInCorso Then
            Automorf1.MsgFormMessage = "WARNING: YOU MUST STILL STOP AOI TRACKING"
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Program exit menu; mode 1 asks for confirmation before anything is torn down.
    ''' </summary>
    Private Sub MenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        UscitaFormStabilo(1)
    End Sub

    ''' <summary>
    ''' Tears down the form in one of two modes. Mode 0 saves the current image data and closes
    ''' FormStabilo. Mode 1 asks the user and, only on a yes, clears the same state, closes the form
    ''' and sets FlagElaborazioneTerminata. Any other TipoUscita does nothing. A runtime error
    ''' anywhere shows its message and then ends the whole application through End.
    ''' </summary>
    Private Sub UscitaFormStabilo(ByVal TipoUscita As Byte)
        On Error GoTo ErrUscitaFormStabilo
        Dim NomeFileDestinazione As String
        Dim NumeroCaratteri As Integer
        Dim UnitadiMisura As Double
        Dim PressioneTasto(4) As Integer
        Dim TimerTasto(4) As Double

        NomeFileDestinazione = vbTab
        NumeroCaratteri = 0
        UnitadiMisura = 0

        Select Case TipoUscita

            Case 0 'Uscita Form Stabilo con controlli check off sui comandi front video e ripristino riconoscimento coordinate

                ' The current autocount image name is kept as the previous one before
                ' OttieniNomiFileContatoreAutomaticoStabilo recomputes the file names.
                Automorf1.NomeFilePrecedenteFormAutocount = Automorf1.NomeImmagineContatoreAutomatico

                ' The names must be computed first, because FileExists checks the
                ' NomeFileImageData that this call sets.
                OttieniNomiFileContatoreAutomaticoStabilo()
                Automorf1.SaveImageData(0)
                If Automorf1.FileExists(Automorf1.NomeFileImageData) Then
                    Automorf1.SaveImageData(1)
                    Automorf1.UpdateImageDataWinimage(1)
                End If
                Application.DoEvents()
                ' Both exit paths make this window call before dropping the displayed image and
                ' clearing the AOI, rectangles and colour threshold sizing.
                Automorf1.SetWindowPos(Me.Handle.ToInt32, -2, 0, 0, 0, 0, 3)
                ImmagineFormStabilo.Image = Nothing

                Automorf1.SvuotaRidimensionaAOI()
                SvuotaRidimensionaRettangoli()
                RidimensionaSogliaColore()

                ' ResettaProgramma runs before Close, so the shared state is already reset when
                ' the form's close handling runs.
                Automorf1.ResettaProgramma()
                Me.Close()

            Case 1  'Uscita dal programma

                Automorf1.MsgFormMessage = "DO YOU WANT TO EXIT?"
                Automorf1.ButtonsFormMessage = 11
                Automorf1.ApriFormMessage(1)
                ' Only a response of 1 (yes, per the comment) continues; any other answer leaves
                ' the form open and unchanged.
                If Automorf1.ResponseFormMessage = 1 Then 'Si
                    Automorf1.ButtonsFormMessage = 0
                    ' A message form with ButtonsFormMessage 0 stays open during the teardown and
                    ' is dismissed by ChiudiFormMessage before the form closes.
                    Automorf1.ApriFormMessage(2)
                    Application.DoEvents()
                    Automorf1.SetWindowPos(Me.Handle.ToInt32, -2, 0, 0, 0, 0, 3)
                    ImmagineFormStabilo.Image = Nothing

                    Automorf1.SvuotaRidimensionaAOI()
                    SvuotaRidimensionaRettangoli()
                    RidimensionaSogliaColore()

                    Automorf1.ResettaProgramma()
                    Automorf1.ChiudiFormMessage()
                    Application.DoEvents()
                    Me.Close()
                    ' The termination flag is set only after Close has returned, on the confirmed
                    ' exit path alone.
                    Automorf1.FlagElaborazioneTerminata = True
                End If

        End Select

        Exit Sub

ErrUscitaFormStabilo:

        ' The error text is upper-cased and tagged with the procedure name. The End that follows
        ' stops the process immediately, so no further cleanup runs.
        Automorf1.TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (UscitaFormStabilo)"
        Automorf1.rit = Automorf1.DisplayMessaggio(Automorf1.TestoMessaggio, 0)
        End

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        UscitaFormStabilo(0)
    End Sub

    ''' <summary>
    ''' Switches to AOI type 0. If every AOI is a clearing one (e.g. NumeroAOIAzzeranti = 2 and
    ''' ContaAOI = 2), a warning is shown, but the switch still goes ahead because ContaAOI is not
    ''' 0. With ContaAOI = 0 only the "no normal AOI" warning appears and nothing changes.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        If Automorf1.NumeroAOIAzzeranti > 0 And Automorf1.ContaAOI = Automorf1.NumeroAOIAzzeranti Then
            Automorf1.MsgFormMessage = "WARNING: THERE ARE ONLY CLEARING A.O.I."
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
        End If

        If Automorf1.ContaAOI = 0 Then
            Automorf1.MsgFormMessage = "WARNING: NO NORMAL AOI"
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)

        Else
            ' The picture is hidden while the mode changes and SogliaOn redraws it, then shown
            ' again.
            ImmagineFormStabilo.Visible = False

            ' FlagTipoAOIAttiva and FlagTipoAOI are kept equal. MenuItem5 and MenuItem6 behave as
            ' a radio pair, and MenuItem14 is usable only in type 1.
            Automorf1.FlagTipoAOIAttiva = 0
            Automorf1.FlagTipoAOI = Automorf1.FlagTipoAOIAttiva
            MenuItem5.Checked = True
            MenuItem6.Checked = False
            MenuItem14.Enabled = False

            ' The setup and image data are saved before SogliaOn redraws, so the stored mode
            ' matches what is displayed.
            Automorf1.SalvaSetup()
            Automorf1.SaveImageData(0)

            SogliaOn()
            ImmagineFormStabilo.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Mirror of MenuItem5_Click for AOI type 1, with the same warnings. It also enables
    ''' MenuItem14.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        If Automorf1.NumeroAOIAzzeranti > 0 And Automorf1.ContaAOI = Automorf1.NumeroAOIAzzeranti Then
            Automorf1.MsgFormMessage = "WARNING: THERE ARE ONLY CLEARING A.O.I."
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
        End If

        If Automorf1.ContaAOI = 0 Then
            Automorf1.MsgFormMessage = "WARNING: NO NORMAL AOI"
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)

        Else
            ImmagineFormStabilo.Visible = False

            Automorf1.FlagTipoAOIAttiva = 1
            Automorf1.FlagTipoAOI = Automorf1.FlagTipoAOIAttiva
            MenuItem5.Checked = False
            MenuItem6.Checked = True

            MenuItem14.Enabled = True
            Automorf1.SalvaSetup()
            Automorf1.SaveImageData(0)

            SogliaOn()
            ImmagineFormStabilo.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Peripheral background handling off (0). This and MenuItem16 form a checked radio pair, and
    ''' each saves the setup and then redraws with SogliaOn.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Automorf1.FlagGestioneBackgroundPeriferico = 0
        MenuItem15.Checked = True
        MenuItem16.Checked = False
        Automorf1.SalvaSetup()

        SogliaOn()
    End Sub

    ''' <summary>
    ''' Peripheral background handling on (1). Only in this mode do the cut-off and white-square
    ''' settings below trigger a redraw.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        Automorf1.FlagGestioneBackgroundPeriferico = 1
        MenuItem15.Checked = False
        MenuItem16.Checked = True
        Automorf1.SalvaSetup()

        SogliaOn()
    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        ChangeColorFineTuningA()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ChangeColorFineTuningB()
    End Sub


    ''' <summary>
    ''' Asks for the default mean area of the reference cell through MyInputBox, accepted in
    ''' 1..2000. An empty or out-of-range answer exits before SalvaSetup, so nothing is saved,
    ''' unlike the InputBox handlers.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim AreaCelluleLocale As String

        Automorf1.MIBLabel = "Default mean area of reference cell (" & Automorf1.MicronChar & Automorf1.PotenzaChar & ")"
        Automorf1.MIBDefValue = Trim(Str(AreaDefaultCelluleStabilo))
        ' ShowDialog blocks until the dialog closes, so MIBOutputValue is read only after the user
        ' has answered.
        Dim MyForm As MyInputBox
        MyForm = New MyInputBox
        MyForm.ShowDialog()
        AreaCelluleLocale = Automorf1.MIBOutputValue

        If AreaCelluleLocale = "" Then
            Exit Sub
        End If
        If Val(AreaCelluleLocale) < 1 Or Val(AreaCelluleLocale) > 2000 Then
            Beep()
            Exit Sub
        End If

        ' The value is kept both in the form's own field, which supplies the next default, and in
        ' Automorf1.AreaDefaultCellule.
        AreaDefaultCelluleStabilo = Val(AreaCelluleLocale)
        Automorf1.AreaDefaultCellule = AreaDefaultCelluleStabilo
        Automorf1.SalvaSetup()
    End Sub

    ''' <summary>
    ''' Asks for the cut-off on the summed area of white image zones, accepted in 0..9999999, where
    ''' 0 turns it off per the label. The label shows the default cut-off and the input field shows
    ''' the current one.
    ''' </summary>
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Dim CutOffAreaLocale As String
        Dim CutOff As String

        CutOff = Trim(Str(Automorf1.DefaultCutOffMinimoGrandezzaZonePeriferiche))
        Automorf1.MIBLabel = "Cut-off of image white areas sum (default = " & CutOff & " " & Automorf1.MicronChar & Automorf1.PotenzaChar & "; 0 = OFF)"
        Automorf1.MIBDefValue = Trim(Str(Automorf1.CutOffMinimoGrandezzaZonePeriferiche))
        Dim MyForm As MyInputBox
        MyForm = New MyInputBox
        MyForm.ShowDialog()
        CutOffAreaLocale = Automorf1.MIBOutputValue

        If CutOffAreaLocale = "" Then
            Exit Sub
        End If
        If Val(CutOffAreaLocale) < 0 Or Val(CutOffAreaLocale) > 9999999 Then
            Beep()
            Exit Sub
        End If

        Automorf1.CutOffMinimoGrandezzaZonePeriferiche = Val(CutOffAreaLocale)
        Automorf1.SalvaSetup()
        ' The image is redrawn only when peripheral background handling is on; otherwise the new
        ' value is only saved.
        If Automorf1.FlagGestioneBackgroundPeriferico = 1 Then
            SogliaOn()
        End If

    End Sub


    ''' <summary>
    ''' Asks for the minimum side, in pixels, of a white square unit, accepted in 1..40. It saves,
    ''' and redraws only when peripheral background mode 1 is active.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        Dim AmpiezzaArealLocale As String
        Dim Ampiezza As String
        Ampiezza = Trim(Str(Automorf1.DefaultAmpiezzaAreaBianca))
        Automorf1.MIBLabel = "Minimum side of a white square unit (default = " & Ampiezza & "x" & Ampiezza & " pixels)"
        Automorf1.MIBDefValue = Trim(Str(Automorf1.AmpiezzaAreaBianca))
        Dim MyForm As MyInputBox
        MyForm = New MyInputBox
        MyForm.ShowDialog()
        AmpiezzaArealLocale = Automorf1.MIBOutputValue

        If AmpiezzaArealLocale = "" Then
            Exit Sub
        End If
        If Val(AmpiezzaArealLocale) < 1 Or Val(AmpiezzaArealLocale) > 40 Then
            Beep()
            Exit Sub
        End If

        Automorf1.AmpiezzaAreaBianca = Val(AmpiezzaArealLocale)
        Automorf1.SalvaSetup()
        If Automorf1.FlagGestioneBackgroundPeriferico = 1 Then
            SogliaOn()
        End If

    End Sub

    ''' <summary>
    ''' Shifts the red selection range by VariazioneLoc, which may be negative. A result outside
    ''' 0..128 is rejected, not clamped, e.g. 125 + 5 = 130 leaves 125, while 125 + 3 = 128 is
    ''' stored. The green and blue versions below follow the same rule.
    ''' </summary>
    Public Sub AggiornaRangeRed(ByVal VariazioneLoc As Integer)
        Dim RangeLoc As Integer
        RangeLoc = Automorf1.RangeSelezionePositivaRed
        RangeLoc = RangeLoc + VariazioneLoc
        If RangeLoc >= 0 And RangeLoc <= 128 Then
            Automorf1.RangeSelezionePositivaRed = RangeLoc
        End If
    End Sub

    Public Sub AggiornaRangeGreen(ByVal VariazioneLoc As Integer)
        Dim RangeLoc As Integer
        RangeLoc = Automorf1.RangeSelezionePositivaGreen
        RangeLoc = RangeLoc + VariazioneLoc
        If RangeLoc >= 0 And RangeLoc <= 128 Then
            Automorf1.RangeSelezionePositivaGreen = RangeLoc
        End If
    End Sub

    Public Sub AggiornaRangeBlue(ByVal VariazioneLoc As Integer)
        Dim RangeLoc As Integer
        RangeLoc = Automorf1.RangeSelezionePositivaBlue
        RangeLoc = RangeLoc + VariazioneLoc
        If RangeLoc >= 0 And RangeLoc <= 128 Then
            Automorf1.RangeSelezionePositivaBlue = RangeLoc
        End If
    End Sub


    ''' <summary>
    ''' Checks that every measured page has its colour masks set. It temporarily sets
    ''' NumeroPaginaAttiva to each page from 1 to ContaVideateMisurate, so that
    ''' OttieniNomiFileContatoreAutomaticoStabilo gives that page's image-data file name. A page
    ''' fails if its file is missing or its second byte is 0. Only one page number is reported, the
    ''' last failing one, because each hit overwrites the earlier one. The active page is restored
    ''' before returning True on any failure.
    ''' </summary>
    Private Function VerificaCompletezzaRisultatiColore() As Boolean

        Dim NumeroPaginaLocale As Short
        Dim nFileLoc As Integer
        Dim WhiteColor1, WhiteColor2 As Byte
        Dim PrimoFileNonMisurato As Short
        Dim TrovatoFileNonMisurato As Boolean
        Dim pp As Short

        NumeroPaginaLocale = Automorf1.NumeroPaginaAttiva
        ' One file number is taken once and reused for each open and close in the loop.
        nFileLoc = FreeFile()

        TrovatoFileNonMisurato = False

        PrimoFileNonMisurato = 0
        For pp = 1 To Automorf1.ContaVideateMisurate

            Automorf1.NumeroPaginaAttiva = pp

            OttieniNomiFileContatoreAutomaticoStabilo()

            If Not Automorf1.FileExists(Automorf1.NomeFileImageData) Then
                PrimoFileNonMisurato = pp
            Else
                FileOpen(nFileLoc, Automorf1.NomeFileImageData, OpenMode.Binary)
                ' Record number -1 reads at the current position, so on a freshly opened file
                ' these two reads take bytes 1 and 2. Only the second byte decides the result.
                FileGet(nFileLoc, WhiteColor1, -1)
                FileGet(nFileLoc, WhiteColor2, -1)
                FileClose(nFileLoc)
                If WhiteColor2 = 0 Then
                    PrimoFileNonMisurato = pp
                End If
            End If
        Next

        ' Example: with 3 pages, where page 2 has no file and page 3 has a zero second byte, the
        ' warning names file 3.
        If Not PrimoFileNonMisurato = 0 Then
            Automorf1.MsgFormMessage = "WARNING: COLOR MASKS OF FILE No. " & Trim(Str(PrimoFileNonMisurato)) & " ARE NOT SET"
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
            TrovatoFileNonMisurato = True
        End If

        ' The original page is restored so the caller sees no change to NumeroPaginaAttiva.
        Automorf1.NumeroPaginaAttiva = NumeroPaginaLocale
        Return TrovatoFileNonMisurato

    End Function


    ''' <summary>
    ''' Applies the current colour scheme to the form's controls. FlagIlluminazione 1 or 2 sets the
    ''' menu checks and the colours of whitened areas and zeroed AOI; any other value leaves those
    ''' untouched. Stored colours are OLE values, converted with ColorTranslator.FromOle, while
    ''' ColoreBianco and ColoreNero are used as they are.
    ''' </summary>
    Private Sub SettaColoriForm()

        Select Case Automorf1.FlagIlluminazione
            Case 1
                MenuItem23.Checked = True
                MenuItem24.Checked = False

                ' Whitened areas and zeroed AOI take the scheme's second background colour, light
                ' here and dark in case 2.
                Automorf1.ColoreAreeSbiancate2 = ColorTranslator.FromOle(Automorf1.BackFormLight2)
                Automorf1.ColoreAOIAzzerate2 = ColorTranslator.FromOle(Automorf1.BackFormLight2)

            Case 2
                MenuItem23.Checked = False
                MenuItem24.Checked = True

                Automorf1.ColoreAreeSbiancate2 = ColorTranslator.FromOle(Automorf1.BackFormDark2)
                Automorf1.ColoreAOIAzzerate2 = ColorTranslator.FromOle(Automorf1.BackFormDark2)

        End Select

        BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        Button1.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button2.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button3.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button4.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button8.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button11.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button13.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button17.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button18.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button22.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        ButtonCloseWindow.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Command2.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Command3.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Command4.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Command6.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)

        ' These buttons, and the value labels further down, stay white with black text whatever
        ' the scheme.
        Button9.BackColor = Automorf1.ColoreBianco
        Button12.BackColor = Automorf1.ColoreBianco
        Button14.BackColor = Automorf1.ColoreBianco

        Button1.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button2.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button3.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button4.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button8.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button11.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button13.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button17.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button18.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button22.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        ButtonCloseWindow.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Command2.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Command3.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Command4.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Command6.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)

        _Label1_0.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        _Label2_0.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label3.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label6.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label1.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label7.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label11.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label10.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label13.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label14.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label17.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label18.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label20.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)

        _Label1_0.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        _Label2_0.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label3.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label6.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label1.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label7.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label11.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label10.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label13.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label14.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label17.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label18.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label20.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)

        FrameComandi.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        FrameLabels.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        FrameColor.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        FrameBianco.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBox1.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBox2.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBox3.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBox4.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBox5.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)

        FrameComandi.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        FrameLabels.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        FrameColor.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        FrameBianco.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBox1.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBox2.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBox3.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBox4.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBox5.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)

        Label4.BackColor = Automorf1.ColoreBianco
        Label5.BackColor = Automorf1.ColoreBianco
        Label8.BackColor = Automorf1.ColoreBianco
        Label9.BackColor = Automorf1.ColoreBianco
        Label12.BackColor = Automorf1.ColoreBianco
        Label15.BackColor = Automorf1.ColoreBianco
        Label16.BackColor = Automorf1.ColoreBianco

        Label4.ForeColor = Automorf1.ColoreNero
        Label5.ForeColor = Automorf1.ColoreNero
        Label8.ForeColor = Automorf1.ColoreNero
        Label9.ForeColor = Automorf1.ColoreNero
        Label12.ForeColor = Automorf1.ColoreNero
        Label15.ForeColor = Automorf1.ColoreNero
        Label16.ForeColor = Automorf1.ColoreNero

        Command2.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Command3.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        _Command1_0.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        _Command1_1.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button10.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)

        ' DoEvents lets the recoloured controls repaint before the caller continues.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Selects the light scheme. ImpostaColoriAttivi(2) runs before SettaColoriForm, which then
    ''' reads Automorf1's colour fields. The image is redrawn with SogliaOn or SogliaOff according
    ''' to FlagSogliaAttiva, so the threshold display stays as it was.
    ''' </summary>
    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        Automorf1.FlagIlluminazione = 1
        Button6.BackColor = ColorTranslator.FromOle(Automorf1.BackFormLight1)
        Button6.ForeColor = Color.Black
        MenuItem23.Checked = True
        MenuItem24.Checked = False

        Automorf1.ImpostaColoriAttivi(2)
        SettaColoriForm()

        If FlagSogliaAttiva Then
            SogliaOn()
        Else
            SogliaOff()
        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Selects the dark scheme, mirroring MenuItem23_Click. The only difference is that Button6
    ''' takes its text colour from ForeColorDark1 instead of fixed black.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        Automorf1.FlagIlluminazione = 2
        Button6.BackColor = ColorTranslator.FromOle(Automorf1.BackFormDark1)
        Button6.ForeColor = ColorTranslator.FromOle(Automorf1.ForeColorDark1)
        MenuItem23.Checked = False
        MenuItem24.Checked = True

        Automorf1.ImpostaColoriAttivi(2)
        SettaColoriForm()

        If FlagSogliaAttiva Then
            SogliaOn()
        Else
            SogliaOff()
        End If

        Application.DoEvents()
    End Sub

End Class
