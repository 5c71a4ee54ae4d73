' Manages the form's color theme, resetting and removing color masks, saving and loading the
' manual layer mask, an undo snapshot of color settings, and a histogram view. All of these
' methods share state held on Automorf1, mainly FlagIlluminazione, FlagCromogeno, FlagAnalysisType
' and ContaSelezioniColori. The light and dark menu handlers set FlagIlluminazione first, and then
' call SettaColoriForm, which reads it. Handlers that change masks call
' MemorizzaColorSettingsPerUndo before the change, so that RestoraColorSettings can bring the
' earlier selections back. Most click handlers beep and do nothing while IngrandimentoOn is True.
Imports System.Math
Imports System.Drawing.Color

Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Colors every listed control from Automorf1. Stored colors go through
    ''' ColorTranslator.FromOle, while ColoreBianco and ColoreNero are assigned as they are. Only
    ''' FlagIlluminazione decides which background the two area colors get; the rest of the palette
    ''' does not depend on it.
    ''' </summary>
    Private Sub SettaColoriForm()

        ' Value 1 uses BackFormLight1 and value 2 uses BackFormDark1, and both area colors get
        ' that same value. Any other value leaves the menu checks and the two area colors
        ' unchanged.
        Select Case Automorf1.FlagIlluminazione
            Case 1
                MenuItem23.Checked = True
                MenuItem24.Checked = False
                Automorf1.ColoreAreeSbiancate1 = ColorTranslator.FromOle(Automorf1.BackFormLight1)
                Automorf1.ColoreAOIAzzerate1 = ColorTranslator.FromOle(Automorf1.BackFormLight1)
            Case 2
                MenuItem23.Checked = False
                MenuItem24.Checked = True
                Automorf1.ColoreAreeSbiancate1 = ColorTranslator.FromOle(Automorf1.BackFormDark1)
                Automorf1.ColoreAOIAzzerate1 = ColorTranslator.FromOle(Automorf1.BackFormDark1)
        End Select

        Me.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)

        Button1.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button2.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button3.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button4.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        ButtonSwitchAutoManual.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button8.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button11.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button13.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button17.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button18.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        ButtonLoadManualMask.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        ButtonCloseWindow.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        ButtonOKWindow.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        CommandFordward.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        CommandBack.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Command4.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Command6.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)

        ' These three buttons get ColoreBianco directly, with no OLE conversion, so they stay
        ' white whatever the theme.
        Button9.BackColor = Automorf1.ColoreBianco
        Button12.BackColor = Automorf1.ColoreBianco
        Button14.BackColor = Automorf1.ColoreBianco

        Button1.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button2.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button3.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button4.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        ButtonSwitchAutoManual.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button8.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button11.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button13.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button17.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Button18.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        ButtonLoadManualMask.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        ButtonCloseWindow.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        ButtonOKWindow.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        CommandFordward.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        CommandBack.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Command4.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        Command6.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)

        ' _Label1_0 and _Label2_0 share the label palette with the numbered labels below.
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
        Label22.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label24.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        Label26.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        LabelRet1.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        LabelRet2.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        LabelRet3.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
        LabelRet4.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)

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
        Label22.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label24.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        Label26.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        LabelRet1.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        LabelRet2.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        LabelRet3.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        LabelRet4.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)

        ' Frames and group boxes take the form background color, and the label text color for
        ' their captions.
        FrameComandi.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        FrameLabels.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        FrameColor.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        FrameBianco.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBoxBackFordward.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBoxAOI.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBoxGLHelp.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBoxMaskDisplay.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBoxNumeroArea.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBoxTuning.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        GroupBoxRettangoli.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)

        FrameComandi.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        FrameLabels.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        FrameColor.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        FrameBianco.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBoxBackFordward.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBoxAOI.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBoxGLHelp.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBoxMaskDisplay.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBoxNumeroArea.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBoxTuning.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
        GroupBoxRettangoli.ForeColor = ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)

        ' These value labels keep a fixed white background and black text in both themes, unlike
        ' the palette-driven labels above.
        Label4.BackColor = Automorf1.ColoreBianco
        Label5.BackColor = Automorf1.ColoreBianco
        Label8.BackColor = Automorf1.ColoreBianco
        Label9.BackColor = Automorf1.ColoreBianco
        Label12.BackColor = Automorf1.ColoreBianco
        Label15.BackColor = Automorf1.ColoreBianco
        Label16.BackColor = Automorf1.ColoreBianco
        Label19.BackColor = Automorf1.ColoreBianco
        Label27.BackColor = Automorf1.ColoreBianco

        Label4.ForeColor = Automorf1.ColoreNero
        Label5.ForeColor = Automorf1.ColoreNero
        Label8.ForeColor = Automorf1.ColoreNero
        Label9.ForeColor = Automorf1.ColoreNero
        Label12.ForeColor = Automorf1.ColoreNero
        Label15.ForeColor = Automorf1.ColoreNero
        Label16.ForeColor = Automorf1.ColoreNero
        Label19.ForeColor = Automorf1.ColoreNero
        Label27.ForeColor = Automorf1.ColoreNero

        ' The arrow buttons and Button10 receive the command background only here; they get no
        ' ForeColor from this method.
        CommandFordward.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        CommandBack.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        ComandoFrecciaSu.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        ComandoFrecciaGiù.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        Button10.BackColor = ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)

        ' Lets the form repaint with the new colors before control returns to the caller.
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Switches to the light theme. The flag must be set before SettaColoriForm runs, because that
    ''' method chooses its colors from FlagIlluminazione.
    ''' </summary>
    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click

        Automorf1.FlagIlluminazione = 1
        ButtonAreaWindows.BackColor = ColorTranslator.FromOle(Automorf1.BackFormLight2)
        ' In light mode the text is fixed black, whereas the dark handler takes ForeColorDark2
        ' from the stored palette.
        ButtonAreaWindows.ForeColor = Color.Black
        MenuItem23.Checked = True
        MenuItem24.Checked = False

        ' Both theme handlers pass 1 here, so the argument does not depend on the chosen theme.
        Automorf1.ImpostaColoriAttivi(1)

        SettaColoriForm()
        SetLabelsAlCambioTipoAnalisi()
        ' Re-applies the current threshold state after recoloring, so the threshold display
        ' matches FlagSogliaAttiva again.
        If FlagSogliaAttiva = True Then
            SogliaOn()
        Else
            SogliaOff()
        End If

        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Dark-theme counterpart of MenuItem23_Click. It follows the same order of steps but uses the
    ''' Dark2 colors for ButtonAreaWindows.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click

        Automorf1.FlagIlluminazione = 2
        ButtonAreaWindows.BackColor = ColorTranslator.FromOle(Automorf1.BackFormDark2)
        ButtonAreaWindows.ForeColor = ColorTranslator.FromOle(Automorf1.ForeColorDark2)
        MenuItem23.Checked = False
        MenuItem24.Checked = True

        Automorf1.ImpostaColoriAttivi(1)

        SettaColoriForm()
        SetLabelsAlCambioTipoAnalisi()
        If FlagSogliaAttiva = True Then
            SogliaOn()
        Else
            SogliaOff()
        End If

        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Returns every color setting to its default and clears all selections. FlagType = 1 also
    ''' wipes the white balance; any other value keeps it. Unlike ResetColorMASKs, this method does
    ''' not set CutOffRGBSum.
    ''' </summary>
    Private Sub CancellaBiancoeTutteLeMaschere(FlagType As Byte)

        ' The positive-selection ranges and fine-tuning values go back to their defaults before
        ' the chromogen-specific values are chosen.
        Automorf1.RangeSelezionePositivaRed = Automorf1.DefaultRangeSelezionePositivaRed
        Automorf1.RangeSelezionePositivaGreen = Automorf1.DefaultRangeSelezionePositivaGreen
        Automorf1.RangeSelezionePositivaBlue = Automorf1.DefaultRangeSelezionePositivaBlue
        Automorf1.ColorFineTuningAA = Automorf1.DefaultColorFineTuningAA
        Automorf1.ColorFineTuningBB = Automorf1.DefaultColorFineTuningBB


        ' FlagCromogeno 0, 1 and 2 each load their own default set of hue, saturation, lightness
        ' and RGB-sum values. Any other value leaves the previous setup in place.
        Select Case Automorf1.FlagCromogeno
            Case 0
                Automorf1.HueMinSetup = Automorf1.HueMinBrownDefaultA
                Automorf1.HueMaxSetup = Automorf1.HueMaxBrownDefaultA
                Automorf1.SatMinSetup = Automorf1.SatMinBrownDefaultA
                Automorf1.SatMaxSetup = Automorf1.SatMaxBrownDefaultA
                Automorf1.LitMinSetup = Automorf1.LitMinBrownDefaultA
                Automorf1.LitMaxSetup = Automorf1.LitMaxBrownDefaultA
                Automorf1.RGBSumBasic = Automorf1.RGBSumBrownDefaultA
            Case 1
                Automorf1.HueMinSetup = Automorf1.HueMinRedA
                Automorf1.HueMaxSetup = Automorf1.HueMaxRedA
                Automorf1.SatMinSetup = Automorf1.SatMinRedA
                Automorf1.SatMaxSetup = Automorf1.SatMaxRedA
                Automorf1.LitMinSetup = Automorf1.LitMinRedA
                Automorf1.LitMaxSetup = Automorf1.LitMaxRedA
                Automorf1.RGBSumBasic = Automorf1.RGBSumRedA
            Case 2
                Automorf1.HueMinSetup = Automorf1.HueMinBrownNewA
                Automorf1.HueMaxSetup = Automorf1.HueMaxBrownNewA
                Automorf1.SatMinSetup = Automorf1.SatMinBrownNewA
                Automorf1.SatMaxSetup = Automorf1.SatMaxBrownNewA
                Automorf1.LitMinSetup = Automorf1.LitMinBrownNewA
                Automorf1.LitMaxSetup = Automorf1.LitMaxBrownNewA
                Automorf1.RGBSumBasic = Automorf1.RGBSumBrownNewA
        End Select
        ' This save runs before the FlagType branch below, so any white-balance reset happens
        ' after this SalvaSetup call.
        Automorf1.SalvaSetup()
        AggiornaLabelGroupBoxTuning()
        OttieniNomiFileContatoreAutomaticoAutocount()

        ' The white balance is cleared by setting all six channels to -1 together with setting the
        ' presence flag to False.
        If FlagType = 1 Then
            Automorf1.FlagPresenzaDatiBilanciamentoBianco = False
            Automorf1.CorrezioneBiancoRed = -1
            Automorf1.CorrezioneBiancoGreen = -1
            Automorf1.CorrezioneBiancoBlue = -1
            Automorf1.RedBiancoManuale = -1
            Automorf1.GreenBiancoManuale = -1
            Automorf1.BlueBiancoManuale = -1
        End If

        RidimensionaSogliaColore()

        ' With zero selections, Button4_Click exits at once and Button11_Click beeps in analysis
        ' type 1, until new colors are selected.
        Automorf1.ContaSelezioniColori = 0
        ' Saves index 1 and updates it before the recount, so ConteggiaAreeTrovate works on the
        ' cleared state with ColorAttivo = 1.
        Automorf1.SaveImageData(1)
        Automorf1.UpdateImageDataWinimage(1)
        Automorf1.ColorAttivo = 1
        ConteggiaAreeTrovate(0)

        ' Disables Button12 and Button14 and hides Button4 to match the empty selection list.
        ' Nothing shown here turns them back on.
        Button12.Enabled() = False
        Button4.Visible = False

        Button14.Enabled = False

    End Sub
    ''' <summary>
    ''' Loads the mask stored at index 2, which is the same index Button11_Click writes with
    ''' UpdateImageDataWinimage(2). It copies the mask into index 1, sets ColorAttivo to 0 and
    ''' recounts. FlagAnalysisType values other than 0 and 1 do nothing.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLoadManualMask.Click

        Select Case Automorf1.FlagAnalysisType
            Case 0

                Automorf1.LoadImageDataWinimage(2)
                Automorf1.SaveImageData(1)
                Automorf1.ColorAttivo = 0
                ConteggiaAreeTrovate(0)
                ImmagineFormAutoCount.Focus()

            Case 1

                ' Only analysis type 1 blocks loading while IngrandimentoOn is set; type 0 loads
                ' even in that state.
                If IngrandimentoOn = True Then
                    Beep()
                    Exit Sub
                End If

                ' A snapshot is taken only when there are selections. With none, the Memoria
                ' fields keep whatever an earlier snapshot stored.
                If Automorf1.ContaSelezioniColori > 0 Then
                    MemorizzaColorSettingsPerUndo()
                End If

                Automorf1.LoadImageDataWinimage(2)
                Automorf1.SaveImageData(1)
                Automorf1.ColorAttivo = 0
                ConteggiaAreeTrovate(0)
                ImmagineFormAutoCount.Focus()

        End Select


    End Sub
    ''' <summary>
    ''' Saves the current mask to index 2 and shows a one-button message. In type 1 the save needs
    ''' no active zoom and at least one color selection. Type 0 saves without either check.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click

        Dim Message1 As String
        Dim Message2 As String
        Dim Carriage As String = vbCrLf
        Dim x As Boolean

        Select Case Automorf1.FlagAnalysisType
            Case 0
                ' Processes pending UI events before the mask is written.
                System.Windows.Forms.Application.DoEvents()
                Automorf1.UpdateImageDataWinimage(2)
                Message1 = "CURRENT LAYER MASK SETTINGS HAVE BEEN SAVED"
                Message2 = "YOU CAN USE THESE SETTINGS TO UNIFORMIZE ELABORATION"
                ' The message is two lines with a blank line between them, made by two CR-LF
                ' pairs.
                Automorf1.MsgFormMessage = Message1 + Carriage + Carriage + Message2
                Automorf1.ButtonsFormMessage = 1
                Automorf1.ApriFormMessage(1)
                ImmagineFormAutoCount.Focus()

            Case 1
                If IngrandimentoOn = True Then
                    Beep()
                    Exit Sub
                End If

                If Automorf1.ContaSelezioniColori = 0 Then
                    Beep()
                    Exit Sub
                End If

                System.Windows.Forms.Application.DoEvents()
                Automorf1.UpdateImageDataWinimage(2)
                Message1 = "CURRENT LAYER MASK SETTINGS HAVE BEEN SAVED"
                Message2 = "YOU CAN USE THESE SETTINGS TO UNIFORMIZE ELABORATION"
                Automorf1.MsgFormMessage = Message1 + Carriage + Carriage + Message2
                Automorf1.ButtonsFormMessage = 1
                Automorf1.ApriFormMessage(1)
                ' Only the type 1 branch runs this check after saving.
                x = CheckeSetPresenzaFileMaschereSalvate()
                ImmagineFormAutoCount.Focus()
        End Select


    End Sub
    ''' <summary>
    ''' Removes color masks through a modal picker. The undo snapshot is taken before the dialog
    ''' opens, so a cancelled dialog still overwrites the previous snapshot.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If IngrandimentoOn = True Then
            Beep()
            Exit Sub
        End If

        ' A count of zero or less means there is nothing to remove. After
        ' CancellaBiancoeTutteLeMaschere the count is 0, so this exits.
        If Automorf1.ContaSelezioniColori <= 0 Then Exit Sub

        MemorizzaColorSettingsPerUndo()

        Dim ColorPickup As New FormDisplayColorMask()
        ColorPickup.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        ColorPickup.Dispose()

        ' The picker's choice is read back from Automorf1 after the dialog closes. 0 means nothing
        ' to do, 99999 clears all masks, and any other value is the mask number to remove.
        Select Case Automorf1.OutputFormDisplayColorMask

            Case 0
                Exit Sub

            ' Clears all masks by saving and updating index 1 and setting ColorAttivo to 1. Unlike
            ' CancellaBiancoeTutteLeMaschere, this path does not zero ContaSelezioniColori or
            ' reset the ranges.
            Case 99999
                NumericUpDown1.Value = 0
                Automorf1.FlagElaborazioneSingolaSoglia = 0
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)
                Automorf1.ColorAttivo = 1
                ConteggiaAreeTrovate(0)

            Case Else
                ' Both removal paths zero NumericUpDown1 and clear FlagElaborazioneSingolaSoglia
                ' before changing masks.
                NumericUpDown1.Value = 0
                Automorf1.FlagElaborazioneSingolaSoglia = 0
                CancellaUnaMaschera(Automorf1.OutputFormDisplayColorMask)

        End Select

    End Sub
    ''' <summary>
    ''' Copies white correction, fine tuning, selection ranges and the selected RGB values into the
    ''' form's Memoria fields. For example, a count of 3 copies elements 1, 2 and 3 of each channel
    ''' array; element 0 is never copied. The Memoria arrays must hold at least count + 1 elements.
    ''' </summary>
    Private Sub MemorizzaColorSettingsPerUndo()

        Dim x As Int16

        MemoriaCorrezioneBiancoRed = Automorf1.CorrezioneBiancoRed
        MemoriaCorrezioneBiancoGreen = Automorf1.CorrezioneBiancoGreen
        MemoriaCorrezioneBiancoBlue = Automorf1.CorrezioneBiancoBlue
        MemoriaColorFineTuningAA = Automorf1.ColorFineTuningAA
        MemoriaColorFineTuningBB = Automorf1.ColorFineTuningBB

        MemoriaRangeSelezionePositivaRed = Automorf1.RangeSelezionePositivaRed
        MemoriaRangeSelezionePositivaGreen = Automorf1.RangeSelezionePositivaGreen
        MemoriaRangeSelezionePositivaBlue = Automorf1.RangeSelezionePositivaBlue

        MemoriaContaSelezioniColori = Automorf1.ContaSelezioniColori

        ' With a count of zero the loop body never runs, and only the scalar values and the zero
        ' count are stored.
        For x = 1 To Automorf1.ContaSelezioniColori
            MemoriaRedColoreSelezionato(x) = Automorf1.RedColoreSelezionato(x)
            MemoriaGreenColoreSelezionato(x) = Automorf1.GreenColoreSelezionato(x)
            MemoriaBlueColoreSelezionato(x) = Automorf1.BlueColoreSelezionato(x)
        Next x

    End Sub
    ''' <summary>
    ''' Writes the last snapshot back to Automorf1. It does not touch the manual white values or the
    ''' white-balance presence flag.
    ''' </summary>
    Private Sub RestoraColorSettings()
        Dim x As Int16

        Automorf1.CorrezioneBiancoRed = MemoriaCorrezioneBiancoRed
        Automorf1.CorrezioneBiancoGreen = MemoriaCorrezioneBiancoGreen
        Automorf1.CorrezioneBiancoBlue = MemoriaCorrezioneBiancoBlue
        Automorf1.ColorFineTuningAA = MemoriaColorFineTuningAA
        Automorf1.ColorFineTuningBB = MemoriaColorFineTuningBB


        Automorf1.RangeSelezionePositivaRed = MemoriaRangeSelezionePositivaRed
        Automorf1.RangeSelezionePositivaGreen = MemoriaRangeSelezionePositivaGreen
        Automorf1.RangeSelezionePositivaBlue = MemoriaRangeSelezionePositivaBlue

        Automorf1.ContaSelezioniColori = MemoriaContaSelezioniColori

        ' Bounded by the stored count, so only elements 1 to that count are overwritten, and any
        ' higher entries in Automorf1 keep their values.
        For x = 1 To MemoriaContaSelezioniColori
            Automorf1.RedColoreSelezionato(x) = MemoriaRedColoreSelezionato(x)
            Automorf1.GreenColoreSelezionato(x) = MemoriaGreenColoreSelezionato(x)
            Automorf1.BlueColoreSelezionato(x) = MemoriaBlueColoreSelezionato(x)
        Next x


        ' Zeroing the stored count means a second restore with no new snapshot sets
        ' ContaSelezioniColori to 0, while it still restores the scalar values.
        MemoriaContaSelezioniColori = 0
    End Sub
    ''' <summary>
    ''' Blanks the result labels and hides the rectangle group box, so that old values do not stay
    ''' visible.
    ''' </summary>
    Private Sub VoidFormLabels()

        _Label1_1.Text = ""
        _Label2_1.Text = ""
        Label5.Text = ""
        Label4.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label27.Text = ""
        Label2.Text = ""
        LabelRetText1.Text = ""
        LabelRetText2.Text = ""
        LabelRetText3.Text = ""
        LabelRetText4.Text = ""


        ' Label2, LabelRetText2 and LabelRetText4 are not colored by SettaColoriForm, so they get
        ' white and black here.
        Label2.BackColor = System.Drawing.Color.White
        LabelRetText2.BackColor = System.Drawing.Color.White
        LabelRetText4.BackColor = System.Drawing.Color.White

        Label2.ForeColor = Drawing.Color.Black
        LabelRetText2.ForeColor = Drawing.Color.Black
        LabelRetText4.ForeColor = Drawing.Color.Black


        GroupBoxRettangoli.Visible = False

        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Resets only the color-threshold setup: HSL limits by FlagCromogeno, the RGB-sum cutoff, the
    ''' ranges and the fine tuning. It then saves and refreshes the tuning labels. It does not touch
    ''' the white balance, the selections or the image data.
    ''' </summary>
    Private Sub ResetColorMASKs()


        Select Case Automorf1.FlagCromogeno
            Case 0
                Automorf1.HueMinSetup = Automorf1.HueMinBrownDefaultA
                Automorf1.HueMaxSetup = Automorf1.HueMaxBrownDefaultA
                Automorf1.SatMinSetup = Automorf1.SatMinBrownDefaultA
                Automorf1.SatMaxSetup = Automorf1.SatMaxBrownDefaultA
                Automorf1.LitMinSetup = Automorf1.LitMinBrownDefaultA
                Automorf1.LitMaxSetup = Automorf1.LitMaxBrownDefaultA
                Automorf1.RGBSumBasic = Automorf1.RGBSumBrownDefaultA
            Case 1
                Automorf1.HueMinSetup = Automorf1.HueMinRedA
                Automorf1.HueMaxSetup = Automorf1.HueMaxRedA
                Automorf1.SatMinSetup = Automorf1.SatMinRedA
                Automorf1.SatMaxSetup = Automorf1.SatMaxRedA
                Automorf1.LitMinSetup = Automorf1.LitMinRedA
                Automorf1.LitMaxSetup = Automorf1.LitMaxRedA
                Automorf1.RGBSumBasic = Automorf1.RGBSumRedA
            Case 2
                Automorf1.HueMinSetup = Automorf1.HueMinBrownNewA
                Automorf1.HueMaxSetup = Automorf1.HueMaxBrownNewA
                Automorf1.SatMinSetup = Automorf1.SatMinBrownNewA
                Automorf1.SatMaxSetup = Automorf1.SatMaxBrownNewA
                Automorf1.LitMinSetup = Automorf1.LitMinBrownNewA
                Automorf1.LitMaxSetup = Automorf1.LitMaxBrownNewA
                Automorf1.RGBSumBasic = Automorf1.RGBSumBrownNewA
        End Select

        ' The cutoff follows the RGBSumBasic just chosen. For example, FlagCromogeno 1 makes
        ' CutOffRGBSum equal RGBSumRedA. For a flag outside 0 to 2, the previous RGBSumBasic is
        ' copied.
        Automorf1.CutOffRGBSum = Automorf1.RGBSumBasic

        Automorf1.RangeSelezionePositivaRed = Automorf1.DefaultRangeSelezionePositivaRed
        Automorf1.RangeSelezionePositivaGreen = Automorf1.DefaultRangeSelezionePositivaGreen
        Automorf1.RangeSelezionePositivaBlue = Automorf1.DefaultRangeSelezionePositivaBlue
        Automorf1.ColorFineTuningAA = Automorf1.DefaultColorFineTuningAA
        Automorf1.ColorFineTuningBB = Automorf1.DefaultColorFineTuningBB
        Automorf1.SalvaSetup()
        AggiornaLabelGroupBoxTuning()
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Advances the histogram order and opens the histogram dialog modally.
    ''' </summary>
    Private Sub Button10_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If IngrandimentoOn = True Then
            Beep()
            Exit Sub
        End If
        Automorf1.DisplayHistogramOrder = Automorf1.DisplayHistogramOrder + 1

        ' The wrap triggers only on exactly 4. Starting from 3 gives 4 and then 1; starting from 0
        ' gives 1.
        If Automorf1.DisplayHistogramOrder = 4 Then Automorf1.DisplayHistogramOrder = 1

        ' Histograms are computed for the new order before the dialog is created.
        Automorf1.CalcolaIstogrammiGLFormAutocount()

        Automorf1.FlagTipoMyHistogram = 1

        ' The type, size and origin values are all set on Automorf1 before the histogram form is
        ' constructed.
        Automorf1.AltezzaIstogrammaGlobal = 400
        Automorf1.LarghezzaIstogrammaGlobal = 600
        Automorf1.TopIstogrammaGlobal = 0
        Automorf1.LeftIstogrammaGlobal = 0

        Dim MyHistogramForm As New MyHistogramForm()
        MyHistogramForm.ShowDialog()
        ' Disposed explicitly because it was shown with ShowDialog. Focus then returns to the
        ' image control.
        MyHistogramForm.Dispose()
        ImmagineFormAutoCount.Focus()

    End Sub
End Class
