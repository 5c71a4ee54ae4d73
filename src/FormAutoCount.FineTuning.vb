' Drives the fine-tuning controls of the auto-count form: choosing which measured image to show,
' resetting positive cells, sizing the color selection area, locking and unlocking the whole UI,
' and nudging the red/green/blue ranges and two tuning parameters. Every tuning routine runs the
' same chain: put NumericUpDown1 back to 0, change a value on Automorf1, persist setup, reload the
' per-image data while keeping the new value, save and publish it, refresh the tuning labels, then
' recount with ConteggiaAreeTrovate(0). DisabilitaTutto and RiabilitaTutto work as a pair, sharing
' the Button14Flag, Button12Flag and Button9Flag fields to carry three buttons' enabled state
' across a locked period. ManagementBitmapIngrandimento builds the zoom bitmaps from a window
' around PrivateX/PrivateY. Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text

Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

#Region "Dichiarazione variabili locali"

#End Region

    ''' <summary>
    ''' Lets the user jump to another measured image by number. The prompt text and default are
    ''' placed on Automorf1 before the modal input box and the answer is read back from
    ''' MIBOutputValue after it closes, so nothing is passed to the dialog directly. With 5 images
    ''' measured, entering 7 beeps and returns, entering 3 calls PassaAllaVideataSelezionata(3), and
    ''' an empty answer is treated as cancel.
    ''' </summary>
    Private Sub _Label1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Label1_1.Click
        Dim NumeroImmagine As Short
        ' While the zoom view is active the click is ignored silently.
        If IngrandimentoOn Then Exit Sub
        ' With only one measured image there is nothing to choose, so the click does nothing.
        If Automorf1.ContaVideateMisurate > 1 Then
            Automorf1.MIBLabel = "Number of image to load (range 1 - " & Trim(Str(Automorf1.ContaVideateMisurate)) & ")"
            ' Str puts a leading space before positive numbers, so the default becomes " 3" for
            ' page 3; the label above trims its number but this value is not trimmed.
            Automorf1.MIBDefValue = Str(Automorf1.NumeroPaginaAttiva)
            With New MyInputBox
                .ShowDialog()
                .Dispose()
            End With
            Automorf1.At = Automorf1.MIBOutputValue
            If Automorf1.At = "" Then Exit Sub
            If Automorf1.MyVal(Automorf1.At) < 1 Or Automorf1.MyVal(Automorf1.At) > Automorf1.ContaVideateMisurate Then
                Beep()
                Exit Sub
            End If
            NumeroImmagine = Automorf1.MyVal(Automorf1.At)
            ' Lets pending window messages, such as repainting the area the dialog covered, run
            ' before the image switch starts.
            Application.DoEvents()
            PassaAllaVideataSelezionata(NumeroImmagine)
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation and then clears the positive-cell count of the current image, saves it
    ''' and recounts. It beeps while zoomed and does nothing when FlagAnalysisType is 0. Only a
    ''' response of 1 from the message form changes anything.
    ''' </summary>
    Private Sub _Label2_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Label2_1.Click

        If IngrandimentoOn Then Beep() : Exit Sub

        If Automorf1.FlagAnalysisType = 0 Then Exit Sub

        Automorf1.MsgFormMessage = "DO YOU WANT TO RESET THE NUMBER OF POSITIVE CELLS OF THIS IMAGE?"
        Automorf1.ButtonsFormMessage = 11
        Automorf1.ApriFormMessage(1)
        If Automorf1.ResponseFormMessage = 1 Then
            Automorf1.ContaSelezioniColori = 0
            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)

            ' Unlike the tuning routines below, which recount with ColorAttivo set to 0, this
            ' recount runs with ColorAttivo set to 1.
            Automorf1.ColorAttivo = 1
            ConteggiaAreeTrovate(0)

            ' With the selection count at zero these buttons are switched off, and Button4 is
            ' hidden.
            Button12.Enabled = False
            Button4.Visible = False
            Button14.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Opens the slider to choose the color selection area size between 2 and 10 pixels, starting
    ''' from PointSquareGlob and offering DefaultPointSquare as the reset value. The form hides
    ''' itself while the slider is modal. An OutputFlagFormSlider of 1 stores the chosen value and
    ''' saves setup; 0 leaves everything unchanged.
    ''' </summary>
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSizeColorSelectionAutoCount.Click
        Dim FormSliderLoc As Form

        Automorf1.TitoloFormSlider = "New color selection area size (no. of pixel)"
        Automorf1.ValMinFormSlider = 2
        Automorf1.ValMaxFormSlider = 10
        Automorf1.ValueFormSlider = Automorf1.PointSquareGlob
        Automorf1.ResetValueFormSlider = Automorf1.DefaultPointSquare

        Visible = False
        FormSliderLoc = New FormSlider
        FormSliderLoc.ShowDialog()
        FormSliderLoc.Dispose()
        Visible = True

        Select Case Automorf1.OutputFlagFormSlider
            Case 0
            Case 1
                Automorf1.PointSquareGlob = Automorf1.ValueFormSlider
                Automorf1.SalvaSetup()
        End Select
    End Sub
    ''' <summary>
    ''' Locks the form before a long operation: input is blocked through Automorf1 and almost every
    ''' menu, button, scroll bar and group box is disabled or hidden. RiabilitaTutto must follow
    ''' before this is called again, because a second call would record the three buttons as already
    ''' disabled and they would stay off after unlocking.
    ''' </summary>
    Private Sub DisabilitaTutto()

        Automorf1.BlockInput(0)
        FlagInputAbilitato = False

        ' The enabled state of Button14, Button12 and Button9 is recorded before the lines below
        ' disable them; reordering these steps would lose that state.
        Button14Flag = True
        Button12Flag = True
        Button9Flag = True
        If Not Button14.Enabled Then Button14Flag = False
        If Not Button12.Enabled Then Button12Flag = False
        If Not Button9.Enabled Then Button9Flag = False

        Application.DoEvents()

        MenuFile.Visible = False
        MenuFile.Enabled = False

        MenuSetup.Visible = False
        MenuSetup.Enabled = False

        MenuItemPuntoInterrogativo.Visible = False

        HScroll1.Enabled = False
        VScroll1.Enabled = False
        CommandBack.Enabled = False
        CommandFordward.Enabled = False

        ButtonAreaWindows.Enabled = False

        Button1.Enabled = False
        Command4.Enabled = False

        ButtonSwitchAutoManual.Enabled = False
        ButtonLoadManualMask.Enabled = False
        Button11.Enabled = False

        Button4.Visible = False
        Button14.Enabled = False

        Button17.Enabled = False
        Button18.Enabled = False
        Button3.Enabled = False

        Button13.Enabled = False
        Button12.Enabled = False
        Button8.Enabled = False
        Button9.Enabled = False
        Button10.Enabled = False
        Button2.Enabled = False

        ComandoFrecciaSu.Enabled = False
        ComandoFrecciaGiù.Enabled = False
        Label2.Enabled = False
        Command6.Enabled = False
        NumericUpDown1.Enabled = False


        FrameColor.Enabled = False
        GroupBoxMaskDisplay.Enabled = False
        FrameBianco.Enabled = False
        GroupBoxAOI.Enabled = False

        _Label1_1.Enabled = False
        _Label2_1.Enabled = False

        GroupBoxTuning.Enabled = False
        Label12.Enabled = False
        Label27.Enabled = False
        Label9.Enabled = False
        Label15.Enabled = False
        Label23.Enabled = False
        Label25.Enabled = False


        GroupBoxRettangoli.Enabled = False

        ' Processes pending messages so the disabled look is painted before the caller starts its
        ' work.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Undoes DisabilitaTutto by enabling everything and then applying the recorded exceptions
    ''' before input is unblocked. Button4 is always made visible here, whatever its state was
    ''' before locking.
    ''' </summary>
    Private Sub RiabilitaTutto()
        MenuFile.Visible = True
        MenuFile.Enabled = True

        MenuSetup.Visible = True
        MenuSetup.Enabled = True

        ' The question-mark menu item is shown only for analysis type 1.
        If Automorf1.FlagAnalysisType = 1 Then MenuItemPuntoInterrogativo.Visible = True Else MenuItemPuntoInterrogativo.Visible = False


        HScroll1.Enabled = True
        VScroll1.Enabled = True
        CommandBack.Enabled = True
        CommandFordward.Enabled = True


        ButtonAreaWindows.Enabled = True


        Button1.Enabled = True
        Command4.Enabled = True
        ButtonSwitchAutoManual.Enabled = True
        ButtonLoadManualMask.Enabled = True
        Button11.Enabled = True

        Button4.Visible = True
        Button14.Enabled = True


        Button17.Enabled = True
        Button18.Enabled = True
        Button3.Enabled = True

        Button13.Enabled = True
        Button12.Enabled = True
        Button8.Enabled = True
        Button9.Enabled = True
        Button10.Enabled = True
        Button2.Enabled = True

        ComandoFrecciaSu.Enabled = True
        ComandoFrecciaGiù.Enabled = True
        Label2.Enabled = True
        Command6.Enabled = True
        NumericUpDown1.Enabled = True


        FrameColor.Enabled = True
        GroupBoxMaskDisplay.Enabled = True
        FrameBianco.Enabled = True
        GroupBoxAOI.Enabled = True

        _Label1_1.Enabled = True
        _Label2_1.Enabled = True

        GroupBoxTuning.Enabled = True
        Label12.Enabled = True
        Label27.Enabled = True
        Label9.Enabled = True
        Label15.Enabled = True
        Label23.Enabled = True
        Label25.Enabled = True


        GroupBoxRettangoli.Enabled = True

        ' Buttons that were disabled before the lock are turned off again, so unlocking does not
        ' enable actions that were unavailable.
        If Button14Flag = False Then Button14.Enabled = False
        If Button12Flag = False Then Button12.Enabled = False
        If Button9Flag = False Then Button9.Enabled = False


        ' The flags go back to True so a stale False cannot leak into the next lock.
        Button14Flag = True
        Button12Flag = True
        Button9Flag = True

        ' Runs after the blanket enabling above, so any control state it sets is not overwritten
        ' here.
        SetLabelsAnalysisType()

        Automorf1.BlockInput(1)
        FlagInputAbilitato = True

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Chooses which mask the threshold display works on: 0 means all masks, N means mask N only.
    ''' Setting Value from code raises this event again. With 3 masks, typing 5 beeps and sets Value
    ''' to 3. The nested call applies mask 3 and calls SogliaOn, and the outer call then finds 3
    ''' already equal to FlagElaborazioneSingolaSoglia and returns.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        Dim NumeroMaschera As Integer
        ' In zoom mode the selector is forced back to 0; if it was already 0 no new event is
        ' raised.
        If IngrandimentoOn Then NumericUpDown1.Value = 0 : Beep() : Exit Sub

        NumeroMaschera = NumericUpDown1.Value

        If NumeroMaschera > Automorf1.ContaSelezioniColori Then
            Beep()
            NumeroMaschera = Automorf1.ContaSelezioniColori
            NumericUpDown1.Value = NumeroMaschera
        End If

        ' Skipping an unchanged selection avoids rerunning SogliaOn, and this check also ends the
        ' re-entrant call described above.
        If NumeroMaschera = Automorf1.FlagElaborazioneSingolaSoglia Then Exit Sub

        If NumeroMaschera = 0 Then
            Label17.Text = "All masks"
        Else
            Label17.Text = "Mask no. " & Trim(Str(NumeroMaschera)) & " only"
        End If

        Automorf1.FlagElaborazioneSingolaSoglia = NumeroMaschera

        SogliaOn()
    End Sub
    ''' <summary>
    ''' Verso 1 narrows the red range by 2 and Verso 2 widens it by 2. Any other value changes
    ''' nothing but still saves and recounts.
    ''' </summary>
    Private Sub SetColorFineTuningRed(ByVal Verso As Byte)
        Dim Buk1 As Integer
        Dim Buk2 As Integer
        Dim Buk3 As Integer

        ' Resetting the selector may fire its ValueChanged handler, which switches back to all
        ' masks and calls SogliaOn if a single mask was selected.
        NumericUpDown1.Value = 0

        Select Case Verso
            Case 1
                AggiornaRangeRed(-2)
            Case 2
                AggiornaRangeRed(2)
        End Select

        Automorf1.SalvaSetup()

        ' The three ranges are kept in Buk1 to Buk3 across LoadImageData(1) and SetColorFlags.
        ' Whatever those load for them is replaced by the values just tuned before the image data
        ' is saved back, so the image file gets the new ranges. Without an image data file only
        ' the setup is saved.
        If Automorf1.FileExists(Automorf1.NomeFileImageData) Then
            Buk1 = Automorf1.RangeSelezionePositivaRed
            Buk2 = Automorf1.RangeSelezionePositivaGreen
            Buk3 = Automorf1.RangeSelezionePositivaBlue

            Automorf1.LoadImageData(1)
            SetColorFlags()

            Automorf1.RangeSelezionePositivaRed = Buk1
            Automorf1.RangeSelezionePositivaGreen = Buk2
            Automorf1.RangeSelezionePositivaBlue = Buk3

            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
        End If

        AggiornaLabelGroupBoxTuning()

        ' Recounting with ColorAttivo at 0 refreshes the areas found under the new ranges.
        Automorf1.ColorAttivo = 0

        ConteggiaAreeTrovate(0)
    End Sub

    ''' <summary>
    ''' Same sequence as the red routine, applied to the green range with a step of 2.
    ''' </summary>
    Private Sub SetColorFineTuningGreen(ByVal Verso As Byte)
        Dim Buk1 As Integer
        Dim Buk2 As Integer
        Dim Buk3 As Integer

        NumericUpDown1.Value = 0

        Select Case Verso
            Case 1
                AggiornaRangeGreen(-2)
            Case 2
                AggiornaRangeGreen(2)
        End Select

        Automorf1.SalvaSetup()

        If Automorf1.FileExists(Automorf1.NomeFileImageData) Then
            Buk1 = Automorf1.RangeSelezionePositivaRed
            Buk2 = Automorf1.RangeSelezionePositivaGreen
            Buk3 = Automorf1.RangeSelezionePositivaBlue

            Automorf1.LoadImageData(1)
            SetColorFlags()

            Automorf1.RangeSelezionePositivaRed = Buk1
            Automorf1.RangeSelezionePositivaGreen = Buk2
            Automorf1.RangeSelezionePositivaBlue = Buk3

            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
        End If

        AggiornaLabelGroupBoxTuning()

        Automorf1.ColorAttivo = 0

        ConteggiaAreeTrovate(0)
    End Sub

    ''' <summary>
    ''' Same sequence as the red routine, applied to the blue range with a step of 2.
    ''' </summary>
    Private Sub SetColorFineTuningBlue(ByVal Verso As Byte)
        Dim Buk1 As Integer
        Dim Buk2 As Integer
        Dim Buk3 As Integer

        NumericUpDown1.Value = 0

        Select Case Verso
            Case 1
                AggiornaRangeBlue(-2)
            Case 2
                AggiornaRangeBlue(2)
        End Select

        Automorf1.SalvaSetup()

        If Automorf1.FileExists(Automorf1.NomeFileImageData) Then
            Buk1 = Automorf1.RangeSelezionePositivaRed
            Buk2 = Automorf1.RangeSelezionePositivaGreen
            Buk3 = Automorf1.RangeSelezionePositivaBlue

            Automorf1.LoadImageData(1)
            SetColorFlags()

            Automorf1.RangeSelezionePositivaRed = Buk1
            Automorf1.RangeSelezionePositivaGreen = Buk2
            Automorf1.RangeSelezionePositivaBlue = Buk3

            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
        End If

        AggiornaLabelGroupBoxTuning()

        Automorf1.ColorAttivo = 0

        ConteggiaAreeTrovate(0)

    End Sub
    ''' <summary>
    ''' Widens all three ranges together, by 1 normally or by 5 while Ctrl is held, then runs the
    ''' same save, reload and recount chain as the single-channel routines.
    ''' </summary>
    Private Sub SetColorFineTuningPlus()
        Dim Buk1 As Integer
        Dim Buk2 As Integer
        Dim Buk3 As Integer

        NumericUpDown1.Value = 0

        Select Case Automorf1.CtrlPress
            Case False
                AggiornaRangeRed(1)
                AggiornaRangeGreen(1)
                AggiornaRangeBlue(1)
            Case True
                AggiornaRangeRed(5)
                AggiornaRangeGreen(5)
                AggiornaRangeBlue(5)
        End Select

        Automorf1.SalvaSetup()

        If Automorf1.FileExists(Automorf1.NomeFileImageData) Then
            Buk1 = Automorf1.RangeSelezionePositivaRed
            Buk2 = Automorf1.RangeSelezionePositivaGreen
            Buk3 = Automorf1.RangeSelezionePositivaBlue

            Automorf1.LoadImageData(1)
            SetColorFlags()

            Automorf1.RangeSelezionePositivaRed = Buk1
            Automorf1.RangeSelezionePositivaGreen = Buk2
            Automorf1.RangeSelezionePositivaBlue = Buk3

            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
        End If

        AggiornaLabelGroupBoxTuning()

        Automorf1.ColorAttivo = 0

        ConteggiaAreeTrovate(0)
    End Sub
    ''' <summary>
    ''' Narrows all three ranges together, by 1 normally or by 5 while Ctrl is held. Any limit on
    ''' the resulting ranges is left to the AggiornaRange routines.
    ''' </summary>
    Private Sub SetColorFineTuningMinus()
        Dim Buk1 As Integer
        Dim Buk2 As Integer
        Dim Buk3 As Integer

        NumericUpDown1.Value = 0


        Select Case Automorf1.CtrlPress
            Case False
                AggiornaRangeRed(-1)
                AggiornaRangeGreen(-1)
                AggiornaRangeBlue(-1)
            Case True
                AggiornaRangeRed(-5)
                AggiornaRangeGreen(-5)
                AggiornaRangeBlue(-5)
        End Select

        Automorf1.SalvaSetup()

        If Automorf1.FileExists(Automorf1.NomeFileImageData) Then
            Buk1 = Automorf1.RangeSelezionePositivaRed
            Buk2 = Automorf1.RangeSelezionePositivaGreen
            Buk3 = Automorf1.RangeSelezionePositivaBlue

            Automorf1.LoadImageData(1)
            SetColorFlags()

            Automorf1.RangeSelezionePositivaRed = Buk1
            Automorf1.RangeSelezionePositivaGreen = Buk2
            Automorf1.RangeSelezionePositivaBlue = Buk3

            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
        End If

        AggiornaLabelGroupBoxTuning()

        Automorf1.ColorAttivo = 0

        ConteggiaAreeTrovate(0)
    End Sub
    ''' <summary>
    ''' Raises ColorFineTuningAA by 1 up to 40, or ColorFineTuningBB by 1 up to 9 while Ctrl is
    ''' held. At the cap nothing is loaded or saved: AA at 40 gives 41 and the routine returns.
    ''' Unlike the range routines, this loads image data without checking that the file exists and
    ''' saves setup only after the image data.
    ''' </summary>
    Private Sub SetColorFineTuningX()
        Dim Buk As Integer

        NumericUpDown1.Value = 0

        Select Case Automorf1.CtrlPress
            Case False
                Buk = Automorf1.ColorFineTuningAA + 1
                If Buk > 40 Then Exit Sub
                ' Loading comes before the assignment so the loaded data cannot overwrite the new
                ' value before it is saved.
                Automorf1.LoadImageData(1)
                SetColorFlags()
                Automorf1.ColorFineTuningAA = Buk
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)
                Automorf1.SalvaSetup()

                AggiornaLabelGroupBoxTuning()

                Automorf1.ColorAttivo = 0

                ConteggiaAreeTrovate(0)
            Case True
                Buk = Automorf1.ColorFineTuningBB + 1
                If Buk > 9 Then Exit Sub
                Automorf1.LoadImageData(1)
                SetColorFlags()
                Automorf1.ColorFineTuningBB = Buk
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)
                Automorf1.SalvaSetup()

                AggiornaLabelGroupBoxTuning()

                Automorf1.ColorAttivo = 0

                ConteggiaAreeTrovate(0)
        End Select
    End Sub

    ''' <summary>
    ''' Lowers ColorFineTuningAA, or ColorFineTuningBB while Ctrl is held, by 1 with a floor of 1.
    ''' AA at 1 gives 0 and the routine returns with nothing changed.
    ''' </summary>
    Private Sub SetColorFineTuningZ()
        Dim Buk As Integer

        NumericUpDown1.Value = 0

        Select Case Automorf1.CtrlPress
            Case False
                Buk = Automorf1.ColorFineTuningAA - 1
                If Buk < 1 Then Exit Sub
                Automorf1.LoadImageData(1)
                SetColorFlags()
                Automorf1.ColorFineTuningAA = Buk
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)
                Automorf1.SalvaSetup()

                AggiornaLabelGroupBoxTuning()

                Automorf1.ColorAttivo = 0

                ConteggiaAreeTrovate(0)
            Case True
                Buk = Automorf1.ColorFineTuningBB - 1
                If Buk < 1 Then Exit Sub
                Automorf1.LoadImageData(1)
                SetColorFlags()
                Automorf1.ColorFineTuningBB = Buk
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)
                Automorf1.SalvaSetup()

                AggiornaLabelGroupBoxTuning()

                Automorf1.ColorAttivo = 0

                ConteggiaAreeTrovate(0)
        End Select
    End Sub
    ''' <summary>
    ''' Writes the current ColorFineTuningBB to the setup first, then carries it across
    ''' LoadImageData(1) and SetColorFlags so the image data is saved with that value rather than
    ''' the one just loaded.
    ''' </summary>
    Private Sub SetColorFineTuningBBNumber()
        Dim SaveValue As Integer

        NumericUpDown1.Value = 0
        Automorf1.SalvaSetup()

        SaveValue = Automorf1.ColorFineTuningBB

        Automorf1.LoadImageData(1)
        SetColorFlags()

        Automorf1.ColorFineTuningBB = SaveValue
        Automorf1.SaveImageData(1)
        Automorf1.UpdateImageDataWinimage(1)

        AggiornaLabelGroupBoxTuning()

        Automorf1.ColorAttivo = 0

        ConteggiaAreeTrovate(0)
    End Sub

    ''' <summary>
    ''' Fills the zoom bitmaps from a window of ZoomSourceAreaSide pixels around PrivateX/PrivateY,
    ''' clipped to BitmapConSoglia. With a side of 20 the half is 10 and Zoom1 is 9. A PrivateX of 5
    ''' gives columns -5 to 14, clipped to 0 to 14, so 15 columns land at the left of the 20-wide
    ''' bitmap and the rest keep their initial contents. Near an edge the sampled area is therefore
    ''' not centred on the point.
    ''' </summary>
    Private Sub ManagementBitmapIngrandimento(ByVal AltPressLoc As Boolean)
        Dim PixelCol As Color
        Dim mx As Integer
        Dim my As Integer
        Dim ImageX As Integer
        Dim ImageY As Integer

        Dim DimZoomSquareLoc As Integer
        Dim DimZoomSemiSquareLoc As Integer
        Dim Zoom1 As Integer

        DimZoomSquareLoc = Automorf1.ZoomSourceAreaSide
        ' Integer division truncates, so an odd side such as 21 gives a half of 10, and the window
        ' below spans 20 pixels, not 21.
        DimZoomSemiSquareLoc = Automorf1.ZoomSourceAreaSide \ 2
        Zoom1 = DimZoomSemiSquareLoc - 1

        Automorf1.DisplayBitmapBase = New Bitmap(DimZoomSquareLoc, DimZoomSquareLoc, Imaging.PixelFormat.Format24bppRgb)

        ImageX = 0
        ImageY = 0

        ' The clipped window is left in form-level fields, so it remains available after the call.
        PixelInizioCampionamentoX = PrivateX - DimZoomSemiSquareLoc
        PixelFineCampionamentoX = PrivateX + Zoom1
        PixelInizioCampionamentoY = PrivateY - DimZoomSemiSquareLoc
        PixelFineCampionamentoY = PrivateY + Zoom1

        If PixelInizioCampionamentoX < 0 Then PixelInizioCampionamentoX = 0
        If PixelInizioCampionamentoY < 0 Then PixelInizioCampionamentoY = 0
        If PixelFineCampionamentoX > Automorf1.BitmapConSoglia.Width - 1 Then PixelFineCampionamentoX = Automorf1.BitmapConSoglia.Width - 1
        If PixelFineCampionamentoY > Automorf1.BitmapConSoglia.Height - 1 Then PixelFineCampionamentoY = Automorf1.BitmapConSoglia.Height - 1

        ' With Alt held the view is inverted: pixels whose red, green and blue match
        ' ColoreAreeMyMASK in the thresholded image show the original unthresholded pixel, and
        ' every other pixel is painted ColoreAreeMyInvertedMASK. The alpha channel is not
        ' compared.
        If AltPressLoc Then
            FlagImmagineIngranditaInvertita = True

            For mx = PixelInizioCampionamentoX To PixelFineCampionamentoX
                For my = PixelInizioCampionamentoY To PixelFineCampionamentoY

                    PixelCol = Automorf1.BitmapConSoglia.GetPixel(mx, my)

                    If PixelCol.R = Automorf1.ColoreAreeMyMASK.R And PixelCol.G = Automorf1.ColoreAreeMyMASK.G And PixelCol.B = Automorf1.ColoreAreeMyMASK.B Then
                        PixelCol = Automorf1.BitmapSenzaSoglia.GetPixel(mx, my)
                        Automorf1.DisplayBitmapBase.SetPixel(ImageX, ImageY, PixelCol)
                        ImageY += 1
                    Else
                        PixelCol = Automorf1.ColoreAreeMyInvertedMASK
                        Automorf1.DisplayBitmapBase.SetPixel(ImageX, ImageY, PixelCol)
                        ImageY += 1
                    End If

                Next my
                ' The inner loop fills one destination column top to bottom; then Y restarts and
                ' the next column begins.
                ImageY = 0
                ImageX += 1
            Next mx
        Else
            ' Without Alt the thresholded pixels are copied unchanged.
            FlagImmagineIngranditaInvertita = False

            For mx = PixelInizioCampionamentoX To PixelFineCampionamentoX
                For my = PixelInizioCampionamentoY To PixelFineCampionamentoY
                    PixelCol = Automorf1.BitmapConSoglia.GetPixel(mx, my)
                    Automorf1.DisplayBitmapBase.SetPixel(ImageX, ImageY, PixelCol)
                    ImageY += 1
                Next my
                ImageY = 0
                ImageX += 1
            Next mx

        End If

        ' Whatever the Alt state, fresh copies of the same window are also made from both the
        ' thresholded and the unthresholded image, with the same clipping and layout as above.
        Automorf1.DisplayBitmapConSoglia = New Bitmap(DimZoomSquareLoc, DimZoomSquareLoc, Imaging.PixelFormat.Format24bppRgb)
        Automorf1.DisplayBitmapSenzaSoglia = New Bitmap(DimZoomSquareLoc, DimZoomSquareLoc, Imaging.PixelFormat.Format24bppRgb)

        ImageX = 0
        ImageY = 0

        For mx = PixelInizioCampionamentoX To PixelFineCampionamentoX
            For my = PixelInizioCampionamentoY To PixelFineCampionamentoY

                PixelCol = Automorf1.BitmapConSoglia.GetPixel(mx, my)
                Automorf1.DisplayBitmapConSoglia.SetPixel(ImageX, ImageY, PixelCol)

                PixelCol = Automorf1.BitmapSenzaSoglia.GetPixel(mx, my)
                Automorf1.DisplayBitmapSenzaSoglia.SetPixel(ImageX, ImageY, PixelCol)

                ImageY += 1
            Next my
            ImageY = 0
            ImageX += 1
        Next mx
    End Sub
End Class
