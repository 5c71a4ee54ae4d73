' Lets the user move forward, back or to a chosen page through the sequence of measured images in
' the auto-count form, and handles the settings that go with each page. Every page change follows
' the same order. First it saves the current page's image data (index 1, then index 0) and clears
' the AOI, rectangle and colour arrays. Next it changes Automorf1.NumeroPaginaAttiva and reloads
' setup and image data for the new page. Finally it resets the display counters and redraws. The
' other methods show slider, input and choice dialogs for colour tuning, the reference area and
' the area signal threshold, lock and unlock the form's controls, and total the area records of
' the active page. Their results go through Automorf1 fields into the band flags that
' RicercaAutomaticaAreaOttimale sets.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens FormSlider for ColorFineTuningAA with range 1 to 40 and reset value 8, then reapplies
    ''' the colour data and redraws the threshold and, if active, the magnified bitmap.
    ''' </summary>
    Private Sub ChangeColorFineTuningA()
        ' While IngrandimentoOn is set, the change is refused with a beep unless FlagActiveReview
        ' is also set.
        If IngrandimentoOn = True And Automorf1.FlagActiveReview = False Then
            Beep()
            Exit Sub
        End If
        Automorf1.TitoloFormSlider = "Color fine tuning A"
        Automorf1.ValMinFormSlider = 1
        Automorf1.ValMaxFormSlider = 40
        ' The slider dialog reads its title, limits, start value and reset value from these
        ' Automorf1 fields and reports back through ValueFormSlider and OutputFlagFormSlider.
        Automorf1.ValueFormSlider = Automorf1.ColorFineTuningAA
        Automorf1.ResetValueFormSlider = 8
        ' The form is hidden for as long as the modal slider is open and shown again once
        ' ShowDialog returns.
        Visible = False
        Dim f As Form = New FormSlider
        f.ShowDialog()
        Dim LocalValue As Short
        Visible = True
        ' 0 cancels with nothing reloaded. 1 stores and saves the new value. Any other value
        ' stores nothing but still runs the reload below.
        Select Case Automorf1.OutputFlagFormSlider
            Case 0
                Exit Sub
            Case 1
                Automorf1.ColorFineTuningAA = Automorf1.ValueFormSlider
                Automorf1.SalvaSetup()
        End Select
        ' The current value is held across LoadImageData(1) and SetColorFlags and written back
        ' afterwards, so SaveImageData(1) stores this value whatever the reload leaves in the
        ' field. A Short is enough for the slider's 1 to 40 range.
        LocalValue = Automorf1.ColorFineTuningAA
        Automorf1.LoadImageData(1)
        SetColorFlags()
        Automorf1.ColorFineTuningAA = LocalValue
        Automorf1.SaveImageData(1)
        Automorf1.UpdateImageDataWinimage(1)
        SogliaOn()
        ' The magnified view is rebuilt after the image data changes, so it shows the new colour
        ' settings.
        If IngrandimentoOn = True Then
            ManagementBitmapIngrandimento(Automorf1.AltPress)
            SettaBitmapIngrandimento()
            IngrandimentoBase.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as ChangeColorFineTuningA, but for ColorFineTuningBB with range 1 to 9 and reset
    ''' value 5.
    ''' </summary>
    Private Sub ChangeColorFineTuningB()
        If IngrandimentoOn = True And Automorf1.FlagActiveReview = False Then
            Beep()
            Exit Sub
        End If
        Automorf1.TitoloFormSlider = "Color fine tuning B"
        Automorf1.ValMinFormSlider = 1
        Automorf1.ValMaxFormSlider = 9
        Automorf1.ValueFormSlider = Automorf1.ColorFineTuningBB
        Automorf1.ResetValueFormSlider = 5
        Visible = False
        Dim f As Form = New FormSlider
        f.ShowDialog()
        Dim LocalValue As Integer
        Visible = True
        Select Case Automorf1.OutputFlagFormSlider
            Case 0
                Exit Sub
            Case 1
                Automorf1.ColorFineTuningBB = Automorf1.ValueFormSlider
                Automorf1.SalvaSetup()
        End Select
        ' ColorFineTuningBB is carried across the reload and written back before saving, in the
        ' same way as in the A variant.
        LocalValue = Automorf1.ColorFineTuningBB
        Automorf1.LoadImageData(1)
        SetColorFlags()
        Automorf1.ColorFineTuningBB = LocalValue
        Automorf1.SaveImageData(1)
        Automorf1.UpdateImageDataWinimage(1)
        SogliaOn()
        If IngrandimentoOn = True Then
            ManagementBitmapIngrandimento(Automorf1.AltPress)
            SettaBitmapIngrandimento()
            IngrandimentoBase.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Forward button. Before the last page it saves the current page and loads the next one. On
    ''' the last page it checks the colour results instead and may leave the form.
    ''' </summary>
    Private Sub Command2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandFordward.Click
        Dim VerificaCompletezzaLoc As Boolean
        ' Paging is blocked while the magnified view is active.
        If IngrandimentoOn = True Then
            Beep()
            Exit Sub
        End If
        ' In analysis type 1 with no colour selections, MsgAssenzaSelezioniColore decides whether
        ' to go on; a False return aborts the page change.
        If Automorf1.FlagAnalysisType = 1 And Automorf1.ContaSelezioniColori = 0 Then
            Dim Ris As Boolean
            Ris = MsgAssenzaSelezioniColore()
            If Ris = False Then
                Exit Sub
            End If
        End If
        ' NumeroPaginaAttiva is counted from 1, so a page equal to ContaVideateMisurate is the
        ' last one. With 5 images, pages 1 to 4 move forward and page 5 goes to the completeness
        ' check.
        If Automorf1.NumeroPaginaAttiva < Automorf1.ContaVideateMisurate Then
            ImmagineFormAutoCount.Visible = False
            VoidFormLabels()
            Label12.Visible = False
            Label9.Visible = False
            Label15.Visible = False
            Label23.Visible = False
            Label25.Visible = False
            Label27.Visible = False
            VerificaDisplayGroupBoxTuning()
            ' DoEvents lets the hidden image and cleared labels repaint before the slow save and
            ' load work begins.
            System.Windows.Forms.Application.DoEvents()
            ' File names are worked out here for the page being left, so the three saves below
            ' write that page's data.
            OttieniNomiFileContatoreAutomaticoAutocount()
            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
            Automorf1.SaveImageData(0)
            ' The AOI, rectangle and colour threshold arrays and the in-memory image data are
            ' emptied so nothing from the old page carries into the new one.
            Automorf1.SvuotaRidimensionaAOI()
            SvuotaRidimensionaRettangoli()
            RidimensionaSogliaColore()
            RipristinaSettaggioAOI()
            AzzeraRettangoli()
            AzzeraMemoriaImageData()
            Automorf1.NumeroPaginaAttiva = Automorf1.NumeroPaginaAttiva + 1
            ' File names are worked out again after the page number changes, so the existence
            ' check and loads below use the new page.
            OttieniNomiFileContatoreAutomaticoAutocount()
            FlagModalitàVisualizzazione = 0
            Dim FlagFileImageData As Boolean
            FlagFileImageData = VerificaEsistenzaFileImageData()
            ' For type 1 with no image-data file for the new page, setup is reloaded from disk,
            ' but FlagAnalysisType is kept so CaricaSetup cannot switch the analysis type
            ' mid-sequence.
            If FlagFileImageData = False And Automorf1.FlagAnalysisType = 1 Then
                Dim FlagAnalysisTypeTemp As Integer
                FlagAnalysisTypeTemp = Automorf1.FlagAnalysisType
                Automorf1.CaricaSetup()
                Automorf1.FlagAnalysisType = FlagAnalysisTypeTemp
            End If
            ' Index 0 is loaded and applied to the AOI flags before index 1 is loaded and applied
            ' to the colour flags. This mirrors the save order above.
            Automorf1.LoadImageData(0)
            SetAOIFlags()
            Automorf1.LoadImageData(1)
            SetColorFlags()
            SetLabelsAlCambioTipoAnalisi()
            ' The bitmap is read and its original matrices kept in memory only when the page has
            ' an image-data file.
            If FlagFileImageData = True Then
                Automorf1.ReadBMPFormAutoCount()
                Automorf1.SalvaInMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
            End If
            ' Type 1 sizes the image with argument 0 and type 0 with argument 1. Any other type
            ' calls neither.
            If Automorf1.FlagAnalysisType = 1 Then
                ImpostaDimensioniImmagine(0)
            End If
            If Automorf1.FlagAnalysisType = 0 Then
                ImpostaDimensioniImmagine(1)
            End If
            Label2.Text = ""
            InizializzaPosizioneImmagineFormAutoCount()
            AggiornaTitoloFormAutoCount()
            AggiornaLabelNumeroPagina()
            ' The display toggle and nucleus marker counter restart at 0 for every page, and
            ' DisplayImmagineFormAutoCount(0) draws the fresh page.
            ToggleDisplayFormAutoCount = 0
            ContatoreMarkerNuclei = 0
            DisplayImmagineFormAutoCount(0)
            System.Windows.Forms.Application.DoEvents()
        Else
            ' On the last page, an incomplete colour result makes UscitaFormAutocount(0) run and
            ' the handler return before the focus call. A complete result only gives the image
            ' focus back.
            VerificaCompletezzaLoc = VerificaCompletezzaRisultatiColore()
            If VerificaCompletezzaLoc = False Then
                UscitaFormAutocount(0)
                Exit Sub
            End If
        End If
        ImmagineFormAutoCount.Focus()
    End Sub

    ''' <summary>
    ''' Back button. It runs the same save, clear and reload sequence as forward, with the page
    ''' number decremented.
    ''' </summary>
    Private Sub Command3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandBack.Click
        Dim FlagFileImageData As Boolean
        If IngrandimentoOn = True Then
            Beep()
            Exit Sub
        End If
        ' Page 1 or lower cannot go back; a one-button message is shown instead. With 5 images the
        ' text reads "...SEQUENCE OF  5  IMAGE(S)", since Trim removes the leading space that Str
        ' adds.
        If Automorf1.NumeroPaginaAttiva <= 1 Then
            Automorf1.MsgFormMessage = "WARNING: THIS IS THE FIRST FILE OF THE SEQUENCE OF  " & Trim(Str(Automorf1.ContaVideateMisurate)) & "  IMAGE(S)"
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
        Else
            ' Unlike forward, this path has no colour-selection check before leaving the page.
            ImmagineFormAutoCount.Visible = False
            VoidFormLabels()
            Label12.Visible = False
            Label9.Visible = False
            Label15.Visible = False
            Label23.Visible = False
            Label25.Visible = False
            Label27.Visible = False
            VerificaDisplayGroupBoxTuning()
            System.Windows.Forms.Application.DoEvents()
            OttieniNomiFileContatoreAutomaticoAutocount()
            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
            Automorf1.SaveImageData(0)
            Automorf1.SvuotaRidimensionaAOI()
            SvuotaRidimensionaRettangoli()
            RidimensionaSogliaColore()
            RipristinaSettaggioAOI()
            AzzeraRettangoli()
            AzzeraMemoriaImageData()
            ' The only step that differs from the forward path: the page number goes down by 1. It
            ' stays at least 1 because the page-1 case was handled above.
            Automorf1.NumeroPaginaAttiva = Automorf1.NumeroPaginaAttiva - 1
            OttieniNomiFileContatoreAutomaticoAutocount()
            FlagModalitàVisualizzazione = 0
            FlagFileImageData = VerificaEsistenzaFileImageData()
            If FlagFileImageData = False And Automorf1.FlagAnalysisType = 1 Then
                Dim FlagAnalysisTypeTemp As Integer
                FlagAnalysisTypeTemp = Automorf1.FlagAnalysisType
                Automorf1.CaricaSetup()
                Automorf1.FlagAnalysisType = FlagAnalysisTypeTemp
            End If
            Automorf1.LoadImageData(0)
            SetAOIFlags()
            Automorf1.LoadImageData(1)
            SetColorFlags()
            SetLabelsAlCambioTipoAnalisi()
            If FlagFileImageData = True Then
                Automorf1.ReadBMPFormAutoCount()
                Automorf1.SalvaInMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
            End If
            If Automorf1.FlagAnalysisType = 1 Then
                ImpostaDimensioniImmagine(0)
            End If
            If Automorf1.FlagAnalysisType = 0 Then
                ImpostaDimensioniImmagine(1)
            End If
            Label2.Text = ""
            InizializzaPosizioneImmagineFormAutoCount()
            AggiornaTitoloFormAutoCount()
            AggiornaLabelNumeroPagina()
            ToggleDisplayFormAutoCount = 0
            ContatoreMarkerNuclei = 0
            DisplayImmagineFormAutoCount(0)
            System.Windows.Forms.Application.DoEvents()
        End If
        ImmagineFormAutoCount.Focus()
    End Sub

    ''' <summary>
    ''' Jumps to the page number given by the caller, using the same save, clear and reload order as
    ''' forward and back. It has no magnified-view check, and the target number is used as given.
    ''' </summary>
    Private Sub PassaAllaVideataSelezionata(ByVal NumeroPaginaAttivaLoc As Short)
        If Automorf1.FlagAnalysisType = 1 And Automorf1.ContaSelezioniColori = 0 Then
            Dim Ris As Boolean
            Ris = MsgAssenzaSelezioniColore()
            If Ris = False Then
                Exit Sub
            End If
        End If
        ImmagineFormAutoCount.Visible = False
        VoidFormLabels()
        Label12.Visible = False
        Label9.Visible = False
        Label15.Visible = False
        Label23.Visible = False
        Label25.Visible = False
        Label27.Visible = False
        VerificaDisplayGroupBoxTuning()
        System.Windows.Forms.Application.DoEvents()
        OttieniNomiFileContatoreAutomaticoAutocount()
        Automorf1.SaveImageData(1)
        Automorf1.UpdateImageDataWinimage(1)
        Automorf1.SaveImageData(0)
        Automorf1.SvuotaRidimensionaAOI()
        SvuotaRidimensionaRettangoli()
        RidimensionaSogliaColore()
        RipristinaSettaggioAOI()
        AzzeraRettangoli()
        AzzeraMemoriaImageData()
        ' The target page is assigned directly. File names are then recomputed from it, just as
        ' after an increment or decrement.
        Automorf1.NumeroPaginaAttiva = NumeroPaginaAttivaLoc
        OttieniNomiFileContatoreAutomaticoAutocount()
        FlagModalitàVisualizzazione = 0
        Dim FlagFileImageData As Boolean
        FlagFileImageData = VerificaEsistenzaFileImageData()
        If FlagFileImageData = False And Automorf1.FlagAnalysisType = 1 Then
            Dim FlagAnalysisTypeTemp As Integer
            FlagAnalysisTypeTemp = Automorf1.FlagAnalysisType
            Automorf1.CaricaSetup()
            Automorf1.FlagAnalysisType = FlagAnalysisTypeTemp
        End If
        Automorf1.LoadImageData(0)
        SetAOIFlags()
        Automorf1.LoadImageData(1)
        SetColorFlags()
        SetLabelsAlCambioTipoAnalisi()
        If FlagFileImageData = True Then
            Automorf1.ReadBMPFormAutoCount()
            Automorf1.SalvaInMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
        End If
        If Automorf1.FlagAnalysisType = 1 Then
            ImpostaDimensioniImmagine(0)
        End If
        If Automorf1.FlagAnalysisType = 0 Then
            ImpostaDimensioniImmagine(1)
        End If
        Label2.Text = ""
        InizializzaPosizioneImmagineFormAutoCount()
        AggiornaTitoloFormAutoCount()
        AggiornaLabelNumeroPagina()
        ToggleDisplayFormAutoCount = 0
        ContatoreMarkerNuclei = 0
        DisplayImmagineFormAutoCount(0)
        System.Windows.Forms.Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Only gives focus back to the image control; the paging handlers call it after clearing the
    ''' AOI arrays.
    ''' </summary>
    Private Sub RipristinaSettaggioAOI()
        ImmagineFormAutoCount.Focus()
    End Sub
    ''' <summary>
    ''' ReDim without Preserve both resizes and zeroes these totals, giving 5 by 6002 elements each
    ''' (bounds 0 to 4 and 0 to 6001).
    ''' </summary>
    Private Sub RidimensionaAzzeraArrayTotalizzantiAutocount()

        ReDim Automorf1.ContatoreGlobaleAreaCellulePositiveAutocount(4, 6001)
        ReDim Automorf1.ContatoreGlobaleCellulePositiveAutocount(4, 6001)
        ReDim Automorf1.AreaGlobaleMillimetriQuadratiAutocount(4, 6001)
        ' The peripheral exclusion totals are reset only in batch mode with
        ' FlagGestioneBackgroundPeriferico above 0. Otherwise they keep their current contents.
        If Automorf1.FlagElaborazioneBatch = True And Automorf1.FlagGestioneBackgroundPeriferico > 0 Then
            ReDim Automorf1.ContatoreAreaAutoEsclusionePerifericaGlobal(4, 6001)
            ReDim Automorf1.ContatoreAutoEsclusionePerifericaGlobal(4, 6001)
            ReDim Automorf1.AreaAutoTotEsclusionePerifericaGlobal(4, 6001)
        End If
    End Sub
    ''' <summary>
    ''' Hides and disables the File and Setup menus, the help menu item, the control and minimize
    ''' boxes, the scroll bars and Command9, so the user cannot start other actions.
    ''' </summary>
    Private Sub CongelaFormAutocount()
        MenuFile.Visible = False
        MenuFile.Enabled = False
        MenuSetup.Visible = False
        MenuSetup.Enabled = False
        MenuItemPuntoInterrogativo.Visible = False
        MinimizeBox = False
        ControlBox = False
        ' DoEvents applies the menu and control-box changes before the scroll controls are hidden.
        System.Windows.Forms.Application.DoEvents()
        VScroll1.Visible = False
        HScroll1.Visible = False
        Command9.Visible = False
    End Sub

    ''' <summary>
    ''' Undoes CongelaFormAutocount for the menus and control box. The scroll bars and Command9 come
    ''' back only when the image is shown at 100 percent.
    ''' </summary>
    Private Sub ScongelaFormAutocount()
        MenuFile.Visible = True
        MenuFile.Enabled = True
        MenuSetup.Visible = True
        MenuSetup.Enabled = True
        MenuItemPuntoInterrogativo.Visible = True
        MinimizeBox = True
        ControlBox = True
        System.Windows.Forms.Application.DoEvents()
        ' At any resize other than 100 the scroll controls stay hidden.
        If Automorf1.PercentageResize = 100 Then
            VScroll1.Visible = True
            HScroll1.Visible = True
            Command9.Visible = True
        Else
            VScroll1.Visible = False
            HScroll1.Visible = False
            Command9.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Lets the user choose the reference area source in type 1 analysis and shows the resulting
    ''' area on Label2. It ends by recomputing the automatic range from that area.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        If IngrandimentoOn = True Then
            Beep()
            Exit Sub
        End If
        ' Type 0 analysis ignores the click.
        If Automorf1.FlagAnalysisType = 0 Then
            Exit Sub
        End If
        Dim Pos As Integer
        Dim ValoreAreaDiRiferimento As Single
        Dim FlagSelezionePrecedente As Byte
        Dim NomeImmagineContatoreAutomaticoLabel2 As String
        ' The previous selection is kept so the dialog's result can be compared with it and
        ' restored if the new choice has no data.
        FlagSelezionePrecedente = Automorf1.FlagReferenceLymphocyteAreaSelection
        NomeImmagineContatoreAutomaticoLabel2 = UCase(Automorf1.OttieniNomeFile(Automorf1.NomeImmagineContatoreAutomatico))
        ' With no reference area files counted, the option is unavailable and only a warning is
        ' shown. Execution still reaches the range update at the end.
        If Automorf1.ContatoreFileDelleAreeLinfocitarie = 0 Then
            Automorf1.At = "WARNING: THE OPTION IS DEACTIVATED TEMPORARILY"
            Automorf1.Bt = "TRY IN THE NEXT SESSION OF ANALYSIS"
            Automorf1.MsgFormMessage = Automorf1.At & vbLf & vbLf & Automorf1.Bt
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
        Else
            Visible = False
            Automorf1.FormChooseReferenceAreaType = 0
            Dim g As Form = New FormChooseReferenceArea
            g.ShowDialog()
            Visible = True
            ' A return of 0 or the same choice as before changes nothing, apart from the range
            ' recomputation after the If.
            If Automorf1.ReturnReferenceLymphocyteAreaSelection <> 0 And Automorf1.ReturnReferenceLymphocyteAreaSelection <> FlagSelezionePrecedente Then
                ' Choice 1 starts from AreaDefaultCellule and switches to CellMeanArea(Pos) when
                ' NumeroAnticorpoNelNomeDelFile finds a nonzero index in the upper-cased image
                ' file name.
                If Automorf1.ReturnReferenceLymphocyteAreaSelection = 1 And FlagSelezionePrecedente <> 1 Then
                    Automorf1.AreaDefaultCelluleAutocount = Automorf1.AreaDefaultCellule
                    Pos = Automorf1.NumeroAnticorpoNelNomeDelFile(NomeImmagineContatoreAutomaticoLabel2)
                    If Pos <> 0 Then
                        Automorf1.AreaDefaultCelluleAutocount = Automorf1.CellMeanArea(Pos)
                    End If
                    ' Label2 shows the area rounded by ArrotondaADueCifre, followed by MicronChar
                    ' and PotenzaChar.
                    Label2.Text = Automorf1.ArrotondaADueCifre(Trim(Str(Automorf1.AreaDefaultCelluleAutocount))) & " " & Automorf1.MicronChar & Automorf1.PotenzaChar
                    Automorf1.FlagReferenceLymphocyteAreaSelection = 1
                    Automorf1.SalvaSetup()
                    ' PerformClick runs Button1's click handler, so the analysis is redone with
                    ' the new reference area.
                    Button1.PerformClick()
                Else
                    ' The new selection is set before the lookup and rolled back below if the
                    ' lookup gives 0.
                    Automorf1.FlagReferenceLymphocyteAreaSelection = Automorf1.ReturnReferenceLymphocyteAreaSelection
                    ValoreAreaDiRiferimento = Automorf1.OttieniAreaLinfocitaDiRiferimento(Automorf1.NomeImmagineContatoreAutomatico)
                    ' A 0 result means no reference area is available for this choice. A warning
                    ' is shown, the previous selection is restored, and nothing is saved or
                    ' re-run.
                    If ValoreAreaDiRiferimento = 0 Then
                        Automorf1.At = "WARNING: LYMPHOCYTE AREA DATA ARE INCOMPLETE FOR THE CHOOSEN ANALYSIS"
                        Automorf1.Bt = "YOU MUST COMPLETE LYMPHOCYTE AREA FILES OR SET ANOTHER TYPE OF ANALISYS"
                        Automorf1.MsgFormMessage = Automorf1.At & vbLf & vbLf & Automorf1.Bt
                        Automorf1.ButtonsFormMessage = 129
                        Automorf1.ApriFormMessage(1)
                        Automorf1.FlagReferenceLymphocyteAreaSelection = FlagSelezionePrecedente
                    Else
                        ' On success the area is shown, setup is saved, an info message names the
                        ' chosen source through LabelChooseAreaReference, and Button1 is clicked
                        ' to re-run the analysis.
                        Automorf1.AreaDefaultCelluleAutocount = ValoreAreaDiRiferimento
                        Label2.Text = Automorf1.ArrotondaADueCifre(Trim(Str(Automorf1.AreaDefaultCelluleAutocount))) & " " & Automorf1.MicronChar & Automorf1.PotenzaChar
                        Automorf1.SalvaSetup()
                        Automorf1.At = "INFO: ACTIVE REFERENCE LYMPHOCYTE AREA IS SET TO:"
                        Automorf1.Bt = "<" & UCase(Automorf1.LabelChooseAreaReference(Automorf1.FlagReferenceLymphocyteAreaSelection)) & ">"
                        Automorf1.MsgFormMessage = Automorf1.At & vbLf & vbLf & Automorf1.Bt
                        Automorf1.ButtonsFormMessage = 1
                        Automorf1.ApriFormMessage(1)
                        Button1.PerformClick()
                    End If
                End If
            End If
        End If
        ' The automatic range is centred on the current reference area with a half-width of
        ' AreaAutoFixedRange. For example, area 40 and range 5 give min 35 and max 45.
        Automorf1.AutoLymphocyteRangeMin = Automorf1.AreaDefaultCelluleAutocount - Automorf1.AreaAutoFixedRange
        Automorf1.AutoLymphocyteRangeMax = Automorf1.AreaDefaultCelluleAutocount + Automorf1.AreaAutoFixedRange
    End Sub
    ''' <summary>
    ''' Sets the measured-rectangle count to 0 and recreates every per-rectangle array, emptied,
    ''' with upper bound NumeroMassimoRettangoli, which gives NumeroMassimoRettangoli + 1 elements
    ''' each.
    ''' </summary>
    Private Sub SvuotaRidimensionaRettangoli()
        Automorf1.NumeroRettangoliMisuratiGlob = 0
        ReDim Automorf1.ArrayNumeroLinfocitiRettangoloGlob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayCentroideXGlob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayCentroideYGlob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayX1Glob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayY1Glob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayX2Glob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayY2Glob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.TotalAreaGlob(Automorf1.NumeroMassimoRettangoli)
    End Sub
    ''' <summary>
    ''' Totals count and area over the record files of the active page, then stores the result as
    ''' Auto totals (type 0) or Manual totals (type 1) and refreshes the rectangle group box.
    ''' </summary>
    Private Sub RicapitolazioneGeneraleDatiAreaLinfocitaria()
        On Error GoTo DiagnosticError1
        Dim j, FileNumber2, ContatoreBlob, ContatoreBlobPerMedia, I As Integer
        Dim TestFile, NomeCompletoFile, NomeCompletoFile1, PathFile1 As String
        Dim TotalArea, AreaMediaLinfocita As Single
        Dim TotalAreaPerMedia, CalcoloTotalArea As Double
        Dim NumeroBlob, NumeroBlob1 As Integer
        Dim TotalArea1, Perimeter As Double
        Dim AreaBlob, TotalArea2, MaximumLengthX, MaximumLengthY, Centroid_Lung, Centroid_Dorsal, Flag As Integer
        Dim FlagFileAperto As Byte
        ' The local sums and the four global totals are zeroed first, so a page with no files ends
        ' with zero counts.
        CalcoloTotalArea = 0
        TotalArea = 0
        ContatoreBlob = 0
        TotalAreaPerMedia = 0
        ContatoreBlobPerMedia = 0
        AreaMediaLinfocita = 0
        Automorf1.NumeroLinfocitiMisuratiGlobaliAuto = 0
        Automorf1.AreaLinfocitariaTotaleGlobaleAuto = 0
        Automorf1.NumeroLinfocitiMisuratiGlobaliManual = 0
        Automorf1.AreaLinfocitariaTotaleGlobaleManual = 0
        ' The base name is the active page's file name, upper-cased, with its last 7 characters
        ' removed and the image folder put in front. A 12-character name keeps its first 5
        ' characters.
        NomeCompletoFile1 = Automorf1.NomeFileSequenzaDiElaborazione(Automorf1.NumeroCasoInEsame, Automorf1.NumeroPaginaAttiva)
        PathFile1 = UCase(Automorf1.OttieniNomeFile(NomeCompletoFile1))
        PathFile1 = Automorf1.PathFilesImmagini & "\" & Automorf1.MyLeft(PathFile1, Len(PathFile1) - 7)
        j = 0
FineRicerca1:
        j = j + 1
        ' The loop runs through j = 1 to 99 and stops when j reaches 100. Missing files are
        ' skipped, so gaps in the numbering are allowed.
        If j = 100 Then
            GoTo FineOk2
        End If
        TestFile = Trim(Str(j))
        ' Each candidate name is the base, j passed through CompletaNumero with width 2, "M." and
        ' Ext2GlobalString.
        NomeCompletoFile = PathFile1 & Automorf1.CompletaNumero(TestFile, 2) & "M." & Automorf1.Ext2GlobalString
        If System.IO.File.Exists(NomeCompletoFile) Then
            ' Reset closes every file opened with FileOpen before a free file number is taken for
            ' this one.
            Reset()
            FileNumber2 = FreeFile()
            FileOpen(FileNumber2, NomeCompletoFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ReadFileCommonHeader(FileNumber2)
            ' A version-0 header has no stored totals. Both totals are zeroed so they add nothing,
            ' and FlagFileAperto stays 0, so a read error in such a file is not handled by
            ' deleting the file.
            If Automorf1.NumeroVersioneCommonHeader = 0 Then
                Automorf1.AreaLinfocitariaTotaleVideataAttiva = 0
                Automorf1.NumeroLinfocitiMisuratiVideataAttiva = 0
                TotalArea1 = 0
                NumeroBlob1 = 0
                FlagFileAperto = 0
            Else
                FlagFileAperto = 1
                ' Files newer than version 0 store a Double total area and an Integer count right
                ' after the header. These feed the type 0 result.
                FileGet(FileNumber2, TotalArea1, -1)
                FileGet(FileNumber2, NumeroBlob1, -1)
            End If
            ' Record count for the loop below. Each FileGet with -1 reads at the current position,
            ' so the field order here must match how the file was written.
            FileGet(FileNumber2, NumeroBlob, -1)
            If NumeroBlob <> 0 Then
                For I = 1 To NumeroBlob
                    FileGet(FileNumber2, Flag, -1)
                    ' A Flag of -1 marks a record with two extra Integer fields before the four
                    ' Integers that every record carries.
                    If Flag = -1 Then
                        FileGet(FileNumber2, MaximumLengthX, -1)
                        FileGet(FileNumber2, MaximumLengthY, -1)
                        FileGet(FileNumber2, AreaBlob, -1)
                        FileGet(FileNumber2, TotalArea2, -1)
                        FileGet(FileNumber2, Centroid_Lung, -1)
                        FileGet(FileNumber2, Centroid_Dorsal, -1)
                    Else
                        FileGet(FileNumber2, AreaBlob, -1)
                        FileGet(FileNumber2, TotalArea2, -1)
                        FileGet(FileNumber2, Centroid_Lung, -1)
                        FileGet(FileNumber2, Centroid_Dorsal, -1)
                    End If
                    ' Each record ends with a Double, read into Perimeter, which is what the type
                    ' 1 total adds up.
                    FileGet(FileNumber2, Perimeter, -1)
                    ' After Abs, Flag is used as a weight. A record counts only when its Double is
                    ' positive, adding Flag to the count and the Double to the total when Flag is
                    ' above 0. Flag -1 with 42.5 adds 1 and 42.5; Flag 0 adds nothing.
                    Flag = Math.Abs(Flag)
                    If Math.Sign(Perimeter) = 1 Then
                        ContatoreBlob = ContatoreBlob + Flag
                        If Flag > 0 Then
                            CalcoloTotalArea = CalcoloTotalArea + Perimeter
                        End If
                    End If
                Next I
            End If
            FileClose(FileNumber2)
            ' The header totals are added per file. For version-0 files they were zeroed above, so
            ' they add nothing.
            TotalAreaPerMedia = TotalAreaPerMedia + TotalArea1
            ContatoreBlobPerMedia = ContatoreBlobPerMedia + NumeroBlob1
            FlagFileAperto = 0
        End If
        GoTo FineRicerca1
FineOk2:
        ' Type 0 takes the stored per-file totals and type 1 the per-record sums. A zero count
        ' leaves both global values at 0 instead of dividing.
        Select Case Automorf1.FlagAnalysisType
            Case 0
                If ContatoreBlobPerMedia > 0 Then
                    AreaMediaLinfocita = TotalAreaPerMedia / ContatoreBlobPerMedia
                    Automorf1.NumeroLinfocitiMisuratiGlobaliAuto = ContatoreBlobPerMedia
                    Automorf1.AreaLinfocitariaTotaleGlobaleAuto = TotalAreaPerMedia
                Else
                    Automorf1.NumeroLinfocitiMisuratiGlobaliAuto = 0
                    Automorf1.AreaLinfocitariaTotaleGlobaleAuto = 0
                End If
            Case 1
                If ContatoreBlob > 0 Then
                    AreaMediaLinfocita = CalcoloTotalArea / ContatoreBlob
                    Automorf1.NumeroLinfocitiMisuratiGlobaliManual = ContatoreBlob
                    Automorf1.AreaLinfocitariaTotaleGlobaleManual = CalcoloTotalArea
                Else
                    Automorf1.NumeroLinfocitiMisuratiGlobaliManual = 0
                    Automorf1.AreaLinfocitariaTotaleGlobaleManual = 0
                End If
        End Select
        AggiornaLabelGroupBoxRettangoli()
        Exit Sub
' A read error in a file that has header totals closes that file, deletes it with OnlyKill and
' resumes scanning at the next j.
DiagnosticError1:
        If FlagFileAperto = 1 Then
            FlagFileAperto = 0
            FileClose(FileNumber2)
            OnlyKill(1, NomeCompletoFile)
            Resume FineRicerca1
        End If
        ' Any other error shows the error text and number, and End then stops the whole program.
        Automorf1.TestoMessaggio = UCase(ErrorToString(Err.Number)) & " - N°" & Str(Err.Number) & " (AutoCount_Ricap.Lymph.)"
        Automorf1.rit = DisplayMessaggio(Automorf1.TestoMessaggio, 0)
        End
    End Sub


    ''' <summary>
    ''' Shows the rectangle group box only in type 1 when the page or the global manual count is
    ''' above 0, then reclassifies and recolours the area signal.
    ''' </summary>
    Public Sub AggiornaLabelGroupBoxRettangoli()
        Select Case Automorf1.FlagAnalysisType
            Case 0
                GroupBoxRettangoli.Visible = False
            Case 1
                ' Type 0 always hides the box. Any other type leaves it as it was.
                If Automorf1.NumeroLinfocitiMisuratiVideataAttiva > 0 Or Automorf1.NumeroLinfocitiMisuratiGlobaliManual > 0 Then
                    GroupBoxRettangoli.Visible = True
                    Dim LocstringaAreaMedia As String
                    Dim LocAreaMedia As Single
                    If Automorf1.NumeroLinfocitiMisuratiVideataAttiva > 0 Then
                        ' A mean area is shown only when its count is positive; otherwise the
                        ' label shows "0" with an empty area. For example, total 400 over 8 gives
                        ' 50.
                        LocAreaMedia = Automorf1.AreaLinfocitariaTotaleVideataAttiva / Automorf1.NumeroLinfocitiMisuratiVideataAttiva
                        LocstringaAreaMedia = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(LocAreaMedia)))
                        LabelRetText1.Text = Trim(Str(Automorf1.NumeroLinfocitiMisuratiVideataAttiva))
                        LabelRetText2.Text = LocstringaAreaMedia
                    Else
                        LabelRetText1.Text = "0"
                        LabelRetText2.Text = ""
                    End If
                    If Automorf1.NumeroLinfocitiMisuratiGlobaliManual > 0 Then
                        LocAreaMedia = Automorf1.AreaLinfocitariaTotaleGlobaleManual / Automorf1.NumeroLinfocitiMisuratiGlobaliManual
                        LocstringaAreaMedia = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(LocAreaMedia)))
                        LabelRetText3.Text = Trim(Str(Automorf1.NumeroLinfocitiMisuratiGlobaliManual))
                        LabelRetText4.Text = LocstringaAreaMedia
                    Else
                        LabelRetText3.Text = "0"
                        LabelRetText4.Text = ""
                    End If
                Else
                    GroupBoxRettangoli.Visible = False
                End If
        End Select
        ' The band flags are recomputed after every label refresh, for all analysis types.
        System.Windows.Forms.Application.DoEvents()
        RicercaAutomaticaAreaOttimale(Automorf1.FlagAnalysisType)
        ColoraLabelRicercaAutomaticaAreaOttimale()
    End Sub

    ''' <summary>
    ''' Reads a new area signal threshold through MyInputBox. An empty answer cancels, and values
    ''' outside greater than 0 up to 3 are refused with a beep.
    ''' </summary>
    Private Sub MenuItem45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem45.Click
        Automorf1.MIBLabel = "Area control signal (green range = -/+ 0.1 - 3 " & Automorf1.MicronChar & Automorf1.PotenzaChar & "; default = -/+ 1 " & Automorf1.MicronChar & Automorf1.PotenzaChar & ")"
        Automorf1.MIBDefValue = Str(Automorf1.SogliaSegnalazioneColorataAreaOttimale)
        Dim f As MyInputBox = New MyInputBox
        f.ShowDialog()
        Automorf1.At = Automorf1.MIBOutputValue
        If Automorf1.At = "" Then Exit Sub
        ' MyVal converts the text before each bound check, so non-numeric text is tested as
        ' whatever MyVal returns for it.
        If Automorf1.MyVal(Automorf1.At) <= 0.0# Then
            Beep()
            Exit Sub
        End If
        If Automorf1.MyVal(Automorf1.At) > 3.0# Then
            Beep()
            Exit Sub
        End If
        ' The value is stored, the bands and label colour are recomputed, and only then is setup
        ' saved.
        Automorf1.SogliaSegnalazioneColorataAreaOttimale = Automorf1.MyVal(Automorf1.At)
        Call RicercaAutomaticaAreaOttimale(Automorf1.FlagAnalysisType)
        Call ColoraLabelRicercaAutomaticaAreaOttimale()
        Automorf1.SalvaSetup()
    End Sub

    ''' <summary>
    ''' Puts the page and global mean areas into bands 0 to 4 around the reference area, written to
    ''' FlagAutoOutOfRangeLocal and FlagAutoOutOfRangeGlobal.
    ''' </summary>
    Private Sub RicercaAutomaticaAreaOttimale(ByVal AnalysisTypeLoc As Integer)
        Dim J As Integer
        Dim AreaEffettivaMediaLinfociti, AreaEffettivaMediaLinfocitiGlobale, AreaTeorica, FattoreCorrettivo As Single
        Dim AreaMinloc(4) As Single
        ' With the area check inactive or no cells on the page, the local flag is set to 2 and the
        ' global flag is left unchanged.
        If Automorf1.FlagActiveArea = 0 Then
            Automorf1.FlagAutoOutOfRangeLocal = 2
            Exit Sub
        End If
        If Automorf1.NumeroLinfocitiMisuratiVideataAttiva <= 0 Then
            Automorf1.FlagAutoOutOfRangeLocal = 2
            Exit Sub
        End If
        ' 255 stays in a flag when no band matches, which happens only for a mean below the lowest
        ' threshold of 0.
        Automorf1.FlagAutoOutOfRangeLocal = 255
        Automorf1.FlagAutoOutOfRangeGlobal = 255
        AreaTeorica = Automorf1.AreaDefaultCelluleAutocount
        ' Type 0 uses the Auto threshold and type 1 the manual one. Area 40, threshold 1 and
        ' widening 2 give thresholds 43, 41, 39, 37 and 0 for bands 4 down to 0. Other types leave
        ' every threshold at 0.
        Select Case AnalysisTypeLoc
            Case 0
                FattoreCorrettivo = Automorf1.SogliaSegnalazioneColorataAreaOttimaleAuto + Automorf1.AmpliamentoRangeGlobal
                AreaMinloc(4) = AreaTeorica + FattoreCorrettivo
                AreaMinloc(3) = AreaTeorica + Automorf1.SogliaSegnalazioneColorataAreaOttimaleAuto
                AreaMinloc(2) = AreaTeorica - Automorf1.SogliaSegnalazioneColorataAreaOttimaleAuto
                AreaMinloc(1) = AreaTeorica - FattoreCorrettivo
                AreaMinloc(0) = 0
            Case 1
                FattoreCorrettivo = Automorf1.SogliaSegnalazioneColorataAreaOttimale + Automorf1.AmpliamentoRangeGlobal
                AreaMinloc(4) = AreaTeorica + FattoreCorrettivo
                AreaMinloc(3) = AreaTeorica + Automorf1.SogliaSegnalazioneColorataAreaOttimale
                AreaMinloc(2) = AreaTeorica - Automorf1.SogliaSegnalazioneColorataAreaOttimale
                AreaMinloc(1) = AreaTeorica - FattoreCorrettivo
                AreaMinloc(0) = 0
        End Select
        ' The local count was checked above, so this division always has a positive divisor.
        AreaEffettivaMediaLinfociti = Automorf1.AreaLinfocitariaTotaleVideataAttiva / Automorf1.NumeroLinfocitiMisuratiVideataAttiva
        ' The scan goes from the highest threshold down and takes the first one met. With the
        ' thresholds 43, 41, 39, 37, 0, a mean of 41.5 gives band 3, 38 gives band 1 and 44 gives
        ' band 4.
        For J = 4 To 0 Step -1
            If AreaEffettivaMediaLinfociti >= AreaMinloc(J) Then
                Automorf1.FlagAutoOutOfRangeLocal = J
                Exit For
            End If
        Next
        ' The global band uses the Auto totals for type 0 and the Manual totals otherwise.
        If AnalysisTypeLoc = 0 Then
            AreaEffettivaMediaLinfocitiGlobale = Automorf1.AreaLinfocitariaTotaleGlobaleAuto / Automorf1.NumeroLinfocitiMisuratiGlobaliAuto
        Else
            AreaEffettivaMediaLinfocitiGlobale = Automorf1.AreaLinfocitariaTotaleGlobaleManual / Automorf1.NumeroLinfocitiMisuratiGlobaliManual
        End If
        ' The global mean is classified against the same thresholds and in the same way as the
        ' page mean.
        For J = 4 To 0 Step -1
            If AreaEffettivaMediaLinfocitiGlobale >= AreaMinloc(J) Then
                Automorf1.FlagAutoOutOfRangeGlobal = J
                Exit For
            End If
        Next
    End Sub

End Class
