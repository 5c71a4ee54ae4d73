' Loads the per-image settings used by automatic cell counting and handles the tuning and
' mask-review actions of the counting window. OttieniNomiFileContatoreAutomaticoAutocount reads
' the image name, downsize percentage and image data file for the active case and page. It then
' checks the file name against the configured antibody, site and magnification labels and the
' bitmap's pixel format, and sets the expected cell-area window. The chromogen menu handlers load
' preset colour thresholds, save them, rebuild the image data and recount. The OK and Close
' buttons then run the review loop over the magnified selections. Option Compare Text makes every
' string comparison and InStr search here case-insensitive.
Option Compare Text

Imports System.Drawing.Imaging
Imports System.IO

Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

#Region " Dichiarazioni "

#End Region
#Region " Webform Designer Generated Code "

    ''' <summary>
    ''' Must run before counting, because it sets the shared globals that later counting reads: the
    ''' image name, downsize, image data file name and the AutoLymphocyteRange bounds. Any label
    ''' mismatch or invalid pixel format shows a message and ends the whole program.
    ''' </summary>
    Public Sub OttieniNomiFileContatoreAutomaticoAutocount()

        ' All three lookups use the same case and page indexes, so the image, its downsize factor
        ' and its image data file always belong together.
        NomeImmagineContatoreAutomatico = NomeFileSequenzaDiElaborazione(NumeroCasoInEsame, NumeroPaginaAttiva)
        PercentualeDownsizeGlobal = ArrayPercentualeDownsize(NumeroCasoInEsame, NumeroPaginaAttiva)
        NomeFileImageData = NomeFileImageDataContatoreAutomatico(NumeroCasoInEsame, NumeroPaginaAttiva)

        ' The read counter restarts only when the image data file changes, so the existence check
        ' below runs once per file rather than on every call.
        If NomeFileImageData <> NomeFileImageDataPrecedente Then
            ContaNumeroLettureFileImageData = 0
            FlagSiTrattaDelPrimoPassaggio = False
        End If

        ContaNumeroLettureFileImageData += 1
        If ContaNumeroLettureFileImageData = 1 Then
            ' FlagSiTrattaDelPrimoPassaggio is set only on the first read, and only when
            ' VerificaPresenzaFileImageData reports False.
            If Not VerificaPresenzaFileImageData() Then
                FlagSiTrattaDelPrimoPassaggio = True
            End If
        End If

        ' Remembering the name lets the next call tell a new file from a repeated read of the same
        ' one.
        NomeFileImageDataPrecedente = NomeFileImageData

        Dim MsgDummy, MsgDummy2, MsgDummy3 As String, VettoreLength As Integer

        Dim NomeFileAreaLinfocitariaSenzaExt As String
        Dim NomeFileSenzaPath As String = UCase(OttieniNomeFile(NomeImmagineContatoreAutomatico))
        If FlagTestImageFile Then
            ' When FlagTestImageFile is set, only the default area is applied. The label checks
            ' and the range bounds below are skipped, so AutoLymphocyteRangeMin and Max keep their
            ' previous values.
            AreaDefaultCelluleAutocount = AreaDefaultCellule
        Else
            'Se viene processata un immagine test, l'area dei 
            'linfociti viene settata a quella di default

            VettoreLength = Len(NomeFileSenzaPath) - 3
            ' Cutting the last three characters removes a three-letter extension but keeps the
            ' dot. For example, "SLIDE1.BMP" (10 characters) becomes "SLIDE1.", and
            ' Ext2GlobalString is then appended to it.
            NomeFileAreaLinfocitariaSenzaExt = MyLeft(NomeFileSenzaPath, VettoreLength)
            NomeFileAreaLinfocitaria = PathFilesImmagini + "\" + NomeFileAreaLinfocitariaSenzaExt + Ext2GlobalString

            ' The rectangles are cleared first so areas from a previous image never mix with the
            ' ones loaded for this file.
            SvuotaRidimensionaRettangoli()
            ' The area file is read only once the original image width is known. A width of zero
            ' skips loading.
            If LarghezzaImmagineOriginale <> 0 Then
                Dim RispostaInt As Byte
                RispostaInt = CaricaFileAreeLinfocitarie(FlagAnalysisType)
            End If

            Dim IDAnticorpo As Byte = NumeroAnticorpoNelNomeDelFile(NomeFileSenzaPath)

            ' A zero ID means no configured antibody label was found in the file name.
            If IDAnticorpo <> 0 Then
                MsgDummy = Trim(UCase(Antibody(IDAnticorpo)))
                Label21.Text = MsgDummy
            Else
                Beep()
                MsgDummy = "WARNING: MISMATCH BETWEEN SETUP ANTIBODY LABELS AND ANTIBODY LABELS OF FILES"
                MsgDummy2 = "CHECK " + ApreComando + "Start " + Freccia + " #1 Set folders and labels" + ChiudeComando _
                + ".  YOU NEED TO RESTART " + ProgramGlobalString + "."
                MsgFormMessage = MsgDummy + vbLf + vbLf + MsgDummy2
                ButtonsFormMessage = 129
                ApriFormMessage(1)

                End

            End If


            Dim x2 As Integer, y As Byte
            ' Checks the four site labels in order and keeps the first non-empty one that appears
            ' anywhere in the file name. Because InStr matches substrings, an earlier label
            ' contained inside a later one wins.
            For x2 = 1 To 4
                MsgDummy = Trim(UCase(GlobalSiteString(x2)))
                If MsgDummy <> "" Then
                    If InStr(NomeFileSenzaPath, MsgDummy) Then
                        y = x2
                        Exit For
                    End If
                End If
            Next
            ' y stays zero when no label matched, so the Else branch is the mismatch case.
            If y Then
                MsgDummy = Trim(UCase(GlobalSiteString(y)))
                Label19.Text = MsgDummy
            Else
                Beep()
                MsgDummy = "WARNING: MISMATCH BETWEEN SETUP SITE LABELS AND SITE LABELS OF FILES"
                MsgDummy2 = "CHECK " + ApreComando + "Start " + Freccia + " #1 Set folders and labels" + ChiudeComando _
                + ".  YOU NEED TO RESTART " + ProgramGlobalString + "."
                MsgFormMessage = MsgDummy + vbLf + vbLf + MsgDummy2
                ButtonsFormMessage = 129
                ApriFormMessage(1)

                End

            End If

            ' y is reset so the magnification search does not inherit the site index.
            y = 0
            ' Same first-match substring search as for sites, over six magnification labels. The
            ' label found must also equal the active magnification text, otherwise the program
            ' stops.
            For x2 = 1 To 6
                MsgDummy = Trim(UCase(Magnification(x2)))
                If MsgDummy <> "" Then
                    If InStr(NomeFileSenzaPath, MsgDummy) Then
                        y = x2
                        Exit For
                    End If
                End If
            Next
            If y Then
                MsgDummy = Trim(UCase(Magnification(y)))
                If UCase(TextIngrandimento) <> MsgDummy Then
                    Beep()
                    MsgDummy = "WARNING: MISMATCH BETWEEN ACTIVE MAGNIFICATION AND MAGNIFICATION LABEL OF FILE"
                    MsgDummy2 = "CHECK " + ApreComando + "Start " + Freccia + " #1 Set folders and labels" + ChiudeComando _
                    + ".  YOU NEED TO RESTART " + ProgramGlobalString + "."
                    MsgFormMessage = MsgDummy + vbLf + vbLf + MsgDummy2
                    ButtonsFormMessage = 129
                    ApriFormMessage(1)

                    End
                End If
            Else
                Beep()
                MsgDummy = "WARNING: MISMATCH BETWEEN ACTIVE MAGNIFICATION AND MAGNIFICATION LABEL OF FILE"
                MsgDummy2 = "CHECK " + ApreComando + "Start " + Freccia + " #1 Set folders and labels" + ChiudeComando _
                + ".  YOU NEED TO RESTART " + ProgramGlobalString + "."
                MsgFormMessage = MsgDummy + vbLf + vbLf + MsgDummy2
                ButtonsFormMessage = 129
                ApriFormMessage(1)

                End
            End If


            ' Only the listed codes stop the program. Every other listed code is accepted without
            ' further action, and an unlisted code also falls through and continues.
            Dim Risposta As Byte = CheckPixelFormatBitmapGlobal(NomeImmagineContatoreAutomatico)

            Select Case Risposta
                Case 1, 2, 5, 15, 255
                    MsgFormMessage = "WARNING: INVALID INPUT FILE FORMAT"
                    ButtonsFormMessage = 129
                    ApriFormMessage(1)

                    End
                Case 3, 4, 6, 7, 8
                Case 9
                Case 10
                Case 11
                Case 12
                Case 13
                Case 14
            End Select

            ' The area starts from the global default. It is replaced by the antibody's mean cell
            ' area when the ID is non-zero, which always holds here because a zero ID already
            ' ended the program.
            AreaDefaultCelluleAutocount = AreaDefaultCellule
            Dim IDAnticorpoUltimaSelezione As Integer = NumeroAnticorpoNelNomeDelFile(NomeFileSenzaPath)
            If IDAnticorpoUltimaSelezione Then
                AreaDefaultCelluleAutocount = CellMeanArea(IDAnticorpoUltimaSelezione)
            End If

            Dim MediaAreaLinfocitiByFile As Single
            ' A selection above 1 asks for a per-file reference lymphocyte area, which overrides
            ' the antibody mean when it is non-zero.
            If FlagReferenceLymphocyteAreaSelection > 1 Then
                MediaAreaLinfocitiByFile = OttieniAreaLinfocitaDiRiferimento(NomeImmagineContatoreAutomatico)
                ' A zero area stops batch runs. Outside batch mode, a zero area is ignored and the
                ' antibody mean stays in use.
                If MediaAreaLinfocitiByFile = 0 And FlagElaborazioneBatch Then
                    MsgDummy = "WARNING: LYMPHOCYTE AREA DATA ARE INCOMPLETE FOR THE CHOOSEN ANALYSIS"
                    MsgDummy2 = "YOU MUST COMPLETE LYMPHOCYTE AREA FILES OR SET ANOTHER TYPE OF ANALISYS"
                    MsgDummy3 = "YOU NEED TO RESTART " + ProgramGlobalString
                    MsgFormMessage = MsgDummy + vbLf + vbLf + MsgDummy2 + vbLf + vbLf + MsgDummy3
                    ButtonsFormMessage = 129
                    ApriFormMessage(1)

                    End
                End If

                If MediaAreaLinfocitiByFile Then
                    AreaDefaultCelluleAutocount = MediaAreaLinfocitiByFile
                End If
            End If

            ' The accepted cell-area window is centred on the chosen area. For example, an area of
            ' 50 with AreaAutoFixedRange 20 gives a range from 30 to 70.
            AutoLymphocyteRangeMin = AreaDefaultCelluleAutocount - AreaAutoFixedRange
            AutoLymphocyteRangeMax = AreaDefaultCelluleAutocount + AreaAutoFixedRange
        End If

    End Sub
#End Region


    ''' <summary>
    ''' Loads the saved image data if it exists, otherwise the setup. It then shows the
    ''' colour-tuning dialog, repeating as long as the dialog returns 2.
    ''' </summary>
    Private Sub MenuTuneSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTuneSettings.Click

        If FileExists(NomeFileImageData) Then
            LoadImageData(1)
        Else
            'Prima di creare il Setup, va creato l'ImageData
            CaricaSetup()

        End If

        Dim FormAutocount As Form
Start:
        FormAutocount = New FormSceltaModificaColoriMini
        FormAutocount.ShowDialog()
        FormAutocount.Dispose()

        ' Exit value 0 leaves without saving or recounting anything.
        If FlagUscitaFormSceltaModificaColoriMini = 0 Then
            Exit Sub
        End If

        ImmagineFormAutoCount.Image = InvertBitmap

        ' Saves the image data and setup before copying RGBSumBasic into the cut-off, so the
        ' recount uses the values just stored.
        SaveImageData(1)
        SalvaSetup()
        CutOffRGBSum = RGBSumBasic
        ConteggiaAreeTrovate(0)

        ' Exit value 2 applies the changes and reopens the dialog, so the user can tune again
        ' against the updated count.
        If FlagUscitaFormSceltaModificaColoriMini = 2 Then
            GoTo Start
        End If

    End Sub

    Private Sub MenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemHue.Click
        ' The histogram type is set before the shared histogram routine runs. The three menu
        ' handlers differ only in this value.
        DisplayHistogramType = 1

        ' The main form is hidden while the histogram routine runs and shown again as soon as that
        ' routine returns.
        Me.Visible = False

        RicavaIstogrammaRGBPixelPositivi(ContaPixelPositivi)


        Me.Visible = True

    End Sub

    Private Sub MenuItem55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSaturation.Click
        DisplayHistogramType = 2

        Me.Visible = False

        RicavaIstogrammaRGBPixelPositivi(ContaPixelPositivi)


        Me.Visible = True


    End Sub

    Private Sub MenuItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemLightness.Click

        DisplayHistogramType = 3

        Me.Visible = False

        RicavaIstogrammaRGBPixelPositivi(ContaPixelPositivi)

        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Switches to chromogen 0 and the preset values ending in DefaultA. The three menu items act
    ''' as a radio group, so only the chosen item stays checked.
    ''' </summary>
    Private Sub MenuItem46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem46.Click

        FlagCromogeno = 0
        SettaColoreLinfocitiImmagineTest()

        MenuItem46.Checked = True
        MenuItem47.Checked = False
        MenuItem48.Checked = False

        ' The preset thresholds go into both the Setup and the Basic values, so SalvaSetup below
        ' stores the new chromogen.
        HueMinSetup = HueMinBrownDefaultA
        HueMaxSetup = HueMaxBrownDefaultA
        SatMinSetup = SatMinBrownDefaultA
        SatMaxSetup = SatMaxBrownDefaultA
        LitMinSetup = LitMinBrownDefaultA
        LitMaxSetup = LitMaxBrownDefaultA
        RGBSumBasic = RGBSumBrownDefaultA

        LightnessMaxBasic = LitMaxBrownDefaultA
        HueMinBasic = HueMinBrownDefaultA
        HueMaxBasic = HueMaxBrownDefaultA
        SaturationMaxBasic = SatMaxBrownDefaultA

        SalvaSetup()

        ' From here the sequence matches the other two chromogen handlers. The bitmap is read
        ' again, the original matrices are stored, the setup is reloaded and AutoBianco runs
        ' before the Basic values are refreshed from Setup.
        OnlyKill(1, NomeFileImageData)

        ReadBMPFormAutoCount()

        SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)

        CaricaSetup()

        AutoBianco()

        ' These values are copied from Setup after CaricaSetup and AutoBianco, so the image data
        ' saved next reflects the reloaded setup rather than only the preset.
        LightnessMaxBasic = LitMaxSetup
        HueMinBasic = HueMinSetup
        HueMaxBasic = HueMaxSetup
        SaturationMaxBasic = SatMaxSetup
        RGBSumBasic = CutOffRGBSum
        SaveImageData(0)
        SaveImageData(1)
        ' FlagAnalysisType is reset to 0 whenever the chromogen changes.
        FlagAnalysisType = 0

        ImmagineFormAutoCount.Image = InvertBitmap

        SaveImageData(1)
        SalvaSetup()
        ' Copies the Basic RGB sum back into the cut-off and recounts, so the displayed count uses
        ' the new chromogen.
        CutOffRGBSum = RGBSumBasic
        ConteggiaAreeTrovate(0)

    End Sub

    ''' <summary>
    ''' Chromogen 2 uses the BrownNewA presets for Setup, while the hue and saturation Basic values
    ''' come from the DefaultA presets until they are overwritten from Setup further down.
    ''' </summary>
    Private Sub MenuItem47_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem47.Click

        FlagCromogeno = 2
        SettaColoreLinfocitiImmagineTest()
        MenuItem46.Checked = False
        MenuItem47.Checked = True
        MenuItem48.Checked = False

        HueMinSetup = HueMinBrownNewA
        HueMaxSetup = HueMaxBrownNewA
        SatMinSetup = SatMinBrownNewA
        SatMaxSetup = SatMaxBrownNewA
        LitMinSetup = LitMinBrownNewA
        LitMaxSetup = LitMaxBrownNewA
        RGBSumBasic = RGBSumBrownNewA

        LightnessMaxBasic = LitMaxBrownNewA
        HueMinBasic = HueMinBrownDefaultA
        HueMaxBasic = HueMaxBrownDefaultA
        SaturationMaxBasic = SatMaxBrownDefaultA

        SalvaSetup()

        OnlyKill(1, NomeFileImageData)

        ReadBMPFormAutoCount()

        SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)

        CaricaSetup()

        AutoBianco()

        LightnessMaxBasic = LitMaxSetup
        HueMinBasic = HueMinSetup
        HueMaxBasic = HueMaxSetup
        SaturationMaxBasic = SatMaxSetup
        RGBSumBasic = CutOffRGBSum
        SaveImageData(0)
        SaveImageData(1)
        FlagAnalysisType = 0

        ImmagineFormAutoCount.Image = InvertBitmap

        SaveImageData(1)
        SalvaSetup()

        CutOffRGBSum = RGBSumBasic
        ConteggiaAreeTrovate(0)

    End Sub

    ''' <summary>
    ''' Chromogen 1 uses the RedA presets for both the Setup and the Basic values, then follows the
    ''' same rebuild and recount steps.
    ''' </summary>
    Private Sub MenuItem48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem48.Click

        FlagCromogeno = 1
        SettaColoreLinfocitiImmagineTest()
        MenuItem46.Checked = False
        MenuItem47.Checked = False
        MenuItem48.Checked = True

        HueMinSetup = HueMinRedA
        HueMaxSetup = HueMaxRedA
        SatMinSetup = SatMinRedA
        SatMaxSetup = SatMaxRedA
        LitMinSetup = LitMinRedA
        LitMaxSetup = LitMaxRedA
        RGBSumBasic = RGBSumRedA

        LightnessMaxBasic = LitMaxRedA
        HueMinBasic = HueMinRedA
        HueMaxBasic = HueMaxRedA
        SaturationMaxBasic = SatMaxRedA

        SalvaSetup()

        OnlyKill(1, NomeFileImageData)

        ReadBMPFormAutoCount()

        SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)

        CaricaSetup()

        AutoBianco()

        LightnessMaxBasic = LitMaxSetup
        HueMinBasic = HueMinSetup
        HueMaxBasic = HueMaxSetup
        SaturationMaxBasic = SatMaxSetup
        RGBSumBasic = CutOffRGBSum
        SaveImageData(0)
        SaveImageData(1)
        FlagAnalysisType = 0

        ImmagineFormAutoCount.Image = InvertBitmap

        SaveImageData(1)
        SalvaSetup()
        CutOffRGBSum = RGBSumBasic
        ConteggiaAreeTrovate(0)

    End Sub

    Private Sub MenuHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHistory.Click
        ' TipoFormHistory is set before the history form is created so that form can read which
        ' view to open. The main window is hidden while the dialog is shown.
        TipoFormHistory = 1
        Dim FormAutoCount As Form
        FormAutoCount = New FormHistory

        Me.Visible = False
        FormAutoCount.ShowDialog()
        Me.Visible = True

    End Sub

#Region "Tuning Masking"

    ''' <summary>
    ''' Clicking the tuning group box or any of its labels opens the same colour mask range change.
    ''' </summary>
    Private Sub GroupBoxTuning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBoxTuning.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label26.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label27.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label25.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click
        ChangeColorMaskRange()
    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click
        ChangeColorMaskRange()
    End Sub

    ''' <summary>
    ''' The tuning box follows the menu check mark, but it is forced hidden whenever Label12 is
    ''' hidden, whatever the menu state.
    ''' </summary>
    Private Sub VerificaDisplayGroupBoxTuning()

        Select Case MenuItemShowTuningAutoCount.Checked
            Case False
                GroupBoxTuning.Visible = False
            Case True
                GroupBoxTuning.Visible = True


        End Select

        If Not Label12.Visible Then
            GroupBoxTuning.Visible = False
        End If

    End Sub

#End Region

    Private Sub ButtonCloseWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCloseWindow.Click

        ' During an active review, the user is asked to confirm. A response of 2 keeps the review
        ' open and leaves the magnification windows as they are.
        If FlagActiveReview = True Then
            MsgFormMessage = "DO YOU WANT TO STOP MASK REVIEW?"
            ButtonsFormMessage = 11
            ApriFormMessage(1)

            If ResponseFormMessage = 2 Then
                Exit Sub
            End If
        End If

        ' DoEvents lets the closed magnification windows repaint away before the handler returns.
        ChiudiFinestreIngrandimento()
        Application.DoEvents()

    End Sub

    Private Sub ButtonOKWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOKWindow.Click

        Dim MaskUndo As Byte
        ' With at least one selection, the changes are saved, the image data is updated and the
        ' areas are recounted before asking whether the mask is correct. With no selections, the
        ' undo choice runs and the windows close.
        If NumeroSelezioniFormIngrandimento > 0 Then
            ' The buttons are hidden while the question is open so the review cannot be confirmed
            ' or closed twice.
            ButtonCloseWindow.Visible = False
            ButtonOKWindow.Visible = False

            SaveImageData(1)

            UpdateImageDataWinimage(1)

            ' ColorAttivo is set to 1 before counting, so ConteggiaAreeTrovate works on that
            ' colour.
            ColorAttivo = 1
            ConteggiaAreeTrovate(0)

            AltPress = False
            ManagementBitmapIngrandimento(AltPress)
            SettaBitmapIngrandimento()

            IngrandimentoBase.Visible = True

            MsgFormMessage = "IS MASK SELECTION OK?"
            ButtonsFormMessage = 12
            ApriFormMessage(1)
            ChiudiFinestreIngrandimento()
            Application.DoEvents()

            ' Response 1 accepts the mask, and response 2 runs the undo choice and cancels the
            ' colour selections. Both end the review. Response 3 keeps the review going and
            ' reopens the magnifier.
            Select Case ResponseFormMessage
                Case 1
                    IngrandimentoOn = False
                    FlagActiveReview = False
                    Exit Sub
                Case 2
                    MaskUndo = ScegliMaskUndo()
                    IngrandimentoOn = False
                    FlagActiveReview = False

                    AnnullaSelezioniColore()
                    Exit Sub
                Case 3
                    FlagActiveReview = True
                    ' The current selection count is saved so a later pass of the review can
                    ' compare against it.
                    MemoriaNumeroSelezioniFormIngrandimento = NumeroSelezioniFormIngrandimento
                    IngrandimentoBase.Visible = False

                    TextButtonClose = "Review in progress"
                    ButtonCloseWindow.Visible = True
                    ButtonOKWindow.Visible = True

                    ' Reopens the magnified view at the last stored screen point, with both
                    ' buttons shown again for the next pass.
                    IngrandisciPorzioneSchermo(PrivateX, PrivateY)
                    Exit Sub

            End Select

        Else
            MaskUndo = ScegliMaskUndo()
            IngrandimentoOn = False
            FlagActiveReview = False
            ChiudiFinestreIngrandimento()
            Application.DoEvents()
            Exit Sub

        End If

    End Sub

End Class
