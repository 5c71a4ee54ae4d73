' Prepares and drives the form that shows an image with colour masks and measured rectangles. The
' Load handler resets shared counters, lays out and hides controls, and checks that the active
' magnification matches the acquired images. It then sizes the global arrays, loads the
' colour-data file, reads the bitmap into the original matrices and draws the image. KeyDown turns
' the action code from CommonKeyManagement into navigation, closing, blinking, saving and
' mask-colour changes, and it can start the blinking loop in DisplayAlternatoFormStabilo. State
' passes through module-level flags such as FlagStabiloIsCalledByAutomorf, IngrandimentoOn and
' FlagStopDisplayAlternatoFormStabilo, so the key handler depends on what Load has set up.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Threading

Partial Public Class FormStabilo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates the instance lazily: a new form is built on first read, and again whenever the
    ''' stored form has been disposed, so callers never get a closed form back.
    ''' m_InitializingDefInstance is True only while the constructor runs. The setter replaces the
    ''' stored reference without disposing the old form.
    ''' </summary>
    Public Shared Property DefInstance() As FormStabilo
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New FormStabilo()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As FormStabilo)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub FormStabilo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The wait cursor and SuspendLayout stay in effect across all the setup below.
        ' ResumeLayout and the default cursor are restored only near the end, so any early exit
        ' leaves layout suspended.
        Cursor.Current = Cursors.WaitCursor
        SuspendLayout()
        Application.DoEvents()

        DisableX(Me)
        MemoriaAreaLinfocitariaTotaleVideataAttiva = 0
        ' The region-count arrays are resized only when the modification counter is positive, and
        ' the counter is zeroed first so the resize is not repeated on the next load.
        If ContatoreModificaArraysContaRegioni > 0 Then
            ContatoreModificaArraysContaRegioni = 0
            RidimensionaArraysContaRegioni()
        End If
        FlagAnalysisType = 1

        Command3.Left = 5
        Command2.Left = 5
        Button6.Left = 5

        Command3.Top = 12
        Command2.Top = 55
        Button6.Top = 102

        ' Only the values 1 (light) and 2 (dark) recolour Button6; any other value keeps the
        ' colours it already has.
        Select Case FlagIlluminazione
            Case 1
                Button6.BackColor = ColorTranslator.FromOle(BackFormLight1)
                Button6.ForeColor = ColorTranslator.FromOle(ForeColorLight1)
            Case 2
                Button6.BackColor = ColorTranslator.FromOle(BackFormDark1)
                Button6.ForeColor = ColorTranslator.FromOle(ForeColorDark1)
        End Select


        ' Button6 sits at Top 102, so the group box grows from 102 to 134 only when the button is
        ' shown; otherwise the button would be clipped or leave a gap.
        If FlagStabiloIsCalledByAutomorf Then
            Button6.Visible = True
            GroupBox1.Height = 134
        Else
            Button6.Visible = False
            GroupBox1.Height = 102
        End If

        Button1.Left = 5
        Button1.Top = 97
        Command4.Left = 5
        Command4.Top = 126

        Command3.Text = "BACK"
        Command2.Text = "FORWARD"

        Button6.Text = "Masks window"

        ' Labels come in caption/value pairs 17 pixels apart, and from the third pair on each pair
        ' starts 46 pixels below the previous one: Label1 at 115 and Label2 at 132, then Label6 at
        ' 161.
        _Label1_0.Top = 16
        _Label1_1.Top = 33
        _Label2_0.Top = 69
        _Label2_1.Top = 86
        Label1.Top = 115
        Label2.Top = 132
        Label6.Top = 161
        Label5.Top = 178
        Label20.Top = 207
        Label21.Top = 224
        Label18.Top = 253
        Label19.Top = 270
        Label7.Top = 299
        Label8.Top = 316
        Label3.Top = 345
        Label4.Top = 362
        Label14.Top = 391
        Label16.Top = 408
        Label11.Top = 437
        Label12.Top = 454
        Label10.Top = 483
        Label9.Top = 500
        Label13.Top = 529
        Label15.Top = 546


        _Label1_0.Text = ""
        _Label2_0.Text = "No. of cells"
        Label1.Text = "Ref. Area"
        Label6.Text = "No. per mm" & PotenzaChar
        Label7.Text = "Magnification"
        Label3.Text = "No. of A.O.I."
        Label14.Text = "No. of masks"
        Label11.Text = "Color range"
        Label10.Text = "Fine tuning A"
        Label13.Text = "Fine tuning B"

        GroupBox4.Text = "Masks On:"

        Label17.Text = "All masks"
        NumericUpDown1.Value = 0
        NumericUpDown1.Enabled = False

        FlagElaborazioneSingolaSoglia = OFF

        Button22.Text = "UNIFORMIZE:" & vbLf & "Load mask"
        Button11.Text = "UNIFORMIZE:" & vbLf & "Save mask"

        ' These assignments overwrite captions set a few lines above, so Label1 finally reads
        ' "Lymphocytes" and Label6 "Mean area".
        _Label2_0.Visible = False
        _Label2_1.Visible = False
        Label1.Text = "Lymphocytes"
        Label6.Text = "Mean area"
        Label2.Text = "0"
        Label5.Text = ""

        FrameColor.Visible = False
        FrameBianco.Visible = False
        GroupBox4.Visible = False
        GroupBox2.Visible = False

        Button1.Visible = False
        Command4.Visible = False
        Button10.Visible = False
        Button2.Visible = False
        _Command1_0.Visible = False
        _Command1_1.Visible = False

        Label14.Visible = False
        Label16.Visible = False
        Label11.Visible = False
        Label12.Visible = False
        Label10.Visible = False
        Label9.Visible = False
        Label13.Visible = False
        Label15.Visible = False

        GroupBox5.Height = 395

        ' GroupBox3 follows the height chosen for GroupBox1, landing 2 pixels below it: with
        ' Button6 shown that is GroupBox1.Top + 134 + 2.
        GroupBox3.Top = GroupBox1.Top + GroupBox1.Height + 2
        GroupBox3.Height = 40

        Command6.Top = 11
        Command6.Left = 5


        Button1.Visible = False
        Button10.Visible = False

        Dim c As Byte


        ImpostaColoriAttivi(2)

        SettaColoriForm()

        ' The image stays hidden, and FlagDisabilitaTutto stays set, until loading finishes; the
        ' image is shown again just before ResumeLayout.
        ImmagineFormStabilo.Visible = False
        FlagDisabilitaTutto = True

        ' The check runs only when an acquisition magnification is recorded. After the warning the
        ' form closes and Load exits before any array is sized or any image is read.
        If IngrandimentoFileAcquisiti <> "" And UCase(TextIngrandimento) <> UCase(IngrandimentoFileAcquisiti) Then
            MsgFormMessage = "WARNING: MISMATCH BETWEEN ACTIVE MAGNIFICATION AND MAGNIFICATION OF THE CURRENT IMAGE"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Close()
            Exit Sub
        End If

        SvuotaRidimensionaAOI()
        SpessoreLineaProfili = 3

        SvuotaRidimensionaRettangoli()


        ' ReDim takes upper bounds, so each marker array has 101 slots (0 to 100).
        ReDim PosizioneXMarker(100)
        ReDim PosizioneYMarker(100)
        ReDim NumeroNucleoMarcato(100)
        ReDim NumeroGlobaleNuclei(NumeroMassimoNuclei)

        ' Each autocount total is a 5 by 2001 array (indices 0 to 4 and 0 to 2000).
        ReDim ContatoreGlobaleAreaCellulePositiveAutocount(4, 2000)
        ReDim ContatoreGlobaleCellulePositiveAutocount(4, 2000)
        ReDim AreaGlobaleMillimetriQuadratiAutocount(4, 2000)

        ' The peripheral-exclusion totals are sized only in batch mode with peripheral background
        ' handling on. Batch mode is cleared further down, so this sizing belongs to the current
        ' load only.
        If FlagElaborazioneBatch And FlagGestioneBackgroundPeriferico = [ON] Then
            ReDim ContatoreAreaAutoEsclusionePerifericaGlobal(4, 2000)
            ReDim ContatoreAutoEsclusionePerifericaGlobal(4, 2000)
            ReDim AreaAutoTotEsclusionePerifericaGlobal(4, 2000)
        End If

        ' HWND_TOPMOST keeps the window above non-topmost windows; SWP_NOMOVE and SWP_NOSIZE make
        ' the zero position and size arguments ignored.
        SetWindowPos(Me.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)

        If FlagStretchImage = False Then
            ImmagineFormStabilo.SizeMode = PictureBoxSizeMode.Normal
        Else : ImmagineFormStabilo.SizeMode = PictureBoxSizeMode.StretchImage
        End If


        Label9.Visible = False
        Label12.Visible = False
        Label15.Visible = False
        Button9.Enabled = False
        Button12.Enabled = False
        Button4.Visible = False
        Button14.Enabled = False

        NumeroPaginaAttiva = NumeroPaginaAttivaGlob


        ' Colour-selection memory is emptied and given 61 slots per channel (0 to 60).
        MemoriaContaSelezioniColori = 0
        ReDim MemoriaRedColoreSelezionato(60)
        ReDim MemoriaGreenColoreSelezionato(60)
        ReDim MemoriaBlueColoreSelezionato(60)

        OttieniNomiFileContatoreAutomaticoStabilo()

        RidimensionaSogliaColore()

        FormAttivo = 3
        ColorAttivo = 1

        ' All six white-balance values are reset to -1 together with
        ' FlagPresenzaDatiBilanciamentoBianco, so no earlier correction carries into this session.
        CorrezioneBiancoRed = -1
        CorrezioneBiancoGreen = -1
        CorrezioneBiancoBlue = -1
        RedBiancoManuale = -1
        GreenBiancoManuale = -1
        BlueBiancoManuale = -1
        FlagPresenzaDatiBilanciamentoBianco = False

        NomeFileImageDataWinimage = PathSetupMyProgram & "\" & NomeFileMyProgramColorDefault
        ' Results 0 to 2 reset the masks only if the default colour file exists. Results 3 and 4
        ' load the image data and set the colour flags. Result 5 deletes NomeFileImageData and
        ' ends the whole application. Any other result does nothing here.
        Select Case CheckFileImageData()
            Case Is = 0, 1, 2
                If FileExists(NomeFileImageDataWinimage) Then
                    ResetColorMASKs()
                End If
            Case Is = 3, 4
                LoadImageData(1)
                SetColorFlags()
                UpdateImageDataWinimage(1)
            Case Is = 5
                Kill(NomeFileImageData)
                At = "WARNING: '" & NomeFileImageData & "' ALTERED FILE HAS BEEN DELETED!"
                Bt = "YOU MUST RELOAD PROGRAM"
                MsgFormMessage = At & vbLf & Bt
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                End
        End Select

        ' The window is never left in Normal state: it is minimized when auto-count minimizing is
        ' on and maximized otherwise.
        If FlagMinimizzaFinestraAutoCount Then
            WindowState = FormWindowState.Minimized
        Else : WindowState = FormWindowState.Maximized
        End If

        FrameComandi.Visible = True
        FrameLabels.Visible = True

        TipoFileImmagineSoglia = 5
        ToggleDisplayFormStabilo = 1

        SogliaAttiva = SogliaAttivaIniziale

        TipoAnalisiInCorso = 0

        ' Nucleus numbers are drawn in yellow when the number-colour flag is OFF and in black
        ' otherwise.
        If FlagColoreNumeroNuclei = OFF Then
            ImmagineFormStabilo.ForeColor = ColorTranslator.FromOle(RGB(255, 255, 0))
        Else
            ImmagineFormStabilo.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
        End If

        FlagTipoAOIAttiva = FlagTipoAOI
        SetAOIFlags()

        ' The two menu items mirror the peripheral-background flag, so exactly one of them is
        ' checked.
        If FlagGestioneBackgroundPeriferico = OFF Then
            MenuItem15.Checked = True
            MenuItem16.Checked = False
        Else : MenuItem15.Checked = False
            MenuItem16.Checked = True
        End If

        MenuItem36.Checked = False
        MenuItem37.Checked = False
        MenuItem38.Checked = False
        MenuItem44.Checked = False
        ' Only the side lengths 100, 150, 200 and 250 map to a menu item; any other value leaves
        ' all four unchecked. The final-area block below works the same way with 400, 600, 800 and
        ' 1000.
        Select Case ZoomSourceAreaSide
            Case 100
                MenuItem36.Checked = True
            Case 150
                MenuItem37.Checked = True
            Case 200
                MenuItem38.Checked = True
            Case 250
                MenuItem44.Checked = True
        End Select

        MenuItem30.Checked = False
        MenuItem31.Checked = False
        MenuItem32.Checked = False
        MenuItem33.Checked = False
        Select Case ZoomFinalAreaSide
            Case 400
                MenuItem30.Checked = True
            Case 600
                MenuItem31.Checked = True
            Case 800
                MenuItem32.Checked = True
            Case 1000
                MenuItem33.Checked = True
        End Select

        ' The bounds are upper indices, so each matrix holds (width + 1) by (height + 1) elements.
        ReDim MatriceOriginale(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)

        ReDim MatriceOriginaleRed(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        ReDim MatriceOriginaleGreen(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        ReDim MatriceOriginaleBlue(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)

        ' Titles of up to 11 characters are shown whole and longer ones are cut to 11, so a
        ' 15-character title shows its first 11 characters.
        If Len(TitoloCaso) < 12 Then
            _Label1_0.Text = TitoloCaso
        Else
            _Label1_0.Text = MyLeft(TitoloCaso, 11)
        End If

        VoidFormLabels()
        HScroll1.Value = 0
        InizializzaScrollImmagine(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        Application.DoEvents()
        Nucles = OFF

        ReadBMPFormStabilo()

        SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)

        ' LoadImageData runs twice: with 0 before the AOI flags are refreshed, and with 1
        ' after the pointer setup, before the colour flags are set.
        LoadImageData(0)
        SetAOIFlags()
        FlagSelezioneAOIInCorso = False
        ' Button9 is enabled only when at least one AOI exists after the image data has been
        ' loaded.
        If ContaAOI = 0 Then
            Button9.Enabled = False
        Else : Button9.Enabled = True
        End If

        ' Both alternative pointers are the cross cursor; the arrow is applied to the image and to
        ' the form.
        PuntatoreDefault = Cursors.Arrow
        AltroPuntatore1 = Cursors.Cross
        AltroPuntatore2 = Cursors.Cross
        ImmagineFormStabilo.Cursor = PuntatoreDefault
        Me.Cursor = PuntatoreDefault
        Application.DoEvents()


        DisabilitaCompletamentoNucleo = OFF
        DisabilitaMouseUpAndMove = False
        Button12.Enabled = False
        Button4.Visible = False
        Button14.Enabled = False


        LoadImageData(1)
        SetColorFlags()


        ' The loaded areas depend on FlagAnalysisType, which Load set to 1 above.
        c = CaricaFileAreeLinfocitarie(FlagAnalysisType)


        SettaColoreBordoRettangoli()
        FlagVisualizzazioneAutocount = True

        DisplayImmagineFormStabilo(0)

        OttieniTotaliRettangoliVideataAttiva()
        ' Batch mode is cleared only after the first display and totals, so those calls still see
        ' the batch value that was in effect when Load started.
        FlagElaborazioneBatch = False

        ' The window title is the global program title followed by the case title.
        TitoloProgrammaBase = TitoloFormMyProgramGlobal + TitoloCaso
        Me.Text = TitoloProgrammaBase
        AggiornaTitoloFormStabilo()

        Label8.Text = TextIngrandimento

        FlagAvvenutoCaricamentoImmaginiAutomorf = True

        AggiornaLabelNumeroPagina()
        AggiornaLabelColori()

        FlagSogliaAttiva = True

        Cursor.Current = Cursors.Default
        Application.DoEvents()

        ImmagineFormStabilo.Visible = True

        ResumeLayout()
        ' When opened by Automorf, everything is disabled and then only a few menu items and
        ' Command6 are made usable again. Because this runs after ResumeLayout, these states are
        ' final.
        If FlagStabiloIsCalledByAutomorf Then
            DisabilitaTutto()
            MenuItem7.Visible = True
            MenuItem3.Visible = True
            MenuItem22.Visible = False
            MenuItem25.Visible = False
            MenuItem39.Visible = False
            MenuItem14.Visible = False
            Command6.Enabled = True
        End If


        ImmagineFormStabilo.Focus()
    End Sub

    ''' <summary>
    ''' Keys are ignored completely while an AOI selection or a white balance is in progress.
    ''' Otherwise CommonKeyManagement maps the key to an action code, and the Select below
    ''' dispatches on that code.
    ''' </summary>
    Private Sub FormStabilo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim FlagFine As Boolean = True
        Dim Replica As String
        Dim NumeroNuovo As Short
        Dim Ritorno As Short
        Dim DoveX(500) As Short
        Dim DoveY(500) As Short
        Dim PosizioneX(500) As Short
        Dim PosizioneY(500) As Short
        Dim Messaggio As String = ""

        If (FlagSelezioneAOIInCorso = True) Then
            Exit Sub
        End If

        If (FlagBilanciamentoBiancoInCorso = True) Then
            Exit Sub
        End If

        Ritorno = CommonKeyManagement(e.KeyCode)
        ' The Ctrl and Shift branches below read CtrlPress and ShiftPress, so this refresh has to
        ' come before the Select.
        VerificaPressioneShiftAltCtrl()
        Select Case Ritorno
            ' Codes -3 and 3 act only with Ctrl held, only when the form was not opened by
            ' Automorf, and not while the magnifier is open; they click BACK and FORWARD
            ' respectively. When everything is disabled the key only beeps.
            Case Is = -3
                If FlagStabiloIsCalledByAutomorf = False Then
                    If FlagDisabilitaTutto = True Then
                        Beep()
                    Else
                        If IngrandimentoOn = True Then Exit Sub
                        If CtrlPress = True Then
                            Command3_Click(Command3, New System.EventArgs())
                        End If
                    End If
                End If

            Case Is = 3
                If FlagStabiloIsCalledByAutomorf = False Then
                    If FlagDisabilitaTutto = True Then
                        Beep()
                    Else
                        If IngrandimentoOn = True Then Exit Sub
                        If CtrlPress = True Then
                            Command2_Click(Command2, New System.EventArgs())
                        End If
                    End If
                End If

            ' A first Esc closes an open magnifier and clears its colour selections. Without a
            ' magnifier, Automorf mode saves the areas when any rectangle was measured, clears the
            ' Automorf flag and closes; standalone mode only warns.
            Case Is = 2
                If IngrandimentoOn = True Then
                    IngrandimentoOn = False
                    ChiudiFinestraIngrandimento()
                    AnnullaSelezioniColore()
                Else
                    If FlagStabiloIsCalledByAutomorf = True Then
                        If NumeroRettangoliMisuratiGlob > 0 Then
                            SalvaFileAreeLinfocitarie(FlagAnalysisType)
                        End If
                        FlagStabiloIsCalledByAutomorf = False
                        Close()
                    Else
                        MsgFormMessage = "WARNING: ESC KEY IS DISABLED"
                        ButtonsFormMessage = 1
                        ApriFormMessage(1)
                    End If

                End If

            ' With the magnifier closed, this starts or stops the blinking loop. The loop runs
            ' inside this handler and calls DoEvents, so a second press re-enters KeyDown and sets
            ' the stop flag that ends it. With the magnifier open, the key instead swaps
            ' IngrandimentoBase between the empty bitmap and the base bitmap.
            Case Is = 9
                If ContaSelezioniColori > 0 Then
                    If IngrandimentoOn = False Then
                        If FlagStopDisplayAlternatoFormStabilo = True Then
                            FlagStopDisplayAlternatoFormStabilo = False
                            ContatoreDisplayAlternati = 0
                            DisabilitaTutto()
                            MsgFormMessage = "BLINKING MASK DISPLAY ON"
                            ButtonsFormMessage = 159
                            ApriFormMessage(1)
                            DisplayAlternatoFormStabilo()
                        Else
                            FlagStopDisplayAlternatoFormStabilo = True
                            ContatoreDisplayAlternati = 0
                            RiabilitaTutto()
                            MsgFormMessage = "BLINKING MASK DISPLAY OFF"
                            ButtonsFormMessage = 159
                            ApriFormMessage(1)
                        End If
                    Else
                        If FlagDisplayAlternatoFormStabilo = OFF Then
                            FlagDisplayAlternatoFormStabilo = 1
                            IngrandimentoBase.Image = DisplayBitmapVuota
                        Else
                            FlagDisplayAlternatoFormStabilo = OFF
                            IngrandimentoBase.Image = DisplayBitmapBase
                        End If
                    End If
                End If

            Case Is = 10
                ' Nothing is deleted unless rectangles exist and the user answers 1. The page
                ' counters are then zeroed and the area file is removed before the display and
                ' totals are rebuilt.
                If NumeroRettangoliMisuratiGlob > 0 Then
                    MsgFormMessage = "DO YOU WANT TO DELETE ALL (CELLS AND RECTANGLES)?"
                    ButtonsFormMessage = 11

                    ApriFormMessage(1)
                    If ResponseFormMessage = 1 Then
                        NumeroLinfocitiMisuratiVideataAttiva = 0
                        NumeroRettangoliMisuratiGlob = 0
                        OnlyKill(1, NomeFileAreaLinfocitaria)
                        DisplayImmagineFormStabilo(0)
                        OttieniTotaliRettangoliVideataAttiva()
                        AggiornaTitoloFormStabilo()
                    End If
                End If
            Case Is = 13
                If FlagStabiloIsCalledByAutomorf = False Then
                    If IngrandimentoOn = True Then
                        Beep()
                        Exit Sub
                    End If
                    ' An empty reply or a value outside 1 to ContaVideateMisurate beeps and leaves
                    ' the Select. With 4 pages, a reply of "7" beeps, and so does non-numeric
                    ' text, because Val returns 0 for it.
                    If ContaVideateMisurate > 1 Then
                        MIBLabel = "Number of image to load (range 1 - " & Trim(Str(ContaVideateMisurate)) & ")"
                        MIBDefValue = Str(NumeroPaginaAttiva)
                        Dim objMIBform As New MyInputBox()
                        objMIBform.ShowDialog()
                        objMIBform.Dispose()
                        Replica = MIBOutputValue
                        If Replica = "" Then Exit Select
                        If Val(Replica) < 1 Or Val(Replica) > ContaVideateMisurate Then
                            Beep()
                            Exit Select
                        End If
                        NumeroNuovo = CShort(Val(Replica))
                        System.Windows.Forms.Application.DoEvents()
                        PassaAllaVideataSelezionata(NumeroNuovo)
                    End If
                End If
            Case Is = 5
                UscitaFormStabilo(1)
            Case Is = 6
                ' Hiding the labels also hides the scrollbars and Command9. Showing them brings
                ' the scrollbars back only at 100 percent zoom, the same rule as in
                ' VisualizzaControlli.
                If FrameLabels.Visible = True Then
                    FrameLabels.Visible = False
                    FrameComandi.Visible = False
                    VScroll1.Visible = False
                    HScroll1.Visible = False
                    Command9.Visible = False
                Else
                    FrameLabels.Visible = True
                    FrameComandi.Visible = True
                    If PercentageResize = 100 Then
                        HScroll1.Visible = True
                        VScroll1.Visible = True
                        Command9.Visible = True
                    Else
                        VScroll1.Visible = False
                        HScroll1.Visible = False
                        Command9.Visible = False
                    End If
                End If
                System.Windows.Forms.Application.DoEvents()
            Case Is = 28
                If FlagStabiloIsCalledByAutomorf = False Then
                    If IngrandimentoOn = True Then Exit Sub
                    If VerificaFlagSelezioneAOIInCorso() = True Then
                        Beep()
                        Exit Sub
                    End If
                    ' FlagSalvaImmagineElaborata is True only around the ConteggiaAreeTrovate
                    ' call, which tells that call to save. FlagFine is always True, so its Case is
                    ' the threshold-on branch: colour 0 with argument 0. Threshold off uses colour
                    ' 1 with 255.
                    InputNomeFileImmagineElaborataGlobal()
                    If NomeFileImmagineElaborataGlobal <> "" Then
                        FlagSalvaImmagineElaborata = True
                        Select Case FlagSogliaAttiva
                            Case False
                                ColorAttivo = 1
                                ConteggiaAreeTrovate(255)
                            Case FlagFine
                                ColorAttivo = 0
                                ConteggiaAreeTrovate(0)
                        End Select
                        FlagSalvaImmagineElaborata = False
                        MsgFormMessage = "OK: CURRENT IMAGE HAS BEEN SAVED"
                        ButtonsFormMessage = 1
                        ApriFormMessage(1)
                        ImmagineFormStabilo.Focus()
                    End If
                End If
            ' F5 closes the form like Esc in Automorf mode, saving areas when any exist, but it
            ' beeps if the magnifier is open instead of closing it.
            Case Is = 50
                If IngrandimentoOn = True Then
                    Beep()
                    Exit Sub
                End If
                If FlagStabiloIsCalledByAutomorf = True Then
                    If NumeroRettangoliMisuratiGlob > 0 Then
                        SalvaFileAreeLinfocitarie(FlagAnalysisType)
                    End If
                    FlagStabiloIsCalledByAutomorf = False
                    Close()
                Else
                    MsgFormMessage = "WARNING: F5 COMMAND IS DISABLED"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                End If
            Case Is = 27
                Command6_Click(Command6, New System.EventArgs())
            ' Ctrl alone applies fine-tuning step 1 and Shift alone step 2, refreshing the
            ' magnifier bitmaps if it is open. Neither or both modifiers, for example Ctrl+Shift,
            ' fall to the Else branch, which switches the mask to dark red and recounts only when
            ' the colour actually changes. The green and blue cases below follow the same pattern.
            Case Is = 21
                AltPress = False
                If CtrlPress = True And ShiftPress = False Then
                    SetColorFineTuningRed(1)
                    If IngrandimentoOn = True Then
                        ManagementBitmapIngrandimento()
                        SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If
                ElseIf CtrlPress = False And ShiftPress = True Then
                    SetColorFineTuningRed(2)
                    If IngrandimentoOn = True Then
                        ManagementBitmapIngrandimento()
                        SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If
                Else
                    If IngrandimentoOn = True Then Exit Sub
                    If ColoreAreeMyMASK <> RossoScuro Then
                        ColoreAreeMyMASK = RossoScuro
                        SettaColoreBordoRettangoli()
                        ColorAttivo = 1
                        ConteggiaAreeTrovate(TipoAnalisiInCorso)
                        Application.DoEvents()
                        MsgFormMessage = "RED COLOR MASK ON"
                        ButtonsFormMessage = 31
                        ApriFormMessage(1)
                    End If
                End If
            Case Is = 22
                AltPress = False
                If CtrlPress = True And ShiftPress = False Then
                    SetColorFineTuningGreen(1)
                    If IngrandimentoOn = True Then
                        ManagementBitmapIngrandimento()
                        SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If
                ElseIf CtrlPress = False And ShiftPress = True Then
                    SetColorFineTuningGreen(2)
                    If IngrandimentoOn = True Then
                        ManagementBitmapIngrandimento()
                        SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If
                Else
                    If IngrandimentoOn = True Then Exit Sub
                    If ColoreAreeMyMASK <> Color.Green Then
                        ColoreAreeMyMASK = Color.Green
                        SettaColoreBordoRettangoli()
                        ColorAttivo = 1
                        ConteggiaAreeTrovate(TipoAnalisiInCorso)
                        Application.DoEvents()
                        MsgFormMessage = "GREEN COLOR MASK ON"
                        ButtonsFormMessage = 31
                        ApriFormMessage(1)
                    End If
                End If
            Case Is = 23
                AltPress = False
                If CtrlPress = True And ShiftPress = False Then
                    SetColorFineTuningBlue(1)
                    If IngrandimentoOn = True Then
                        ManagementBitmapIngrandimento()
                        SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If
                ElseIf CtrlPress = False And ShiftPress = True Then
                    SetColorFineTuningBlue(2)
                    If IngrandimentoOn = True Then
                        ManagementBitmapIngrandimento()
                        SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If
                Else
                    If IngrandimentoOn = True Then Exit Sub
                    If ColoreAreeMyMASK <> Color.Blue Then
                        ColoreAreeMyMASK = Color.Blue
                        SettaColoreBordoRettangoli()
                        ColorAttivo = 1
                        ConteggiaAreeTrovate(TipoAnalisiInCorso)
                        Application.DoEvents()
                        MsgFormMessage = "BLUE COLOR MASK ON"
                        ButtonsFormMessage = 31
                        ApriFormMessage(1)
                    End If
                End If

        End Select

        ' Focus returns to the image after every dispatched action, including Exit Select paths;
        ' the Exit Sub paths above skip this.
        ImmagineFormStabilo.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Alternates the unthresholded and thresholded bitmaps every 500 ms, with DoEvents so key
    ''' presses are still handled. The stop flag and the counter are checked only after a full
    ''' cycle, so the thresholded bitmap is always the last one shown. Starting from a counter of 0,
    ''' the counter reaches 3 after three cycles, and the check at the end of the fourth cycle stops
    ''' the loop, about 4 seconds in total.
    ''' </summary>
    Private Sub DisplayAlternatoFormStabilo()
        Do

            ImmagineFormStabilo.Image = BitmapSenzaSoglia
            System.Windows.Forms.Application.DoEvents()
            Thread.Sleep(500)
            ImmagineFormStabilo.Image = BitmapConSoglia
            System.Windows.Forms.Application.DoEvents()
            Thread.Sleep(500)

            ' A stop requested from KeyDown has already re-enabled the controls and shown the
            ' message there, so this exit only resets the counter.
            If FlagStopDisplayAlternatoFormStabilo = True Then
                ContatoreDisplayAlternati = 0
                Exit Sub
            End If
            ' The automatic stop does itself what a key-driven stop does in KeyDown: it re-enables
            ' the controls and shows the OFF message.
            If ContatoreDisplayAlternati > 2 Then
                FlagStopDisplayAlternatoFormStabilo = True
                ContatoreDisplayAlternati = 0
                RiabilitaTutto()
                MsgFormMessage = "BLINKING MASK DISPLAY OFF"
                ButtonsFormMessage = 159
                ApriFormMessage(1)
                Exit Sub
            End If
            ContatoreDisplayAlternati += 1S
        Loop While True

    End Sub

    ''' <summary>
    ''' The scrollbars and Command9 are hidden together, and only when VScroll1 is visible; its
    ''' visibility stands in for all three.
    ''' </summary>
    Public Sub ScomparsaControlli()
        FrameComandi.Visible = False
        FrameLabels.Visible = False
        If VScroll1.Visible = True Then
            VScroll1.Visible = False
            HScroll1.Visible = False
            Command9.Visible = False
        End If
        Application.DoEvents()
    End Sub

    Public Sub VisualizzaControlli()

        FrameComandi.Visible = True
        FrameLabels.Visible = True
        ' The scrollbars and Command9 are shown only at exactly 100 percent zoom; at any other
        ' percentage they stay hidden.
        If PercentageResize = 100.0# Then
            VScroll1.Visible = True
            HScroll1.Visible = True
            Command9.Visible = True
        Else
            VScroll1.Visible = False
            HScroll1.Visible = False
            Command9.Visible = False
        End If
        Application.DoEvents()
    End Sub
End Class
