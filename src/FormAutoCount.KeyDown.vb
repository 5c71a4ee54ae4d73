' Handles the keyboard shortcuts of the automatic count form. Each key press is turned into a
' numeric action code by Automorf1.CommonKeyManagement, and that code picks an action: display
' toggles, colour-mask fine tuning, pixel statistics, page navigation, image saving or one of
' several dialogs. Most actions talk to other forms through fields on Automorf1, such as flags,
' message text and button sets, or displayer lines, which are set before a form opens and read
' back after it closes. Many actions end by calling ConteggiaAreeTrovate to redraw and recount.
' Several gates run in a fixed order before the main Select Case, and most paths end at FineTasto,
' which puts focus back on the image.
Option Compare Text
Option Explicit On

Imports System
Imports System.Drawing.Imaging

Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every branch keys off the code returned for e.KeyCode, so adding a shortcut means handling a
    ''' new code here. Branches that leave with Exit Sub skip the focus and DoEvents at FineTasto.
    ''' Branches that leave with Exit Select still reach it.
    ''' </summary>
    Private Sub FormAutoCount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim TipoIntercettato As Short
        Dim b As Byte
        Dim C As Byte
        Dim ValoreNumeroPagina As String
        Dim NumeroPagina As Short
        Dim CuttoffSup(500) As Short
        Dim CuttoffInf(500) As Short
        Dim PVSup(500) As Short
        Dim PVInf(500) As Short
        Dim ValEsadecimale As String

        ValEsadecimale = ""


        ' While input is disabled, every key is dropped silently, with no beep.
        If FlagInputAbilitato = False Then
            Exit Sub
        End If

        ' While FlagStopDisplayAlternatoFormAutocount is False, only Space gets past this gate and
        ' any other key beeps. The operands are combined with And, which does not short-circuit,
        ' so both are always evaluated.
        If e.KeyCode <> System.Windows.Forms.Keys.Space And FlagStopDisplayAlternatoFormAutocount = False Then
            Beep()
            Exit Sub
        End If

        ' The Short returned here decides every branch below. Code 2 ends white balancing and
        ' closes the zoom. Code 9 toggles blinking. Codes 41 to 49 set a fine-tuning number.
        TipoIntercettato = Automorf1.CommonKeyManagement(e.KeyCode)

        ' While a white balance from the image is pending, only code 2 does anything: it finishes
        ' the step and unfreezes the form. Every other code falls out of the handler without
        ' reaching FineTasto.
        If FlagBilanciamentoBiancoDaImmagineInCorso = True Then
            If TipoIntercettato = 2 Then
                FlagBilanciamentoBiancoDaImmagineInCorso = False
                ' The order matters. File names are fetched before the bitmap is read, and the
                ' original matrices are stored using the size that ReadBMPFormAutoCount has just
                ' set. Only after that are the controls shown and the areas recounted with
                ' argument 255.
                OttieniNomiFileContatoreAutomaticoAutocount()

                Automorf1.ReadBMPFormAutoCount()

                Call Automorf1.SalvaInMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
                Call VisualizzaControlli()
                Call ConteggiaAreeTrovate(255)

                Cursor.Current = Cursors.Default


                ' The white-image click flag is cleared before the form is unfrozen, so the form
                ' leaves this branch with that flag already reset.
                FlagClickOnWhiteImage = False
                Call ScongelaFormAutocount()
            End If
        Else

            ' This is called before any branch below reads AltPress, CtrlPress or ShiftPress.
            Automorf1.VerificaPressioneShiftAltCtrl()


            If TipoIntercettato = 9 Then 'shift+barra spaziatrice
                ' With analysis type 1, blinking needs at least one colour selection. With type 0
                ' it is always allowed. When the test fails, code 9 falls through and matches no
                ' Case in the Select.
                If (Automorf1.FlagAnalysisType = 1 And Automorf1.ContaSelezioniColori > 0) Or Automorf1.FlagAnalysisType = 0 Then

                    ' Starting the blink sets the flag to False. From then on the gate at the top
                    ' lets only Space through, until code 9 arrives again and sets it back to
                    ' True. In both directions the alternation counter is reset and the controls
                    ' are disabled or re-enabled to match.
                    If FlagStopDisplayAlternatoFormAutocount = True Then
                        FlagStopDisplayAlternatoFormAutocount = False
                        Automorf1.ContatoreDisplayAlternati = 0
                        DisabilitaTutto()
                        Automorf1.MsgFormMessage = "BLINKING MASK DISPLAY ON"
                        Automorf1.ButtonsFormMessage = 159
                        Automorf1.ApriFormMessage(1)

                        ' This runs after the message form, so the confirmation is shown before
                        ' the alternating display begins.
                        Call DisplayAlternatoFormAutocount()
                    Else
                        FlagStopDisplayAlternatoFormAutocount = True
                        Automorf1.ContatoreDisplayAlternati = 0
                        RiabilitaTutto()
                        Automorf1.MsgFormMessage = "BLINKING MASK DISPLAY OFF"
                        Automorf1.ButtonsFormMessage = 159
                        Automorf1.ApriFormMessage(1)
                    End If
                    ' Jumping to FineTasto skips the Select Case, because code 9 has already been
                    ' fully handled.
                    GoTo FineTasto
                End If
            End If

            ' In test-image mode, codes 2, 5 and 6 are handled here and end the handler. Any other
            ' key without Alt or Ctrl shows the help. Alt or Ctrl combinations continue into the
            ' general Select.
            If Automorf1.FlagTestImageFile = True Then
                If TipoIntercettato = 2 Then
                    Call UscitaFormAutocount(1)
                    Exit Sub
                End If

                If TipoIntercettato = 5 Then 'Digitando Alt+D inverto anche i colori dell'immagine, come fatto con Alt+C
                    ' Colour settings come from the image data file when it exists. Otherwise they
                    ' come from the setup, so the dialog below always starts from stored values.
                    If Automorf1.FileExists(Automorf1.NomeFileImageData) = True Then
                        Automorf1.LoadImageData(1)
                    Else
                        Automorf1.CaricaSetup()
                    End If

' The exit code left by the mini colour dialog steers this loop. A value of 0 leaves without
' changing anything. A value of 2 applies the choice and reopens the dialog. Any other value
' applies the choice once and leaves.
Loop1:
                    'facciamo apparire il form che permette di cambiare i colori attivi
                    Dim FS As New FormSceltaModificaColoriMini
                    FS.ShowDialog()
                    If Automorf1.FlagUscitaFormSceltaModificaColoriMini = 0 Then
                        Exit Sub
                    End If

                    ' The picture box gets whatever InvertBitmap returns. The new colour data and
                    ' setup are saved before the recount, so they persist even if the loop is
                    ' repeated.
                    ImmagineFormAutoCount.Image = InvertBitmap


                    Call Automorf1.SaveImageData(1)
                    Call Automorf1.SalvaSetup()

                    ' The RGB sum cutoff is reset to RGBSumBasic before each recount, so earlier
                    ' cutoff changes do not carry into the new colour choice.
                    Automorf1.CutOffRGBSum = Automorf1.RGBSumBasic
                    Call ConteggiaAreeTrovate(0)
                    If Automorf1.FlagUscitaFormSceltaModificaColoriMini = 2 Then
                        GoTo Loop1
                    End If

                    Exit Sub
                End If


                ' In test-image mode, a successful adjustment re-reads the bitmap and turns the
                ' threshold back on. The general Case 6 below reloads the active page instead. In
                ' both versions the form is hidden while the dialog is open.
                If TipoIntercettato = 6 Then
                    Automorf1.FlagEnableApplyImageAdjustments = True
                    Automorf1.FlagReturnFromAdjustment = False
                    ' FSC is declared as Object, so ShowDialog is resolved at run time and its
                    ' lower-case spelling still binds.
                    Dim FSC As Object = New FormCambiaAttributiImmagine
                    Me.Visible = False
                    FSC.showdialog()
                    Me.Visible = True
                    ' A wait form of type 2 stays open while the adjusted image is reloaded. It is
                    ' closed whether or not an adjustment was returned.
                    Automorf1.GlobalWaitForm = New FormAttendereNew
                    Automorf1.TipoFormAttendere = 2
                    Automorf1.GlobalWaitForm.Show()

                    ' FlagReturnFromAdjustment is cleared before the dialog opens, so it is True
                    ' only if the dialog set it during this call.
                    If Automorf1.FlagReturnFromAdjustment = True Then
                        Automorf1.ReadBMPFormAutoCount()

                        Call SogliaOn()
                    End If
                    Automorf1.GlobalWaitForm.Close()
                    Exit Sub
                End If

                If Automorf1.AltPress = False And Automorf1.CtrlPress = False Then
                    TestImageFileHelp()
                    Exit Sub
                End If
            End If


            Select Case TipoIntercettato
                Case 6
                    Automorf1.FlagEnableApplyImageAdjustments = True
                    Automorf1.FlagReturnFromAdjustment = False
                    Dim FSC As Object = New FormCambiaAttributiImmagine
                    Me.Visible = False
                    FSC.showdialog()
                    Me.Visible = True
                    Automorf1.GlobalWaitForm = New FormAttendereNew
                    Automorf1.TipoFormAttendere = 2
                    Automorf1.GlobalWaitForm.Show()

                    ' FlagForceTester stays True only while the active page is reloaded. DoEvents
                    ' runs before it is cleared, so queued UI work sees the flag still set.
                    If Automorf1.FlagReturnFromAdjustment = True Then
                        Automorf1.FlagForceTester = True
                        Call PassaAllaVideataSelezionata(Automorf1.NumeroPaginaAttiva)
                        Application.DoEvents()
                        Automorf1.FlagForceTester = False
                    End If
                    Automorf1.GlobalWaitForm.Close()
                    Exit Sub
                Case 20
                    'visualizziamo l'area a piena grandezza sullo schermo attivo, per 5 secondi
                    Dim TitoloPrec As String
                    Dim RapportoImmagine As Single
                    Dim LarghezzaRidimensionata As Integer
                    Dim AltezzaAttuale As Integer

                    ' The thumbnail width follows the aspect ratio of BitmapConSoglia. For
                    ' example, a 1600 by 1200 bitmap with a 600-pixel client height gives a ratio
                    ' of 1.333 and a preview 800 pixels wide. The image actually shown is
                    ' BitmapSenzaSoglia.
                    TitoloPrec = Me.Text
                    RapportoImmagine = Automorf1.BitmapConSoglia.Width / Automorf1.BitmapConSoglia.Height

                    AltezzaAttuale = Me.ClientSize.Height
                    LarghezzaRidimensionata = CInt(AltezzaAttuale * RapportoImmagine)
                    ' The visibility of the side controls is saved before they are hidden, so they
                    ' can be put back exactly as they were, not simply made visible.
                    Dim ComandiVisibiliPrec As Boolean = Me.FrameComandi.Visible
                    Dim LabelsVisibiliPrec As Boolean = Me.FrameLabels.Visible
                    Dim VScrollVisibilePrec As Boolean = Me.VScroll1.Visible
                    Dim HScrollVisibilePrec As Boolean = Me.HScroll1.Visible
                    Dim Command9VisibilePrec As Boolean = Me.Command9.Visible
                    Call DisabilitaTutto()
                    Application.DoEvents()
                    Me.FrameComandi.Visible = False
                    Me.FrameLabels.Visible = False
                    Me.VScroll1.Visible = False
                    Me.HScroll1.Visible = False
                    Me.Command9.Visible = False

                    Me.ImmagineFormAutoCount.Visible = False
                    Me.ImmagineSolaVisualizzazione.Visible = True
                    Me.ImmagineSolaVisualizzazione.Top = 0
                    Me.ImmagineSolaVisualizzazione.Left = 0
                    Me.ImmagineSolaVisualizzazione.Width = LarghezzaRidimensionata
                    Me.ImmagineSolaVisualizzazione.Height = AltezzaAttuale
                    Me.ImmagineSolaVisualizzazione.Image = Automorf1.BitmapSenzaSoglia
                    ' Each Sleep blocks the UI thread for one second. The DoEvents before it is
                    ' what lets the countdown title repaint, so the 5-second preview accepts no
                    ' input.
                    Me.Text = "05"
                    Application.DoEvents()
                    Threading.Thread.Sleep(1000)
                    Me.Text = "04"
                    Application.DoEvents()
                    Threading.Thread.Sleep(1000)
                    Me.Text = "03"
                    Application.DoEvents()
                    Threading.Thread.Sleep(1000)
                    Me.Text = "02"
                    Application.DoEvents()
                    Threading.Thread.Sleep(1000)
                    Me.Text = "01"
                    Application.DoEvents()
                    Threading.Thread.Sleep(1000)

                    ' Restores the previous title and gives the commands, labels, scrollbars and
                    ' Command9 back the visibility they had before the preview.
                    Me.Text = TitoloPrec
                    Application.DoEvents()
                    Me.FrameComandi.Visible = ComandiVisibiliPrec
                    Me.FrameLabels.Visible = LabelsVisibiliPrec
                    Me.VScroll1.Visible = VScrollVisibilePrec
                    Me.HScroll1.Visible = HScrollVisibilePrec
                    Me.Command9.Visible = Command9VisibilePrec
                    Me.ImmagineSolaVisualizzazione.Visible = False
                    Me.ImmagineFormAutoCount.Visible = True
                    Call RiabilitaTutto()
                    Application.DoEvents()

                Case -3 'Zoom-
                    ' Zooming is ignored while the magnifier is open. Without Ctrl, the key does
                    ' nothing.
                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If

                    If Automorf1.CtrlPress = True Then
                        ' The zoom keys simulate clicks on CommandBack and CommandFordward, so any
                        ' change to those buttons also changes these shortcuts.
                        Command3_Click_1(CommandBack, New System.EventArgs)
                    Else
                    End If
                Case 3 'Zoom+
                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If

                    If Automorf1.CtrlPress = True Then
                        Command2_Click_1(CommandFordward, New System.EventArgs)
                    Else
                    End If
                Case 2
                    ' Code 2 only closes the magnifier. The mask-undo choice is taken before the
                    ' zoom windows close, and colour selections are cancelled last.
                    If IngrandimentoOn = True Then
                        b = ScegliMaskUndo()
                        IngrandimentoOn = False
                        Call ChiudiFinestreIngrandimento()

                        Call AnnullaSelezioniColore()
                    End If

                Case 10 'Shift+Canc
                    ' Deleting everything needs an analysis type other than 0 and at least one
                    ' measured rectangle, and it runs only if the user answers the confirmation
                    ' with response 1.
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    If Automorf1.NumeroRettangoliMisuratiGlob > 0 Then
                        Automorf1.MsgFormMessage = "DO YOU WANT TO DELETE ALL (CELLS AND RECTANGLES)?"
                        Automorf1.ButtonsFormMessage = 11
                        Automorf1.ApriFormMessage(1)
                        If Automorf1.ResponseFormMessage = 1 Then

                            ' The counts are zeroed before the title update and the recount, so
                            ' both already show an empty measurement.
                            Automorf1.NumeroLinfocitiMisuratiVideataAttiva = 0
                            Automorf1.NumeroRettangoliMisuratiGlob = 0
                            Automorf1.OnlyKill(1, Automorf1.NomeFileAreaLinfocitaria)
                            Call AggiornaTitoloFormAutoCount()
                            Call ConteggiaAreeTrovate(0)
                        End If
                    End If

                Case 11 'F9
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If

                    Dim sx, sY As String
                    Dim LarghezzaImmagineStringUnit As String
                    Dim AltezzaImmagineStringUnit As String
                    Dim sDX, sDY As String

                    ' Str puts a leading space before positive numbers, and Trim removes it. For
                    ' example, a width of 1024 at 96 dpi becomes "1024 pixels (96 dpi)".
                    LarghezzaImmagineStringUnit = Trim(Str(Automorf1.LarghezzaImmagineFormAutoCount))
                    AltezzaImmagineStringUnit = Trim(Str(Automorf1.AltezzaImmagineFormAutoCount))
                    sDX = Trim(Str(Automorf1.HorizontalDPIResolutionFormAutocount))
                    sDY = Trim(Str(Automorf1.VerticalDPIResolutionFormAutocount))

                    sx = LarghezzaImmagineStringUnit & " pixels (" & sDX & " dpi)"
                    sY = AltezzaImmagineStringUnit & " pixels (" & sDY & " dpi)"

                    ' "(resized)" is added whenever PercentageResize is not 100, so the user knows
                    ' the sizes refer to the scaled image.
                    If Automorf1.PercentageResize = 100 Then
                        LarghezzaImmagineStringUnit = "Current image Width = " & sx
                        AltezzaImmagineStringUnit = "Current image Height = " & sY
                    Else
                        LarghezzaImmagineStringUnit = "Current image Width (resized) = " & sx
                        AltezzaImmagineStringUnit = "Current image Height (resized) = " & sY
                    End If
                    ' FormDisplayer shows as many lines of FormDisplayerText as
                    ' NumeroRigheFormDisplayer says, so the count must be set to 2 before the form
                    ' opens.
                    Automorf1.NumeroRigheFormDisplayer = 2
                    Automorf1.FormDisplayerText(1) = LarghezzaImmagineStringUnit
                    Automorf1.FormDisplayerText(2) = AltezzaImmagineStringUnit

                    Dim FD As New FormDisplayer
                    FD.ShowDialog()

                Case 12
                    'Alt+P=reverse frame printing 
                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If
                    Button1_Click_1(Button1, New System.EventArgs)
                Case 13
                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If
                    ' Page selection is offered only when there is more than one measured page.
                    ' Otherwise the Select ends and focus returns to the image.
                    If Automorf1.ContaVideateMisurate <= 1 Then
                        Exit Select
                    End If

                    Automorf1.MIBLabel = "Number of image to load (range 1 - " & Trim(Str(Automorf1.ContaVideateMisurate)) & ")"
                    ' The default value comes from Str, so it carries a leading space, for example
                    ' " 2".
                    Automorf1.MIBDefValue = Str(Automorf1.NumeroPaginaAttiva)
                    Dim MB As New MyInputBox
                    MB.ShowDialog()

                    ValoreNumeroPagina = Automorf1.MIBOutputValue

                    ' An empty reply ends the action. A value outside 1 to ContaVideateMisurate
                    ' beeps. For example, with 4 pages, "5" beeps and "3" loads page 3.
                    If ValoreNumeroPagina = "" Then
                        Exit Select
                    End If
                    If Automorf1.MyVal(ValoreNumeroPagina) < 1 Or Automorf1.MyVal(ValoreNumeroPagina) > Automorf1.ContaVideateMisurate Then
                        Beep()
                        Exit Select
                    End If

                    NumeroPagina = CShort(Automorf1.MyVal(ValoreNumeroPagina))

                    Application.DoEvents()
                    PassaAllaVideataSelezionata(NumeroPagina)


                Case 35 '#
                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If

                    ' A value of 2 locks the peripheral background setting. A value of 0 becomes
                    ' 1, and any other value becomes 0. The new value is saved to the setup before
                    ' the threshold display is rebuilt.
                    If Automorf1.FlagGestioneBackgroundPeriferico = 2 Then
                        Exit Select
                    End If

                    If Automorf1.FlagGestioneBackgroundPeriferico = 0 Then
                        Automorf1.FlagGestioneBackgroundPeriferico = 1
                    Else
                        Automorf1.FlagGestioneBackgroundPeriferico = 0
                    End If
                    Call Automorf1.SalvaSetup()
                    Call SogliaOn()

                Case 32 'Alt+Barra spaziatrice
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If

                    ' Ctrl is checked before Shift. Ctrl gives statistics over the whole bitmap
                    ' (mode 0). Shift alone gives statistics over the layer-mask pixels only (mode
                    ' 1), and beeps when there is no colour selection.
                    If Automorf1.CtrlPress = True Then
                        Automorf1.MsgFormMessage = "Do YOU WANT TO PERFORM PIXEL STATISTICS (OVERALL)?"
                        Automorf1.ButtonsFormMessage = 21
                        Automorf1.ApriFormMessage(1)
                        If Automorf1.ResponseFormMessage = 1 Then
                            Automorf1.StatisticaRGBPixelImmagine(1, Automorf1.OriginalBitmap.Width, Automorf1.OriginalBitmap.Height, 0, True)

                            Automorf1.NumeroRigheFormDisplayer = 9
                            Automorf1.FormDisplayerText(1) = "Red Min = " & Trim(Str(Automorf1.MinRed))
                            Automorf1.FormDisplayerText(2) = "Red Max = " & Trim(Str(Automorf1.MaxRed))
                            Automorf1.FormDisplayerText(3) = "Green Min = " & Trim(Str(Automorf1.MinGreen))
                            Automorf1.FormDisplayerText(4) = "Green Max = " & Trim(Str(Automorf1.MaxGreen))
                            Automorf1.FormDisplayerText(5) = "Blue Min = " & Trim(Str(Automorf1.MinBlue))
                            Automorf1.FormDisplayerText(6) = "Blue Max = " & Trim(Str(Automorf1.MaxBlue))
                            ' The averages are rounded to whole numbers with CInt, which rounds
                            ' halves to the nearest even value.
                            Automorf1.FormDisplayerText(7) = "Red Average = " & Trim(Str(CInt(Automorf1.MnRed)))
                            Automorf1.FormDisplayerText(8) = "Green Average = " & Trim(Str(CInt(Automorf1.MnGreen)))
                            Automorf1.FormDisplayerText(9) = "Blue Average = " & Trim(Str(CInt(Automorf1.MnBlue)))
                            Dim FD As New FormDisplayer
                            FD.ShowDialog()
                        Else
                        End If
                    ElseIf Automorf1.ShiftPress = True Then
                        If Automorf1.ContaSelezioniColori > 0 Then
                            Automorf1.MsgFormMessage = "DO YOU WANT TO PERFORM STATISTICS OF PIXELS INCLUDED IN LAYER MASK?"
                            Automorf1.ButtonsFormMessage = 21
                            Automorf1.ApriFormMessage(1)

                            If Automorf1.ResponseFormMessage = 1 Then
                                Automorf1.StatisticaRGBPixelImmagine(1, Automorf1.OriginalBitmap.Width, Automorf1.OriginalBitmap.Height, 1, True)
                                Automorf1.NumeroRigheFormDisplayer = 9
                                Automorf1.FormDisplayerText(1) = "Red Min = " & Trim(Str(Automorf1.MinRed))
                                Automorf1.FormDisplayerText(2) = "Red Max = " & Trim(Str(Automorf1.MaxRed))
                                Automorf1.FormDisplayerText(3) = "Green Min = " & Trim(Str(Automorf1.MinGreen))
                                Automorf1.FormDisplayerText(4) = "Green Max = " & Trim(Str(Automorf1.MaxGreen))
                                Automorf1.FormDisplayerText(5) = "Blue Min = " & Trim(Str(Automorf1.MinBlue))
                                Automorf1.FormDisplayerText(6) = "Blue Max = " & Trim(Str(Automorf1.MaxBlue))
                                Automorf1.FormDisplayerText(7) = "Red Average = " & Trim(Str(CInt(Automorf1.MnRed)))
                                Automorf1.FormDisplayerText(8) = "Green Average = " & Trim(Str(CInt(Automorf1.MnGreen)))
                                Automorf1.FormDisplayerText(9) = "Blue Average = " & Trim(Str(CInt(Automorf1.MnBlue)))
                                Dim FD As New FormDisplayer
                                FD.ShowDialog()
                            Else
                            End If
                        Else
                            Beep()
                        End If
                    Else
                        ' A plain key toggles pseudocolour by switching the mode between 0 and 2.
                        ' When colour inversion is on (mode 1), nothing happens, so the two modes
                        ' exclude each other.
                        If Automorf1.ContaSelezioniColori > 0 Then
                            If FlagModalitàVisualizzazione = 0 Or FlagModalitàVisualizzazione = 2 Then

                                If FlagModalitàVisualizzazione = 0 Then
                                    FlagModalitàVisualizzazione = 2
                                Else
                                    FlagModalitàVisualizzazione = 0
                                End If

                                ' Forcing ColorAttivo to 1 before recounting with
                                ' TipoAnalisiInCorso redraws the image in the newly chosen mode.
                                Automorf1.ColorAttivo = 1
                                Call ConteggiaAreeTrovate(Automorf1.TipoAnalisiInCorso)
                                Application.DoEvents()

                                Dim TRD As String
                                If FlagModalitàVisualizzazione = 0 Then
                                    TRD = "IMAGE PSEUDOCOLOR OFF"
                                Else
                                    TRD = "IMAGE PSEUDOCOLOR ON"
                                End If
                                Automorf1.MsgFormMessage = TRD
                                Automorf1.ButtonsFormMessage = 159
                                Automorf1.ApriFormMessage(1)
                            Else
                            End If
                        End If
                    End If

                Case 28
                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If

                    Automorf1.InputNomeFileImmagineElaborataGlobal()

                    ' An empty file name means the save was cancelled. FlagSalvaImmagineElaborata
                    ' is True only while the recount runs, so only that one redraw is saved.
                    If Automorf1.NomeFileImmagineElaborataGlobal <> "" Then
                        Automorf1.FlagSalvaImmagineElaborata = True
                        ' With the threshold off, the original image is redrawn with ColorAttivo 1
                        ' and argument 255. With the threshold on, the recoloured-background image
                        ' is redrawn with ColorAttivo 0 and argument 0.
                        Select Case FlagSogliaAttiva
                            Case False
                                'carichiamo l'immagine originale
                                Automorf1.ColorAttivo = 1
                                Call ConteggiaAreeTrovate(255)
                            Case True
                                'carichiamo l'immagine cambiata di colore di sfondo
                                Automorf1.ColorAttivo = 0
                                Call ConteggiaAreeTrovate(0)
                        End Select
                        Automorf1.FlagSalvaImmagineElaborata = False
                        Automorf1.MsgFormMessage = "OK: CURRENT IMAGE HAS BEEN SAVED"
                        Automorf1.ButtonsFormMessage = 1
                        Automorf1.ApriFormMessage(1)
                        ImmagineFormAutoCount.Focus()
                    End If

                Case 15
                    'Alt+U
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If
                    ' Colour settings are restored only when a saved selection count exists. The
                    ' restored data is saved and updated before the recount, so the stored files
                    ' match what is displayed.
                    If MemoriaContaSelezioniColori > 0 Then
                        Call RestoraColorSettings()
                        Automorf1.SaveImageData(1)
                        Automorf1.UpdateImageDataWinimage(1)
                        Automorf1.ColorAttivo = 0
                        Call ConteggiaAreeTrovate(0)
                        Application.DoEvents()
                    Else
                    End If
                Case 37
                    'Alt+i
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If
                    If Automorf1.ContaSelezioniColori > 0 Then
                        ' Colour inversion toggles the mode between 0 and 1. When pseudocolour is
                        ' on (mode 2), nothing happens.
                        If FlagModalitàVisualizzazione = 0 Or FlagModalitàVisualizzazione = 1 Then

                            If FlagModalitàVisualizzazione = 0 Then
                                FlagModalitàVisualizzazione = 1
                            Else
                                FlagModalitàVisualizzazione = 0
                            End If

                            Automorf1.ColorAttivo = 1
                            Call ConteggiaAreeTrovate(Automorf1.TipoAnalisiInCorso)
                            Application.DoEvents()

                            Dim TRD As String
                            If FlagModalitàVisualizzazione = 0 Then
                                TRD = "COLOR INVERSION OFF"
                            Else
                                TRD = "COLOR INVERSION ON"
                            End If
                            Automorf1.MsgFormMessage = TRD
                            Automorf1.ButtonsFormMessage = 159
                            Automorf1.ApriFormMessage(1)
                        Else
                        End If
                    Else
                    End If

                Case 38 'Y=cambiare trend colori di image mask
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    Call ChangeColorMaskRange()
                Case 14
                    'Alt+T
                    If FlagDisplayTiles = False Then
                        FlagDisplayTiles = True
                        Call MostraTiles()
                    Else
                        FlagDisplayTiles = False
                        Automorf1.ColorAttivo = 0
                        Call ConteggiaAreeTrovate(0)
                    End If
                Case 5
                    Call UscitaFormAutocount(1)
                Case 25
                    'Alt+1 visualizzazione commmandkey from HELP
                    If FrameLabels.Visible = True Then
                        FrameLabels.Visible = False
                        FrameComandi.Visible = False
                        VScroll1.Visible = False
                        HScroll1.Visible = False
                        Command9.Visible = False
                    Else
                        FrameLabels.Visible = True
                        FrameComandi.Visible = True
                        If Automorf1.PercentageResize <> 100 Then
                            VScroll1.Visible = False
                            HScroll1.Visible = False
                            Command9.Visible = False
                        Else
                            HScroll1.Visible = True
                            VScroll1.Visible = True
                            Command9.Visible = True
                        End If
                    End If
                    Application.DoEvents()


                Case 50
                    ' With analysis type 0, this leaves with Exit Select rather than Exit Sub, so
                    ' FineTasto still returns focus to the image.
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Select
                    End If
                    If IngrandimentoOn = True Then
                        Beep()
                        Exit Sub
                    End If

                    If Automorf1.ContaSelezioniColori = 0 Then
                        Automorf1.MsgFormMessage = "WARNING: YOU CANNOT PROCEED BECAUSE THERE IS NO LAYER MASK"
                        Automorf1.ButtonsFormMessage = 1
                        Automorf1.ApriFormMessage(1)
                        Exit Select
                    End If

                    ' The active page is handed to FormStabilo through NumeroPaginaAttivaGlob, and
                    ' FormAttivo is set to 3 while it is open. Both are reset afterwards, to 1 and
                    ' 1.
                    Automorf1.NumeroPaginaAttivaGlob = Automorf1.NumeroPaginaAttiva

                    Automorf1.FlagStabiloIsCalledByAutomorf = True
                    Automorf1.FormAttivo = 3
                    Dim FS As New FormStabilo
                    FS.ShowDialog()
                    Automorf1.NumeroPaginaAttivaGlob = 1

                    Call Automorf1.ResetLightAutomorf()

                    Me.GroupBoxRettangoli.Visible = False
                    Automorf1.FormAttivo = 1

                    ' After the dialog closes, the rectangles are emptied and the area file is
                    ' reloaded, so the recount uses what FormStabilo left. The file is saved back
                    ' only if at least one rectangle is measured.
                    Call SvuotaRidimensionaRettangoli()

                    C = Automorf1.CaricaFileAreeLinfocitarie(Automorf1.FlagAnalysisType)

                    'riconteggiamo le aree del rettangolo analizzato
                    Call ConteggiaAreeTrovate(0)

                    If Automorf1.NumeroRettangoliMisuratiGlob > 0 Then
                        Call Automorf1.SalvaFileAreeLinfocitarie(Automorf1.FlagAnalysisType)
                    End If

                    Call AggiornaTitoloFormAutoCount()

                    'Alt+x
                Case 27
                    Command6_Click_1(Command6, New System.EventArgs)
                Case 21 'Alt+Fine=shadow finetuning rosso
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    ' AltPress is forced to False before the magnifier refresh, so
                    ' ManagementBitmapIngrandimento always receives False here.
                    Automorf1.AltPress = False

                    ' Ctrl alone applies red fine tuning in mode 1, and Shift alone in mode 2.
                    ' Both or neither switch the mask colour to dark red, and that happens only
                    ' with the magnifier closed.
                    If Automorf1.CtrlPress = True And Automorf1.ShiftPress = False Then
                        Call SetColorFineTuningRed(1)
                        If IngrandimentoOn = True Then
                            Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                            Call SettaBitmapIngrandimento()
                            IngrandimentoBase.Visible = True
                        End If
                        Exit Select
                    End If
                    If Automorf1.CtrlPress = False And Automorf1.ShiftPress = True Then
                        Call SetColorFineTuningRed(2)
                        If IngrandimentoOn = True Then
                            Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                            Call SettaBitmapIngrandimento()
                            IngrandimentoBase.Visible = True
                        End If
                        Exit Select
                    End If

                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If

                    ' Choosing the colour already active ends the action without recounting or
                    ' showing a message.
                    If Automorf1.ColoreAreeMyMASK = Automorf1.RossoScuro Then
                        Exit Select
                    End If
                    Automorf1.ColoreAreeMyMASK = Automorf1.RossoScuro


                    'setto i bordi dei rettangoli con il colore rosso puro
                    Call Automorf1.SettaColoreBordoRettangoli()

                    Automorf1.ColorAttivo = 1
                    Call ConteggiaAreeTrovate(Automorf1.TipoAnalisiInCorso)
                    Application.DoEvents()

                    Automorf1.MsgFormMessage = "RED COLOR MASK ON"
                    Automorf1.ButtonsFormMessage = 159
                    Automorf1.ApriFormMessage(1)


                Case 22 'Alt+Ins=shadow finetuning verde
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    Automorf1.AltPress = False

                    ' Green follows the red pattern: Ctrl alone gives mode 1, Shift alone gives
                    ' mode 2, and otherwise the mask switches to Color.Green.
                    If Automorf1.CtrlPress = True And Automorf1.ShiftPress = False Then
                        Call SetColorFineTuningGreen(1)
                        If IngrandimentoOn = True Then
                            Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                            Call SettaBitmapIngrandimento()
                            IngrandimentoBase.Visible = True
                        End If

                        Exit Select
                    End If
                    If Automorf1.CtrlPress = False And Automorf1.ShiftPress = True Then
                        Call SetColorFineTuningGreen(2)
                        If IngrandimentoOn = True Then
                            Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                            Call SettaBitmapIngrandimento()
                            IngrandimentoBase.Visible = True
                        End If
                        Exit Select
                    End If

                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If
                    If Automorf1.ColoreAreeMyMASK = Color.Green Then
                        Exit Select
                    End If
                    Automorf1.ColoreAreeMyMASK = Color.Green


                    'setto i bordi dei rettangoli con il colore verde puro
                    Call Automorf1.SettaColoreBordoRettangoli()

                    Automorf1.ColorAttivo = 1
                    Call ConteggiaAreeTrovate(Automorf1.TipoAnalisiInCorso)
                    Application.DoEvents()

                    Automorf1.MsgFormMessage = "GREEN COLOR MASK ON"
                    Automorf1.ButtonsFormMessage = 159
                    Automorf1.ApriFormMessage(1)


                Case 23 'Alt+Canc=shadow finetuning blu
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    Automorf1.AltPress = False

                    ' Blue follows the same pattern as red and green, setting the mask to
                    ' Color.Blue when neither fine-tuning mode applies.
                    If Automorf1.CtrlPress = True And Automorf1.ShiftPress = False Then
                        Call SetColorFineTuningBlue(1)
                        If IngrandimentoOn = True Then
                            Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                            Call SettaBitmapIngrandimento()
                            IngrandimentoBase.Visible = True
                        End If

                        Exit Select
                    End If

                    If Automorf1.CtrlPress = False And Automorf1.ShiftPress = True Then
                        Call SetColorFineTuningBlue(2)
                        If IngrandimentoOn = True Then
                            Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                            Call SettaBitmapIngrandimento()
                            IngrandimentoBase.Visible = True
                        End If
                        Exit Select
                    End If

                    If IngrandimentoOn = True Then
                        Exit Sub
                    End If
                    If Automorf1.ColoreAreeMyMASK = Color.Blue Then
                        Exit Select
                    End If
                    Automorf1.ColoreAreeMyMASK = Color.Blue




                    'setto i bordi dei rettangoli con il colore blu puro
                    Call Automorf1.SettaColoreBordoRettangoli()


                    Automorf1.ColorAttivo = 1
                    Call ConteggiaAreeTrovate(Automorf1.TipoAnalisiInCorso)
                    Application.DoEvents()

                    Automorf1.MsgFormMessage = "BLUE COLOR MASK ON"
                    Automorf1.ButtonsFormMessage = 159
                    Automorf1.ApriFormMessage(1)


                Case 8
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    Automorf1.AltPress = False

                    ' The plus and minus fine tuning adjust the current mask. The magnifier, when
                    ' open, is rebuilt so it shows the change.
                    SetColorFineTuningPlus()
                    If IngrandimentoOn = True Then
                        Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                        Call SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If

                Case 7
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    Automorf1.AltPress = False

                    SetColorFineTuningMinus()
                    If IngrandimentoOn = True Then
                        Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                        Call SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If


                Case 18
                    ' Unlike its neighbours, code 18 is not blocked when the analysis type is 0.
                    Automorf1.AltPress = False
                    SetColorFineTuningX()
                    If IngrandimentoOn = True Then
                        Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                        Call SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If

                Case 19
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    Automorf1.AltPress = False

                    SetColorFineTuningZ()
                    If IngrandimentoOn = True Then
                        Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                        Call SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If

                ' Select takes the first matching Case, so code 50 is handled above. Only codes 41
                ' to 49 get here, because higher codes end the Select.
                Case Is >= 41
                    If Automorf1.FlagAnalysisType = 0 Then
                        Exit Sub
                    End If
                    If TipoIntercettato > 49 Then
                        Exit Select
                    End If

                    Automorf1.AltPress = False
                    ' The fine-tuning number is the code minus 40. For example, code 43 sets
                    ' ColorFineTuningBB to 3.
                    Automorf1.ColorFineTuningBB = CShort(TipoIntercettato - 40)
                    SetColorFineTuningBBNumber()
                    If IngrandimentoOn = True Then
                        Call ManagementBitmapIngrandimento(Automorf1.AltPress)
                        Call SettaBitmapIngrandimento()
                        IngrandimentoBase.Visible = True
                    End If


            End Select
' This is reached after the Select or by the jump from the blink toggle. It returns focus to the
' picture and pumps pending messages.
FineTasto:
            ImmagineFormAutoCount.Focus()

            Application.DoEvents()
        End If
    End Sub
End Class
