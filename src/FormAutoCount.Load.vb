' Prepares FormAutoCount when it loads. The Load handler places every panel control at fixed pixel
' coordinates, checks that the active magnification matches the image, and reallocates the shared
' arrays and pixel matrices. It then loads setup and image data, sets menu check marks from global
' settings, and either readies the image for interactive work or runs the batch analysis.
' DefInstance hands out one shared form and recreates it after disposal. Almost all state read and
' written here is declared outside this file, so call order matters: sizes are set before group
' boxes are repositioned, matrices are reallocated before the image is read, and the wait form
' stays open until image data is loaded. Any runtime error, or CheckFileImageData returning 5,
' ends the whole application.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Public Class FormAutoCount
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	''' <summary>
	''' Returns the cached form, building a new one when none exists or the previous one was
	''' disposed. m_InitializingDefInstance is True only while the constructor runs. The setter
	''' replaces the cache directly, so assigning Nothing makes the next Get build a fresh form.
	''' </summary>
	Public Shared Property DefInstance() As FormAutoCount
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New FormAutoCount()
				m_InitializingDefInstance = False
			End If
			' Assigning to the property name sets the Get result, as a VB return value.
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As FormAutoCount)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
#If CODE_ANALYSIS Then
	    ''' <summary>
	    ''' The suppression attribute is attached to the Load handler only when the CODE_ANALYSIS
	    ''' compilation constant is defined.
	    ''' </summary>
	    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> _
#End If
    Private Sub FormAutoCount_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim FormWaiting As System.Windows.Forms.Form

        ' From here on, any runtime error jumps to label1. That handler closes the wait form,
        ' reports the error and terminates the application rather than returning to the caller.
        On Error GoTo label1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Paired with ResumeLayout near the end, so the hundreds of size and position assignments
        ' below do not each trigger a layout pass.
        Me.SuspendLayout()
        System.Windows.Forms.Application.DoEvents()
        ' With exactly one selected file there is no next case to move to, so that menu entry is
        ' hidden.
        If ContaFileSelezionati = 1 Then
            MenuItemNextCase.Visible = False
        End If
        FormWaiting = New FormAttendereNew

        ' TipoFormAttendere is assigned before the wait form is shown. DoEvents lets the form
        ' paint before the long setup work starts.
        TipoFormAttendere = 2 : FormWaiting.Show() : System.Windows.Forms.Application.DoEvents()

        DisableX(Me)
        MemoriaAreaLinfocitariaTotaleVideataAttiva = 0
        ' TopLabels and TopTexts are the base offsets for stacked caption/value pairs further
        ' down, each pair about 39 pixels below the previous one. For example, Label18 gets 191+39
        ' = 230 and Label19 gets 211+39 = 250. Both are reassigned later for the rectangle rows.
        TopLabels = 191
        TopTexts = 211
        WidthFrames = 109
        WidthGroupBox = 100
        WidthAll = 94
        LeftAll = 3
        ' The second column starts halfway across the first: 3 + 94/2 = 50. Half-width controls
        ' there use 94/2 = 47, so they end at 97, the same right edge as full-width controls.
        OtherLeft = LeftAll + (WidthAll / 2)
        WidthAll = 94
        HeightAllLabels = 17
        HeightAllTexts = 20
        HeightSmallCommands = 21
        HeightMediumCommands = 24
        HeightBigCommands = 38
        FrameLabels.Width = WidthFrames
        FrameComandi.Width = WidthFrames
        FrameColor.Width = WidthGroupBox
        FrameBianco.Width = WidthGroupBox
        GroupBoxNumeroArea.Width = WidthGroupBox
        GroupBoxTuning.Width = WidthGroupBox
        GroupBoxRettangoli.Width = WidthGroupBox
        GroupBoxBackFordward.Width = WidthGroupBox
        GroupBoxAOI.Width = WidthGroupBox
        GroupBoxGLHelp.Width = WidthGroupBox
        GroupBoxMaskDisplay.Width = WidthGroupBox
        FrameBianco.Height = 140
        GroupBoxNumeroArea.Height = 400
        GroupBoxTuning.Height = 126
        GroupBoxRettangoli.Height = 178
        GroupBoxBackFordward.Height = 134
        GroupBoxAOI.Height = 68
        GroupBoxGLHelp.Height = 88
        GroupBoxMaskDisplay.Height = 64
        LabelAnalisiAttiva.Top = 8
        LabelAnalisiAttiva.Left = LeftAll
        LabelAnalisiAttiva.Width = WidthAll
        LabelAnalisiAttiva.Height = HeightAllLabels
        CommandBack.Top = 26
        CommandBack.Left = LeftAll
        CommandBack.Width = WidthAll
        CommandBack.Height = HeightBigCommands
        CommandFordward.Top = 65
        CommandFordward.Left = LeftAll
        CommandFordward.Width = WidthAll
        CommandFordward.Height = HeightBigCommands
        ButtonAreaWindows.Top = 104
        ButtonAreaWindows.Left = LeftAll
        ButtonAreaWindows.Width = WidthAll
        ButtonAreaWindows.Height = HeightMediumCommands


        ' Only values 1 and 2 restyle the area button with the light or dark colour pair. Any
        ' other value leaves its existing colours. FromOle converts the stored OLE colour
        ' integers.
        Select Case FlagIlluminazione
            Case 1
                ButtonAreaWindows.BackColor = System.Drawing.ColorTranslator.FromOle(BackFormLight2)
                ButtonAreaWindows.ForeColor = System.Drawing.ColorTranslator.FromOle(ForeColorLight2)
            Case 2
                ButtonAreaWindows.BackColor = System.Drawing.ColorTranslator.FromOle(BackFormDark2)
                ButtonAreaWindows.ForeColor = System.Drawing.ColorTranslator.FromOle(ForeColorDark2)
        End Select

        NumericUpDown1.Left = LeftAll
        NumericUpDown1.Width = WidthAll

        ButtonSwitchAutoManual.Left = LeftAll
        ButtonLoadManualMask.Left = LeftAll
        Button11.Left = LeftAll
        Button1.Left = LeftAll
        Command4.Left = LeftAll
        Button4.Left = LeftAll
        Button14.Left = LeftAll

        ButtonSwitchAutoManual.Top = 17
        ButtonLoadManualMask.Top = 56
        Button11.Top = 81
        Button1.Top = 106
        Command4.Top = 132
        Button4.Top = 157
        Button14.Top = 182

        ButtonLoadManualMask.Width = WidthAll
        Button11.Width = WidthAll
        Button1.Width = WidthAll
        Command4.Width = WidthAll
        Button4.Width = WidthAll
        Button14.Width = WidthAll
        ButtonSwitchAutoManual.Width = WidthAll

        ButtonLoadManualMask.Height = HeightMediumCommands
        Button11.Height = HeightMediumCommands
        Button1.Height = HeightMediumCommands
        Command4.Height = HeightMediumCommands
        Button4.Height = HeightMediumCommands
        Button14.Height = HeightMediumCommands
        ButtonSwitchAutoManual.Height = HeightBigCommands

        ' Buttons inside each group box share the left edge and width and are stacked about 24–25
        ' pixels apart.
        Button17.Top = 15
        Button18.Top = 39
        Button3.Top = 63
        Button13.Top = 87
        Button12.Top = 112

        Button17.Left = LeftAll
        Button18.Left = LeftAll
        Button3.Left = LeftAll
        Button13.Left = LeftAll
        Button12.Left = LeftAll

        Button17.Height = HeightMediumCommands
        Button18.Height = HeightMediumCommands
        Button3.Height = HeightMediumCommands
        Button13.Height = HeightMediumCommands
        Button12.Height = HeightMediumCommands


        Button17.Width = WidthAll
        Button18.Width = WidthAll
        Button3.Width = WidthAll
        Button13.Width = WidthAll
        Button12.Width = WidthAll

        Button8.Top = 15
        Button9.Top = 40

        Button8.Left = LeftAll
        Button9.Left = LeftAll

        Button8.Height = HeightMediumCommands
        Button9.Height = HeightMediumCommands

        Button8.Width = WidthAll
        Button9.Width = WidthAll

        Button10.Top = 9
        Button10.Left = LeftAll
        Button10.Height = HeightMediumCommands
        Button10.Width = WidthAll

        Button2.Top = 34
        Button2.Left = LeftAll
        Button2.Height = HeightMediumCommands
        ' Button2 spans 3 to 50, leaving the right half of the row for the two arrow buttons.
        Button2.Width = (WidthAll / 2)

        ComandoFrecciaSu.Top = 34
        ComandoFrecciaSu.Left = OtherLeft
        ComandoFrecciaSu.Height = HeightMediumCommands
        ' Left and Width are Integer, so fractional results such as 94/4 = 23.5 are rounded to
        ' even, giving a width of 24.
        ComandoFrecciaSu.Width = WidthAll / 4

        ComandoFrecciaGiù.Top = 34
        ' 50 + 23.5 = 73.5 rounds to 74, so the down arrow starts just after the up arrow, which
        ' ends at 50 + 24.
        ComandoFrecciaGiù.Left = OtherLeft + (WidthAll / 4)
        ComandoFrecciaGiù.Height = HeightMediumCommands
        ComandoFrecciaGiù.Width = WidthAll / 4

        Command6.Top = 60
        Command6.Left = LeftAll
        Command6.Height = HeightMediumCommands
        Command6.Width = WidthAll

        ' Each caption label (Top 14, 63, 106, 150) has its value label 17–19 pixels below it.
        _Label1_0.Top = 14
        _Label1_0.Left = LeftAll
        _Label1_0.Height = HeightAllLabels
        _Label1_0.Width = WidthAll
        _Label1_1.Top = 31
        _Label1_1.Left = LeftAll
        _Label1_1.Height = 25
        _Label1_1.Width = WidthAll

        _Label2_0.Top = 63
        _Label2_0.Left = LeftAll
        _Label2_0.Height = HeightAllLabels
        _Label2_0.Width = WidthAll
        _Label2_1.Top = 80
        _Label2_1.Left = LeftAll
        _Label2_1.Height = 20
        _Label2_1.Width = WidthAll

        Label1.Top = 106
        Label1.Left = LeftAll
        Label1.Height = HeightAllLabels
        Label1.Width = WidthAll
        Label2.Top = 123
        Label2.Left = LeftAll
        Label2.Height = 20
        Label2.Width = WidthAll

        Label6.Top = 150
        Label6.Left = LeftAll
        Label6.Height = HeightAllLabels
        Label6.Width = WidthAll
        Label5.Top = 169
        Label5.Left = LeftAll
        Label5.Height = 20
        Label5.Width = WidthAll

        Label20.Top = TopLabels
        Label20.Left = LeftAll
        Label20.Width = WidthAll
        Label20.Height = HeightAllLabels
        Label21.Top = TopTexts
        Label21.Left = LeftAll
        Label21.Width = WidthAll
        Label21.Height = HeightAllTexts

        Label18.Top = TopLabels + 39
        Label18.Left = LeftAll
        Label18.Width = WidthAll
        Label18.Height = HeightAllLabels
        Label19.Top = TopTexts + 39
        Label19.Left = LeftAll
        Label19.Width = WidthAll
        Label19.Height = HeightAllTexts

        Label7.Top = TopLabels + 78
        Label7.Left = LeftAll
        Label7.Width = WidthAll
        Label7.Height = HeightAllLabels
        Label8.Top = TopTexts + 78
        Label8.Left = LeftAll
        Label8.Width = WidthAll
        Label8.Height = HeightAllTexts

        Label3.Top = TopLabels + 117
        Label3.Left = LeftAll
        Label3.Width = WidthAll
        Label3.Height = HeightAllLabels
        Label4.Top = TopTexts + 116
        Label4.Left = LeftAll
        Label4.Width = WidthAll
        Label4.Height = HeightAllTexts

        Label14.Top = TopLabels + 157
        Label14.Left = LeftAll
        Label14.Width = WidthAll
        Label14.Height = HeightAllLabels
        Label16.Top = TopTexts + 156
        Label16.Left = LeftAll
        Label16.Width = WidthAll
        Label16.Height = HeightAllTexts

        ' Label14 and Label16 are positioned like the others but start hidden.
        Label14.Visible = False
        Label16.Visible = False

        Label11.Left = LeftAll
        Label11.Top = 14
        Label11.Width = WidthAll
        Label11.Height = 16

        Label12.Left = LeftAll
        Label12.Top = 30
        Label12.Width = WidthAll
        Label12.Height = 18

        Label27.Left = OtherLeft
        Label27.Top = 30
        Label27.Width = WidthAll / 2
        Label27.Height = 18


        Label10.Left = LeftAll
        Label10.Top = 50
        Label10.Width = WidthAll / 2
        Label10.Height = 18

        Label13.Left = OtherLeft
        Label13.Top = 50
        Label13.Width = WidthAll / 2
        Label13.Height = 18

        Label9.Left = LeftAll
        Label9.Top = 67
        Label9.Width = WidthAll / 2
        Label9.Height = 18


        Label15.Left = OtherLeft
        Label15.Top = 67
        Label15.Width = WidthAll / 2
        Label15.Height = 18

        Label22.Left = LeftAll
        Label22.Top = 87
        Label22.Width = WidthAll / 2
        Label22.Height = 18

        Label24.Left = OtherLeft
        Label24.Top = 87
        Label24.Width = WidthAll / 2
        Label24.Height = 18

        Label23.Left = LeftAll
        Label23.Top = 103
        Label23.Width = WidthAll / 2
        Label23.Height = 18

        Label25.Left = OtherLeft
        Label25.Top = 103
        Label25.Width = WidthAll / 2
        Label25.Height = 18


        ' The base offsets are reused for the four rectangle rows inside GroupBoxRettangoli.
        ' Captions land at 17, 54, 93, 132 and values at 34, 71, 110, 149.
        TopLabels = 17
        TopTexts = 34

        LabelRet1.Text = "No. of cells in range"
        LabelRet1.Left = 1
        LabelRet1.Top = TopLabels
        LabelRetText1.Top = TopTexts
        LabelRet2.Top = TopLabels + 37
        LabelRetText2.Top = TopTexts + 37
        LabelRet3.Top = TopLabels + 76
        LabelRetText3.Top = TopTexts + 76
        LabelRet4.Top = TopLabels + 115
        LabelRetText4.Top = TopTexts + 115

        ' Called only after every group box width and height above is set, since those sizes are
        ' what the two routines work from.
        RiposizionaGroupBoxSinistra()
        RiposizionaGroupBoxDestra()

        _Label1_0.Text = ""
        _Label2_0.Text = "Positive cells no."
        Label1.Text = "Ref. Area"
        Label6.Text = "No. per mm" & PotenzaChar
        Label7.Text = "Magnification"
        Label3.Text = "No. of A.O.I."
        Label14.Text = "No. of masks"
        Label11.Text = "Color range"
        Label10.Text = "Tun. A"
        Label13.Text = "Tun. B"
        Label22.Text = "H. min."
        Label24.Text = "H. max."
        GroupBoxMaskDisplay.Text = "Mask display:"
        Label17.Text = "All masks"
        ' NumericUpDown1 and FlagElaborazioneSingolaSoglia both start at 0 on every load.
        NumericUpDown1.Value = 0
        FlagElaborazioneSingolaSoglia = 0
        CommandBack.Text = "BACK"
        CommandFordward.Text = "FORWARD"
        ButtonAreaWindows.Text = "Area window"
        ButtonLoadManualMask.Text = "Load manual mask"
        Button11.Text = "Save mask"
        SettaColoriForm()

        ' The image stays hidden until all setup below is done and is shown again near the end of
        ' this method.
        ImmagineFormAutoCount.Visible = False
        ' The mismatch test runs only when IngrandimentoFileAcquisiti is non-empty and is
        ' case-insensitive (UCase plus Option Compare Text). On mismatch, the form closes before
        ' any array is allocated or image read. Because And does not short-circuit, both sides are
        ' always evaluated.
        If IngrandimentoFileAcquisiti <> "" And UCase(TextIngrandimento) <> UCase(IngrandimentoFileAcquisiti) Then
            ChiudiFormMessage()
            FormWaiting.Close()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgFormMessage = "WARNING: MISMATCH BETWEEN ACTIVE MAGNIFICATION AND MAGNIFICATION OF THE CURRENT IMAGE"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            RipristinaSettaggioAOI()
            Me.Close()
            Exit Sub
        End If

        ' Later steps read the data reset here, so it runs before any image is read.
        SvuotaRidimensionaAOI()
        SpessoreLineaProfili = 3
        ' ReDim without Preserve discards old contents. Each marker array restarts empty with 101
        ' slots (indices 0 to 100).
        ReDim PosizioneXMarker(100)
        ReDim PosizioneYMarker(100)
        ReDim NumeroNucleoMarcato(100)
        ReDim Automorf1.NumeroGlobaleNuclei(Automorf1.NumeroMassimoNuclei)
        RidimensionaAzzeraArrayTotalizzantiAutocount()

        ' HWND_TOPMOST keeps the form above non-topmost windows. SWP_NOMOVE and SWP_NOSIZE make
        ' SetWindowPos ignore the zero position and size arguments.
        SetWindowPos(Me.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)

        ' FlagStretchImage chooses between drawing the image at its own size and stretching it to
        ' fill the picture box.
        If FlagStretchImage = False Then
            ImmagineFormAutoCount.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Else
            ImmagineFormAutoCount.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        End If

        ' These second-column tuning labels are laid out above but start hidden.
        Label12.Visible = False
        Label9.Visible = False
        Label15.Visible = False
        Label23.Visible = False
        Label25.Visible = False
        Label27.Visible = False

        VerificaDisplayGroupBoxTuning()

        ' Initial enable states. Button9 is enabled again further down when AOIs exist.
        Button9.Enabled = False
        Button12.Enabled = False
        Button4.Visible = False
        Button14.Enabled = False
        NumeroPaginaAttiva = NumeroPaginaAttivaGlob
        ' The selected-colour counter is reset together with its three 61-entry channel arrays
        ' (indices 0 to 60).
        MemoriaContaSelezioniColori = 0
        ReDim MemoriaRedColoreSelezionato(60)
        ReDim MemoriaGreenColoreSelezionato(60)
        ReDim MemoriaBlueColoreSelezionato(60)


        ' In batch processing the form is hidden, and its title is not set further down.
        If FlagElaborazioneBatch = True Then Me.Visible = False
        System.Windows.Forms.Application.DoEvents()


        ' Full-auto mode forces analysis type 0 before the labels are refreshed. The type-0
        ' branches below, including the white-balance steps, then always run.
        If FlagElaborazioneFullAuto = True Then

            FlagAnalysisType = 0
            SetLabelsAlCambioTipoAnalisi()

        End If

        OttieniNomiFileContatoreAutomaticoAutocount()

        Dim FlagEsistenzaFileImageData As Boolean

        ' Only runs while the original width is still 0. It opens the image file, records its
        ' width, resizes it by PercentageResize unless that is 100, records the resized width and
        ' disposes the bitmap. Heights are not recorded here.
        If LarghezzaImmagineOriginale = 0 Then

            Dim Bmp As New Bitmap(IO.Path.GetFullPath(NomeImmagineContatoreAutomatico))
            LarghezzaImmagineOriginale = Bmp.Width
            If PercentageResize <> 100 Then
                Bmp = RidimensionaBitmap(Bmp, PercentageResize)
            End If
            LarghezzaImmagineRidimensionata = Bmp.Width
            Bmp.Dispose()
        End If

        RidimensionaSogliaColore()
        FormAttivo = 1
        ColorAttivo = 1
        AzzeraVariabiliBianco()
        ' Bounds are inclusive in VB, so each matrix holds (width+1) by (height+1) elements. They
        ' are reallocated, dropping earlier contents, before any read of the image below.
        ReDim MatriceOriginale(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        ReDim MatriceOriginaleRed(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        ReDim MatriceOriginaleGreen(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        ReDim MatriceOriginaleBlue(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        FlagEsistenzaFileImageData = VerificaEsistenzaFileImageData()

        ' First white-balance pass. It applies only to analysis type 0 when no balance data is
        ' flagged and CorrezioneBiancoRed equals -1. The bitmap is read only if the image-data
        ' file exists; setup is then loaded and AutoBianco runs before SaveImageData(1) writes the
        ' result.
        If FlagAnalysisType = 0 Then
            SetLabelsAlCambioTipoAnalisi()
            If FlagPresenzaDatiBilanciamentoBianco = False Then
                If CorrezioneBiancoRed = -1 Then
                    If FlagEsistenzaFileImageData = True Then
                        ReadBMPFormAutoCount()
                        SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)

                    End If
                    CaricaSetup()
                    AutoBianco()
                    SaveImageData(1)
                End If
            End If
        End If


        FlagActiveReview = False
        ' Path of the image-data file built from the setup folder and the default file name; it is
        ' deleted in the test-image branch below.
        NomeFileImageDataWinimage = PathSetupMyProgram & "\" & NomeFileMyProgramColorDefault

        If FlagTestImageFile = False Then
            MenuItemImageAdjustmentsTestImage.Visible = True
            MenuItemSeparatoreImageAdjustments.Visible = True
            MenuHelpTestImage.Visible = False

            ' The returned code picks the loading path. Codes 0–2 load setup, and codes 3–4 load
            ' the saved image data and colour flags; both then refresh the image-data file. Code 5
            ' deletes NomeFileImageData, shows the message and ends the program. Any other code
            ' does nothing here.
            Select Case CheckFileImageData()

                Case 0
                    CaricaSetup()
                    UpdateImageDataWinimage(1)
                Case 1
                    CaricaSetup()
                    UpdateImageDataWinimage(1)
                Case 2
                    CaricaSetup()
                    UpdateImageDataWinimage(1)
                Case 3
                    LoadImageData(1)
                    SetColorFlags()
                    UpdateImageDataWinimage(1)
                Case 4
                    LoadImageData(1)
                    SetColorFlags()
                    UpdateImageDataWinimage(1)
                Case 5
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' Kill removes the file outright. The End statement after the message stops
                    ' the whole process, so the rest of Load never runs.
                    Kill(NomeFileImageData)
                    At = "WARNING: '" & NomeFileImageData & "' ALTERED FILE HAS BEEN DELETED!"
                    Bt = "YOU MUST RELOAD PROGRAM"
                    MsgFormMessage = At + Chr(10) + Bt
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    End

            End Select
        Else
            MenuItemSeparatoreImageAdjustments.Visible = False
            MenuHistory.Visible = True
            MenuCambiaCromogeno.Visible = True
            MenuCambiaIstogramma.Visible = True
            MenuItemImageAdjustmentsTestImage.Visible = True
            MenuItemOptionsTestImage.Visible = True
            MenuTuneSettings.Visible = True
            MenuHelpTestImage.Visible = True

            ' Exactly one of the three chromogen menu items is checked: 0 maps to MenuItem46, 2 to
            ' MenuItem47, 1 to MenuItem48. Other values leave all three unchanged.
            Select Case FlagCromogeno
                Case 0
                    MenuItem46.Checked = True
                    MenuItem47.Checked = False
                    MenuItem48.Checked = False
                Case 2
                    MenuItem46.Checked = False
                    MenuItem47.Checked = True
                    MenuItem48.Checked = False
                Case 1
                    MenuItem46.Checked = False
                    MenuItem47.Checked = False
                    MenuItem48.Checked = True
            End Select
            ' The image-data file is deleted and rebuilt from the freshly loaded setup. The hue,
            ' saturation, lightness and RGB-sum limits are then copied into the Mem variables,
            ' capturing their values right after setup loads.
            OnlyKill(1, NomeFileImageDataWinimage)
            CaricaSetup()
            UpdateImageDataWinimage(1)
            MemHueMinSetup = HueMinSetup
            MemHueMaxSetup = HueMaxSetup
            MemSatMinSetup = SatMinSetup
            MemSatMaxSetup = SatMaxSetup
            MemLitMinSetup = LitMinSetup
            MemLitMaxSetup = LitMaxSetup
            MemRGBSumBasic = RGBSumBasic
        End If


        ' The form is either minimized or maximized; no normal window state is used.
        If FlagMinimizzaFinestraAutoCount = True Then
            WindowState = System.Windows.Forms.FormWindowState.Minimized
        Else
            WindowState = System.Windows.Forms.FormWindowState.Maximized
        End If
        FrameComandi.Visible = True
        FrameLabels.Visible = True
        TipoFileImmagineSoglia = 5
        ' SogliaAttiva is reset to its initial value on every load.
        ToggleDisplayFormAutoCount = 1 : SogliaAttiva = SogliaAttivaIniziale
        TipoAnalisiInCorso = 0
        ' 0 selects yellow (255,255,0) for the picture box fore colour; any other value selects
        ' black.
        If FlagColoreNumeroNuclei = 0 Then
            ImmagineFormAutoCount.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 0))
        Else
            ImmagineFormAutoCount.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
        End If
        FlagTipoAOIAttiva = FlagTipoAOI
        SetAOIFlags()
        NumeroLinfocitiMisuratiVideataAttiva = 0
        NumeroLinfocitiMisuratiGlobaliManual = 0

        ' All four are cleared first, so at most one item ends up checked. A side value other than
        ' 100, 150, 200 or 250 leaves none checked.
        MenuItem36.Checked = False
        MenuItem37.Checked = False
        MenuItem38.Checked = False
        MenuItem44.Checked = False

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

        ' Same pattern for the final zoom side. Only 400, 600, 800 and 1000 check an item.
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

        ' Only values 0 and 1 change these items. MenuItem45 is enabled only when FlagActiveArea
        ' is 1.
        Select Case FlagActiveArea
            Case 0
                MenuItem50.Checked = True
                MenuItem49.Checked = False
                MenuItem45.Enabled = False
            Case 1
                MenuItem50.Checked = False
                MenuItem49.Checked = True
                MenuItem45.Enabled = True
        End Select

        ' Titles up to 11 characters are shown whole. A 12-character title or longer goes through
        ' MyLeft(TitoloCaso, 11).
        If Len(TitoloCaso) < 12 Then
            _Label1_0.Text = TitoloCaso
        Else : _Label1_0.Text = MyLeft(TitoloCaso, 11)
        End If

        ' TitoloProgrammaBase is always updated, but the window caption changes only outside batch
        ' processing.
        TitoloProgrammaBase = TitoloFormMyProgramGlobal + TitoloCaso
        If FlagElaborazioneBatch = False Then
            Me.Text = TitoloProgrammaBase
        End If

        VoidFormLabels()
        Nucles = 0


        ' Overrides the earlier disable: Button9 is enabled exactly when ContaAOI is non-zero.
        If ContaAOI = 0 Then
            Button9.Enabled = False
        Else
            Button9.Enabled = True
        End If

        ' The default and alternative pointers are stored before being applied to both the picture
        ' box and the form.
        PuntatoreDefault = System.Windows.Forms.Cursors.Arrow
        AltroPuntatore1 = System.Windows.Forms.Cursors.Cross
        AltroPuntatore2 = System.Windows.Forms.Cursors.Cross
        ImmagineFormAutoCount.Cursor = PuntatoreDefault
        Me.Cursor = PuntatoreDefault
        System.Windows.Forms.Application.DoEvents()

        DisabilitaCompletamentoNucleo = 0
        DisabilitaMouseUpAndMove = False

        ' These enable and visibility states are applied again after the setup and image-data
        ' calls above.
        Button12.Enabled = False
        Button4.Visible = False
        Button14.Enabled = False
        ' LoadImageData(1) is followed by SetColorFlags, the same pairing used for codes 3 and 4
        ' above.
        LoadImageData(1)
        SetColorFlags()
        SetLabelsAnalysisType()
        System.Windows.Forms.Application.DoEvents()
        SettaColoreBordoRettangoli()
        Label8.Text = TextIngrandimento
        ' Set only after the image data and labels are loaded.
        FlagAvvenutoCaricamentoImmaginiAutomorf = True
        AggiornaLabelNumeroPagina()
        AggiornaLabelGroupBoxTuning()

        FlagSogliaAttiva = True

        SetLabelsAlCambioTipoAnalisi()
        ' The wait form is closed here, after all loading. The batch branch below runs with no
        ' wait form open.
        ChiudiFormMessage()
        FormWaiting.Close()
        ' The scrollbar is zeroed before the scroll range is rebuilt from the main image
        ' dimensions.
        HScroll1.Value = 0
        InizializzaScrollImmagine(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        System.Windows.Forms.Application.DoEvents()

        ' Select Case on a Boolean. False prepares interactive use: it reads the bitmap when the
        ' image-data file exists, repeats the type-0 white balance without the earlier guards,
        ' then calls LoadImageData(0) and SetAOIFlags. True runs the batch analysis instead.
        Select Case FlagElaborazioneBatch
            Case False

                If FlagEsistenzaFileImageData = True Then
                    ReadBMPFormAutoCount()
                    SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)

                End If
                If FlagAnalysisType = 0 Then
                    SetLabelsAlCambioTipoAnalisi()
                    AutoBianco()
                    SaveImageData(1)
                End If

                LoadImageData(0)
                SetAOIFlags()

            Case True
                ElaborazioneAnalisiBatchFormAutocount()
        End Select

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' Type 0 leaves only the AOI menu enabled and hides the help entries. Type 1 enables every
        ' mask, tuning and size menu. Other values leave the menus as they were.
        Select Case FlagAnalysisType
            Case 0

                MenuItemAOIAutoCount.Enabled = True
                MenuItemColorMaskAutoCount.Enabled = False
                MenuItemMaskTuningAAutoCount.Enabled = False
                MenuItemMaskTuningBAutoCount.Enabled = False
                MenuItemSizeColorSelectionAutoCount.Enabled = False
                MenuItemSizeWindowZoomAutoCount.Enabled = False
                MenuItemPuntoInterrogativo.Visible = False
                GroupBoxGLHelp.Visible = False

            Case 1
                MenuItemAOIAutoCount.Enabled = True
                MenuItemColorMaskAutoCount.Enabled = True
                MenuItemMaskTuningAAutoCount.Enabled = True
                MenuItemMaskTuningBAutoCount.Enabled = True
                MenuItemSizeColorSelectionAutoCount.Enabled = True
                MenuItemSizeWindowZoomAutoCount.Enabled = True
                MenuItemPuntoInterrogativo.Visible = True
                GroupBoxGLHelp.Visible = True
        End Select

        GestioneMenuItemsOptionsFormAutoCount()
        System.Windows.Forms.Application.DoEvents()
        ' The image hidden at the start becomes visible only after menus and data are in place.
        ImmagineFormAutoCount.Visible = True



        Me.ResumeLayout()

        ' Focus goes to the picture box once layout resumes, so keyboard input reaches the image
        ' first.
        ImmagineFormAutoCount.Focus()

        System.Windows.Forms.Application.DoEvents()

        Exit Sub
' Error handler reached from any runtime error after On Error. It closes the message and wait
' forms, restores the cursor, shows the upper-cased error text tagged " (LoadFormAutocount)", then
' End terminates the application.
label1:
        ChiudiFormMessage()
        FormWaiting.Close()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (LoadFormAutocount)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Sub

End Class
