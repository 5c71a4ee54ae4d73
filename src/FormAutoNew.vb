' Runs the automatic positive-cell count for a batch of images inside this form, and finishes
' before the form is ever used interactively. The Load handler checks magnification and image-data
' files, then hands control to CentroDirezionaleElaborazioneAutoNew. That method maps each
' selected case to an analysis label and processes the case's pages through
' ElaborazioneAnalisiBatchFormAutoNew. It then turns each label's temporary tab-separated file
' into spreadsheets and optional mean, median, tertile and quartile tables. For each page,
' OttieniNomiFileContatoreAutomaticoAutonew sets the shared names and reference cell area, and
' ConteggiaAreeTrovate classifies pixels through SetMyMASK, AOI and eliminated-pixel masks before
' converting tile and page pixel counts into areas, estimated cell counts and densities per mm².
' Nearly all state lives in shared globals, so call order matters: names before LoadImageData,
' white balance before masking, per-page totals before the per-case summary.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.DateAndTime
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports System
Partial Public Class FormAutoNew
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared default instance handed out by DefInstance; it is rebuilt whenever it is Nothing or
    ''' has been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As FormAutoNew
    ''' <summary>
    ''' True only while DefInstance is running the constructor, so that the new object registers
    ''' itself as the default instance even when it is not the start-up form.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Per-page totals for the pass without background removal, indexed by NumeroPaginaAttiva.
    ''' RidimensionaAzzeraArrayTotalizzantiAutoNew re-creates all six of these arrays with indices
    ''' 0..6001 and zero values. This one holds the analysed area in mm².
    ''' </summary>
    Dim AreaMMQuadratiBackgroundOFF() As Double
    ''' <summary>
    ''' Positive area per page for the OFF pass, in the units of PixelX × PixelY (µm² per the
    ''' conversions below), written from AreaPositivaTotale.
    ''' </summary>
    Dim ContatoreAreaCellulePositiveBackgrounfOFF() As Double
    ''' <summary>
    ''' Estimated positive cells per page for the OFF pass: positive area divided by
    ''' AreaDefaultCelluleAutocount, so it can be fractional.
    ''' </summary>
    Dim ContatoreCellulePositiveBackgroundOFF() As Single
    ''' <summary>
    ''' Counterparts of the three arrays above for the pass with background removal on. They are
    ''' filled only when a tile pass runs with FlagGestioneBackgroundPeriferico above zero, and
    ''' ElaborazioneAnalisiBatchFormAutoNew sums them over the pages of a case.
    ''' </summary>
    Dim AreaMMQuadratiBackgroundON() As Double
    Dim ContatoreAreaCellulePositiveBackgroundON() As Double
    Dim ContatoreCellulePositiveBackgroundON() As Single

    ''' <summary>
    ''' Reset to zero at the start of every ConteggiaAreeTrovate call.
    ''' </summary>
    Dim NumeroLinfocitiMisuratiLast As Integer
    Dim AnalysisMemory As Integer
    ''' <summary>
    ''' Set True by the colour-mask pass and False by the natural-colour pass of
    ''' ConteggiaAreeTrovate, so it tells which kind of image was drawn last.
    ''' </summary>
    Dim FlagToggleShowMask As Boolean = False
    Dim FlagPassaggioMyMouseMoveManagement As Integer = 0
    ''' <summary>
    ''' Centre pixel of the magnifier window that ManagementBitmapIngrandimento samples around.
    ''' </summary>
    Dim PrivateX, PrivateY As Integer
    ''' <summary>
    ''' Inclusive bounds of the magnifier sampling window, clamped to the thresholded bitmap so
    ''' GetPixel never reads outside it.
    ''' </summary>
    Dim PixelInizioCampionamentoX, PixelFineCampionamentoX, PixelInizioCampionamentoY, PixelFineCampionamentoY As Integer
    ''' <summary>
    ''' While True, AutoBianco beeps and does nothing, and DisplayAlternatoFormAutoNew switches the
    ''' three magnifier boxes together with the main picture.
    ''' </summary>
    Dim IngrandimentoOn As Boolean = False
    Dim Button14Flag As Boolean = True
    Dim Button12Flag As Boolean = True
    Dim Button9Flag As Boolean = True
    Dim FlagClickOnWhiteImage As Boolean = False
    ''' <summary>
    ''' Polled once per blink cycle by DisplayAlternatoFormAutoNew; when True the loop stops after
    ''' the cycle in progress, so the default value lets exactly one cycle run.
    ''' </summary>
    Dim FlagStopDisplayAlternatoFormAutoNew As Boolean = True
    Dim BitmapAOI As Bitmap
    Dim FlagChiudiAOI As Boolean = False
    Dim FlagSogliaAttiva As Boolean
    Dim FlagStretchImage As Boolean = False
    ''' <summary>
    ''' Display mode used when painting pixels. 0 shows real colours with positive pixels in
    ''' ColoreAreeMyMASK. 1 shows black with positive pixels in their real colour. 2 shows yellow
    ''' with positive pixels in red.
    ''' </summary>
    Dim FlagModalitàVisualizzazione As Byte = 0 'standard

    Dim FlagBilanciamentoBiancoDaImmagineInCorso As Boolean = False
    Dim MemoriaCorrezioneBiancoRed As Integer
    Dim MemoriaCorrezioneBiancoGreen As Integer
    Dim MemoriaCorrezioneBiancoBlue As Integer
    Dim MemoriaColorFineTuningAA As UShort
    Dim MemoriaColorFineTuningBB As Short
    Dim MemoriaRangeSelezionePositivaRed, MemoriaRangeSelezionePositivaGreen, MemoriaRangeSelezionePositivaBlue As Integer
    Dim MemoriaContaSelezioniColori As Integer
    ''' <summary>
    ''' Declared with indices 0..100 but re-created with 0..60 by the Load handler, together with
    ''' the green and blue arrays.
    ''' </summary>
    Dim MemoriaRedColoreSelezionato(100) As Integer
    Dim MemoriaGreenColoreSelezionato(100) As Integer
    ''' <summary>
    ''' Has no bounds until the Load handler re-creates it with indices 0..60, so it cannot be
    ''' indexed before the form has loaded.
    ''' </summary>
    Dim MemoriaBlueColoreSelezionato() As Integer
    Dim NomeFileAOI As String
    ''' <summary>
    ''' Caption without the progress suffix; AggiornaTitoloFormAutoNew appends the completion
    ''' percentage to it for interactive runs.
    ''' </summary>
    Dim TitoloProgrammaBase As String

    Dim ToggleClickCerchio As Byte = 0
    Dim m_Drawing As Boolean
    Dim m_BufferBitmap As Bitmap
    Dim m_BufferGraphics As Graphics

    Dim RangeMassimoTrascinamento As Short = 2

    Dim FlagToggleTraccia As Byte = 0 'Traccia aree

    ''' <summary>
    ''' Records whether the last magnifier image was built in inverted mode, i.e. with Alt held.
    ''' </summary>
    Dim FlagImmagineIngranditaInvertita As Boolean = False

    Dim ValoreMinimoVScroll As Short
    Dim ValoreMassimoVScroll As Short
    Dim NumeroConteggiVideata As Short

    Dim PrimoPuntoXProfilo As Short
    Dim PrimoPuntoYProfilo As Short
    ''' <summary>
    ''' Which view DisplayImmagineFormAutoNew produced last. It is 1 after loading and after the
    ''' mask recount, and 0 after the redraw-only view and after each batch page.
    ''' </summary>
    Dim ToggleDisplayFormAutoNew As Short
    Dim PosizioneX, PosizioneY As Short
    Dim PuntatoreDefault As System.Windows.Forms.Cursor
    Dim AltroPuntatore1 As System.Windows.Forms.Cursor
    Dim AltroPuntatore2 As System.Windows.Forms.Cursor
    Dim PuntoInizialeX As Short
    Dim PuntoInizialeY As Short
    Dim AttivazioneTracciaContinua As Boolean = False
    Dim AttivazioneTracciaSpezzata As Boolean = False
    Dim PrimoPuntoLineaX As Short
    Dim PrimoPuntoLineaY As Short
    Dim FlagNuovoNucleo As Boolean
    Dim PrimaXSelezioneCanc As Short
    Dim PrimaYSelezioneCanc As Short
    Dim UltimaXSelezioneCanc As Short
    Dim UltimaYSelezioneCanc As Short
    Dim MassimaXCanc As Short
    Dim MassimaYCanc As Short
    Dim NumeroTotaleNucleiAllaVideataPrecedente As Short
    Dim NumeroTotaleNucleiAltreVideate As Short
    Dim NumeroImmagineCreata As Long
    ''' <summary>
    ''' Number of nucleus markers placed on the page. It is reset before each full redraw and after
    ''' each batch page, and its marker arrays are sized 0..100 on load.
    ''' </summary>
    Dim ContatoreMarkerNuclei As Short
    Dim PosizioneXMarker() As Short
    Dim PosizioneYMarker() As Short
    Dim NumeroNucleoMarcato() As Short
    Dim FlagImmagineNonElaborata As Boolean
    Dim DisabilitaCompletamentoNucleo As Short
    Dim DisabilitaMouseUpAndMove As Boolean
    Dim FlagRiassegnazione As Boolean = True

    ''' <summary>
    ''' Registers the first instance as the default one either when DefInstance is building it or
    ''' when this form type declares the program's entry point. A failure of the reflection lookup
    ''' is swallowed, so the form is then simply not registered. InitializeComponent runs in every
    ''' case.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the shared form, creating it lazily. The initializing flag is raised only around the
    ''' constructor, so that only a form built here (or the start-up form) becomes the default
    ''' instance; the setter replaces it without any check.
    ''' </summary>
    Public Shared Property DefInstance() As FormAutoNew
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New FormAutoNew()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(value As FormAutoNew)
            m_vb6FormDefInstance = value
        End Set
    End Property

    ''' <summary>
    ''' Prepares the shared state for the globally selected case and page: array sizes, image
    ''' dimensions, white balance, colour defaults and page data. It then runs the whole batch
    ''' through CentroDirezionaleElaborazioneAutoNew, which finishes by ending the program or
    ''' closing this form. The form is kept hidden while this happens.
    ''' </summary>
    Private Sub FormAutoNew_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        Dim ReturnValue As Boolean
        Dim Ris As Short

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor 'metti la clessidra
        Me.SuspendLayout()
        ' Lets the wait cursor and the suspended layout take effect before the long preparation
        ' starts.
        System.Windows.Forms.Application.DoEvents()
        DisableX(Me)
        MemoriaAreaLinfocitariaTotaleVideataAttiva = 0
        ' A mismatch between the magnification of the acquired files and the active one aborts
        ' before any array is touched: the message is shown, the form closes and the rest of Load
        ' is skipped. An empty IngrandimentoFileAcquisiti skips the check.
        If IngrandimentoFileAcquisiti <> "" And UCase(TextIngrandimento) <> UCase(IngrandimentoFileAcquisiti) Then
            MsgFormMessage = "WARNING: MISMATCH BETWEEN ACTIVE MAGNIFICATION AND MAGNIFICATION OF THE CURRENT IMAGE"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Me.Close()
            Exit Sub
        End If
        SvuotaRidimensionaAOI()
        SpessoreLineaProfili = 3
        ' Marker arrays allow indices 0..100, and NumeroGlobaleNuclei is sized to
        ' NumeroMassimoNuclei; all start at zero.
        ReDim PosizioneXMarker(100)
        ReDim PosizioneYMarker(100)
        ReDim NumeroNucleoMarcato(100)
        ReDim NumeroGlobaleNuclei(NumeroMassimoNuclei)
        RidimensionaAzzeraArrayTotalizzantiAutoNew()
        ' The form's page index starts from the globally selected page, and
        ' OttieniNomiFileContatoreAutomaticoAutonew combines it with NumeroCasoInEsame to choose
        ' every file name below.
        NumeroPaginaAttiva = NumeroPaginaAttivaGlob
        MemoriaContaSelezioniColori = 0
        ReDim MemoriaRedColoreSelezionato(60)
        ReDim MemoriaGreenColoreSelezionato(60)
        ReDim MemoriaBlueColoreSelezionato(60)

        Me.Visible = False
        System.Windows.Forms.Application.DoEvents()
        ' Full automatic processing forces analysis type 0, which enables the white-balance,
        ' first-pass and parameter-search paths later on.
        If FlagElaborazioneFullAuto Then
            FlagAnalysisType = 0
        End If
        OttieniNomiFileContatoreAutomaticoAutonew()
        ' Dimensions are read from disk only while LarghezzaImmagineOriginale is still 0. The
        ' current image is opened to record its original size and its width after
        ' PercentageResize; for example 2000 pixels at 50% give 1000. The main dimensions are
        ' always set to the original ones, not the resized ones.
        If LarghezzaImmagineOriginale = 0 Then
            Dim bmMem As New Bitmap(IO.Path.GetFullPath(NomeImmagineContatoreAutomatico))
            LarghezzaImmagineOriginale = bmMem.Width
            AltezzaImmagineOriginale = bmMem.Height
            If PercentageResize <> 100 Then
                bmMem = RidimensionaBitmap(bmMem, PercentageResize)
            End If
            LarghezzaImmagineRidimensionata = bmMem.Width
            bmMem.Dispose()
            LarghezzaImmaginePrincipale = LarghezzaImmagineOriginale
            AltezzaImmaginePrincipale = AltezzaImmagineOriginale

        Else
            LarghezzaImmaginePrincipale = LarghezzaImmagineOriginale
            AltezzaImmaginePrincipale = AltezzaImmagineOriginale
        End If

        ' Clears all colour selections before any page data is loaded, so selections never carry
        ' over from an earlier case.
        RidimensionaSogliaColore()

        FormAttivo = 1
        ColorAttivo = 1
        ' Puts the white-balance corrections back at their -1 sentinel. The test on
        ' CorrezioneBiancoRed below therefore sees -1 unless VerificaEsistenzaFileImageData has
        ' just computed a balance.
        AzzeraVariabiliBianco()
        ReturnValue = VerificaEsistenzaFileImageData() 'con FlagTipoAOI ricavato da Immagine MATRIXDATA più recente!

        If FlagAnalysisType = 0 Then
            If FlagPresenzaDatiBilanciamentoBianco = False Then
                'Il file dati delle matrici della prima immagine manca oppure le componenti cromatiche
                'Red, Green, Blue non sono state salvate nel file .MATRIXDATA.
                'In ogni caso devo caricare nelle matrici di memoria attiva
                'le matrici derivanti dalla prima immagine display.
                If CorrezioneBiancoRed = -1 Then
                    ' The bitmap is re-read and its original matrices stored here only when the
                    ' data file already existed; the missing-file path inside
                    ' VerificaEsistenzaFileImageData has already done both.
                    If ReturnValue = True Then
                        ReadBMPFormAutoCount()
                        Call SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
                    End If
                    ' Setup is reloaded before AutoBianco so that the balance is computed with
                    ' setup values, and SaveImageData(1) then writes the result to the page's data
                    ' file.
                    CaricaSetup()
                    AutoBianco() 'Esegue anche il salvataggio dei dati bianco
                    SaveImageData(1)
                End If

            End If


        End If
        FlagActiveReview = False
        ' Points the colour default file at the setup folder, and CheckFileImageData grades that
        ' file into the codes handled below.
        NomeFileImageDataWinimage = PathSetupMyProgram & "\" & NomeFileMyProgramColorDefault
        Ris = CheckFileImageData()
        ' Codes 0 to 2 rebuild the default file from setup, and codes 3 and 4 load page data
        ' before rewriting it. Code 5 deletes NomeFileImageData, tells the user to reload and ends
        ' the program. Any other code falls through with nothing done.
        Select Case Ris
            Case 0, 1, 2
                'file inesistente nella cartella Setup, oppure vecchio file color
                CaricaSetup()
                UpdateImageDataWinimage(1)
            Case 3, 4
                'ok 
                LoadImageData(1)
                UpdateImageDataWinimage(1)
            Case 5 'file alterato
                Kill(NomeFileImageData)
                At = "WARNING: '" & NomeFileImageData & "' ALTERED FILE HAS BEEN DELETED!"
                Bt = "YOU MUST RELOAD PROGRAM"
                MsgFormMessage = At & vbLf & Bt
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                End
        End Select

        If FlagMinimizzaFinestraAutoCount = True Then
            Me.WindowState = FormWindowState.Minimized
        Else
            Me.WindowState = FormWindowState.Maximized
        End If

        TipoFileImmagineSoglia = 5
        ToggleDisplayFormAutoNew = 1
        SogliaAttiva = SogliaAttivaIniziale
        TipoAnalisiInCorso = 0
        ' The active AOI type starts from the type read with the image data; GestioneTipoAOIAttiva
        ' may later convert it according to how many AOIs exist.
        FlagTipoAOIAttiva = FlagTipoAOI  '13/11/2013

        NumeroLinfocitiMisuratiVideataAttiva = 0
        NumeroLinfocitiMisuratiGlobaliManual = 0

        ' ReDim without Preserve replaces these four matrices with zero-filled arrays of (width +
        ' 1) × (height + 1) elements, sized on the original, not the resized, dimensions.
        ReDim MatriceOriginale(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        ReDim MatriceOriginaleRed(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        ReDim MatriceOriginaleGreen(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)
        ReDim MatriceOriginaleBlue(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)

        ' Batch runs leave the caption untouched; interactive runs show the base title, which
        ' later gets the progress suffix.
        TitoloProgrammaBase = TitoloFormMyProgramGlobal & TitoloCaso
        If FlagElaborazioneBatch = False Then
            Text = TitoloProgrammaBase
        End If

        Nucles = 0


        ' The arrow cursor is the default, and both alternative cursors are crosses.
        FlagSelezioneAOIInCorso = False
        PuntatoreDefault = Cursors.Arrow
        AltroPuntatore1 = Cursors.Cross
        AltroPuntatore2 = Cursors.Cross
        Me.Cursor = (PuntatoreDefault)
        System.Windows.Forms.Application.DoEvents()
        DisabilitaCompletamentoNucleo = 0
        DisabilitaMouseUpAndMove = False
        ' Page data are loaded once more after the default-file handling, so they are the last
        ' values loaded before the batch starts.
        LoadImageData(1)
        System.Windows.Forms.Application.DoEvents()
        SettaColoreBordoRettangoli()   'assegna un valore al colore del rettangolo
        FlagAvvenutoCaricamentoImmaginiAutomorf = True
        FlagSogliaAttiva = True
        ' Runs the whole batch. Everything above must run first, because the batch reads the
        ' sizes, names, balance and setup prepared here; control returns here only when the batch
        ' closes the form.
        CentroDirezionaleElaborazioneAutoNew()

        System.Windows.Forms.Cursor.Current = Cursors.Default 'rimetti il puntatore normale
        System.Windows.Forms.Application.DoEvents()
        Me.ResumeLayout()
        Exit Sub
' Any runtime error during loading is reported with its text and a tag naming this handler, and
' the program then ends.
ErrorHandler:
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (LoadFormAutoNew)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End
    End Sub

    ''' <summary>
    ''' Switches between two views of the page. 0 recomputes the colour-mask count through
    ''' ConteggiaAreeTrovate(0). 1 reloads page data and redraws the picture on screen through
    ''' OperazioniFinaliAutocount without recounting pixels. Other values do nothing.
    ''' </summary>
    Public Sub DisplayImmagineFormAutoNew(ByVal TipoDisplayLoc As Byte)
        Select Case TipoDisplayLoc
            Case 0
                ToggleDisplayFormAutoNew = 1
                ColorAttivo = 0
                ConteggiaAreeTrovate(0)
                System.Windows.Forms.Application.DoEvents()
            Case 1
                ToggleDisplayFormAutoNew = 0
                ' The bitmap already on screen is passed on, so OperazioniFinaliAutocount redraws
                ' AOIs and rectangle borders onto the image currently displayed.
                Dim bitmapLoc As Bitmap = CType(ImmagineFormAutoNew.Image, System.Drawing.Bitmap)
                LoadImageData(0)
                OperazioniFinaliAutocount(0, bitmapLoc)
                System.Windows.Forms.Application.DoEvents()
        End Select


    End Sub

    ''' <summary>
    ''' Loads an image file and, when PercentageResize is not 100, returns the copy produced by
    ''' RidimensionaBitmap. The caller owns the returned bitmap. A missing or unreadable file raises
    ''' the exception from the Bitmap constructor, since nothing here catches it.
    ''' </summary>
    Public Function CaricaBitmapImmagineFormAutoNew(ByVal NomeFileLoc As String) As Bitmap
        Dim bmMem As Bitmap
        Dim L1, L2 As Integer
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor 'metti la clessidra
        bmMem = New Bitmap(IO.Path.GetFullPath(NomeFileLoc))
        If PercentageResize <> 100 Then
            bmMem = RidimensionaBitmap(bmMem, PercentageResize)
        End If
        L1 = bmMem.Width
        L2 = bmMem.Width
        System.Windows.Forms.Cursor.Current = Cursors.Default 'rimetti il puntatore normale

        CaricaBitmapImmagineFormAutoNew = bmMem
    End Function



    ''' <summary>
    ''' Forgets all placed nucleus markers and redraws the page through the redraw-only view, so the
    ''' count itself is not recomputed.
    ''' </summary>
    Public Sub AzzeraContatoreMarkerNuclei()

        ContatoreMarkerNuclei = 0
        DisplayImmagineFormAutoNew(1)
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Adds a colour sample to the mask: the mean red, green and blue over the 11 × 11 block
    ''' centred on (X, Y) become the next selection. The mask is then recomputed and the user may
    ''' keep or discard it. A white balance is required first, and clicks too close to the border
    ''' are ignored without a message.
    ''' </summary>
    Private Sub SelezioneSogliaColori(ByVal X As Short, ByVal Y As Short)
        Dim i As Integer, j As Integer
        Dim TestoM1, TestoM2 As String
        Dim SommaRed As Integer = 0
        Dim SommaGreen As Integer = 0
        Dim SommaBlue As Integer = 0

        Dim Divisore As Integer = 0

        If FlagPresenzaDatiBilanciamentoBianco = True Then
            ' Strict bounds keep the whole block inside the image: X must lie between 6 and
            ' LarghezzaImmagineFormAutoCount − 7, and Y likewise with the height.
            If (X > 5) And (Y > 5) And (X < (LarghezzaImmagineFormAutoCount - 1 - 5)) And (Y < (AltezzaImmagineFormAutoCount - 1 - 5)) Then
                For i = X - 5 To X + 5
                    For j = Y - 5 To Y + 5
                        ' Divisore always ends at 121, one per pixel of the block.
                        Divisore = Divisore + 1
                        SommaRed = SommaRed + MatriceOriginaleRed(i, j)
                        SommaGreen = SommaGreen + MatriceOriginaleGreen(i, j)
                        SommaBlue = SommaBlue + MatriceOriginaleBlue(i, j)
                    Next
                Next

                ContaSelezioniColori = ContaSelezioniColori + 1
                ' The stored value is the block mean, for example red values totalling 18150 give
                ' 18150 / 121 = 150. Selections start at index 1, and the arrays hold indices up
                ' to 100 after RidimensionaSogliaColore.
                RedColoreSelezionato(ContaSelezioniColori) = SommaRed / Divisore
                GreenColoreSelezionato(ContaSelezioniColori) = SommaGreen / Divisore
                BlueColoreSelezionato(ContaSelezioniColori) = SommaBlue / Divisore
                ' The selection is saved to the page file and the default file, and the mask is
                ' redrawn before the question, so the user judges the updated view.
                SaveImageData(1)
                UpdateImageDataWinimage(1)
                ColorAttivo = 1
                ConteggiaAreeTrovate(0)
                MsgFormMessage = "MASK SELECTION NO. " & Trim(Str$(ContaSelezioniColori)) & ": OK " & "(red = " & Trim(Str$(RedColoreSelezionato(ContaSelezioniColori))) & "; green = " & Trim(Str$(GreenColoreSelezionato(ContaSelezioniColori))) & "; blue = " & Trim(Str$(BlueColoreSelezionato(ContaSelezioniColori))) & ")" & " ?"

                ButtonsFormMessage = 11
                ApriFormMessage(1)
                ' Discarding only decrements the counter; the averaged values stay in the arrays
                ' beyond the counted range. The data are then saved and the mask recomputed again.
                If ResponseFormMessage = 2 Then 'cancella
                    ContaSelezioniColori = ContaSelezioniColori - 1
                    SaveImageData(1)
                    UpdateImageDataWinimage(1)
                    ColorAttivo = 1
                    ConteggiaAreeTrovate(0)
                End If

            End If
        Else
            ' Without balance data no sample is taken; the message asks for the automatic white
            ' balance first.
            TestoM1 = "WARNING: YOU MUST STILL DO THE WHITE BALANCE"
            TestoM2 = "TIP: FIRST OF ALL TEST <Auto white> COMMAND"

            MsgFormMessage = TestoM1 & vbLf & vbLf & TestoM2
            ButtonsFormMessage = 1
            ApriFormMessage(1)

        End If


    End Sub
    ''' <summary>
    ''' Resets the selection count and re-creates the current, Old and New selection arrays with
    ''' indices 0..100, discarding all stored colours.
    ''' </summary>
    Private Sub RidimensionaSogliaColore()
        ContaSelezioniColori = 0
        ReDim RedColoreSelezionato(100)
        ReDim GreenColoreSelezionato(100)
        ReDim BlueColoreSelezionato(100)
        ReDim RedColoreSelezionatoOld(100)
        ReDim GreenColoreSelezionatoOld(100)
        ReDim BlueColoreSelezionatoOld(100)
        ReDim RedColoreSelezionatoNew(100)
        ReDim GreenColoreSelezionatoNew(100)
        ReDim BlueColoreSelezionatoNew(100)

    End Sub
    ''' <summary>
    ''' Changes the red positive-selection tolerance by VariazioneLoc only when the result stays
    ''' within 0..128. An out-of-range result is ignored rather than clamped, for example 126 + 5 =
    ''' 131 leaves the value at 126, while 126 + 2 gives 128.
    ''' </summary>
    Public Sub AggiornaRangeRed(ByVal VariazioneLoc As Integer)
        Dim Var As Integer

        Var = RangeSelezionePositivaRed
        Var = Var + VariazioneLoc
        If Var >= 0 And Var <= 128 Then
            RangeSelezionePositivaRed = Var
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same bounded update for the green tolerance: accepted only when the new value is within
    ''' 0..128, otherwise left unchanged.
    ''' </summary>
    Public Sub AggiornaRangeGreen(ByVal VariazioneLoc As Integer)
        Dim Var As Integer

        Var = RangeSelezionePositivaGreen
        Var = Var + VariazioneLoc
        If Var >= 0 And Var <= 128 Then
            RangeSelezionePositivaGreen = Var
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same bounded update for the blue tolerance: accepted only when the new value is within
    ''' 0..128, otherwise left unchanged.
    ''' </summary>
    Public Sub AggiornaRangeBlue(ByVal VariazioneLoc As Integer)
        Dim Var As Integer

        Var = RangeSelezionePositivaBlue
        Var = Var + VariazioneLoc
        If Var >= 0 And Var <= 128 Then
            RangeSelezionePositivaBlue = Var
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Returns True when at least one measured page of the current case lacks colour masks. A page
    ''' counts as lacking them when its image data file does not exist or the file's second byte is
    ''' 0. When several pages fail, only the last one is named in the warning.
    ''' </summary>
    Private Function VerificaCompletezzaRisultatiColore() As Boolean
        Dim NumeroPaginaAttivaLoc As Short
        Dim LastPagina As Short
        Dim IndicePagina As Short
        Dim Fl As Integer
        Dim PrimoByte As Byte
        Dim SecondoByte As Byte
        Dim FlagMissingMaskFile As Boolean = False
        Dim NumeroPaginaOut As Short = 0
        NumeroPaginaAttivaLoc = NumeroPaginaAttiva
        ' One file number is reused for every page, which works because each file is closed before
        ' the next one is opened.
        Fl = FreeFile()

        LastPagina = ContaVideateMisurate
        For IndicePagina = 1 To LastPagina
            ' NumeroPaginaAttiva is moved through the pages so that
            ' OttieniNomiFileContatoreAutomaticoAutonew yields each page's NomeFileImageData. That
            ' call also runs the label checks and can end the program. Only the page index is put
            ' back afterwards.
            NumeroPaginaAttiva = IndicePagina
            OttieniNomiFileContatoreAutomaticoAutonew()
            If FileExists(NomeFileImageData) = False Then
                NumeroPaginaOut = IndicePagina
            Else
                FileOpen(Fl, NomeFileImageData, OpenMode.Binary)
                ' FileGet into Byte variables reads one byte each from the start of the file; the
                ' first is read only to reach the second.
                FileGet(Fl, PrimoByte)
                FileGet(Fl, SecondoByte)
                FileClose(Fl)
                If SecondoByte = 0 Then NumeroPaginaOut = IndicePagina
            End If
        Next

        If NumeroPaginaOut <> 0 Then
            MsgFormMessage = "WARNING: COLOR MASKS OF FILE NO. " & Trim$(Str$(NumeroPaginaOut)) & " ARE NOT SET"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            FlagMissingMaskFile = True
        End If
        NumeroPaginaAttiva = NumeroPaginaAttivaLoc
        VerificaCompletezzaRisultatiColore = FlagMissingMaskFile
    End Function
    Private Sub AutoBianco()
        ' Computes and applies an automatic white balance once per image. It beeps and stops while
        ' the magnifier is on, and stops silently when balance data are already present, so
        ' repeated calls do not recompute it.
        If IngrandimentoOn = True Then
            Beep()
            Exit Sub
        End If
        If FlagPresenzaDatiBilanciamentoBianco = True Then
            Exit Sub
        End If
        ' Corrections are searched over the whole current image size and left in
        ' CorrezioneBiancoRed, CorrezioneBiancoGreen and CorrezioneBiancoBlue.
        TrovaCorrezioneBiancoMax(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)

        ' These locals shadow the form fields of the same name, so the fields are not changed; the
        ' locals keep the fresh corrections across the reload below.
        Dim MemoriaCorrezioneBiancoRed As Integer = CorrezioneBiancoRed
        Dim MemoriaCorrezioneBiancoGreen As Integer = CorrezioneBiancoGreen
        Dim MemoriaCorrezioneBiancoBlue As Integer = CorrezioneBiancoBlue


        FlagPresenzaDatiBilanciamentoBianco = True
        ' The fresh corrections are assigned again after LoadImageData(1), so that they, rather
        ' than any values loaded from the file, are what SaveImageData(1) writes; the default file
        ' is then updated as well.
        If FileExists(NomeFileImageData) = True Then
            LoadImageData(1)
            CorrezioneBiancoRed = MemoriaCorrezioneBiancoRed
            CorrezioneBiancoGreen = MemoriaCorrezioneBiancoGreen
            CorrezioneBiancoBlue = MemoriaCorrezioneBiancoBlue
            SaveImageData(1)

            UpdateImageDataWinimage(1)
        Else
            CorrezioneBiancoRed = MemoriaCorrezioneBiancoRed
            CorrezioneBiancoGreen = MemoriaCorrezioneBiancoGreen
            CorrezioneBiancoBlue = MemoriaCorrezioneBiancoBlue
        End If
        ColorAttivo = 1
        ' Type 0 applies the corrections to the image matrices. Type 1 restores the stored
        ' original matrices and redraws the page in natural colour through
        ' ConteggiaAreeTrovate(255). Any other type only sets the flags below.
        Select Case FlagAnalysisType
            Case 0
                EseguiBilanciamentoBianco(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount, CorrezioneBiancoRed, CorrezioneBiancoGreen, CorrezioneBiancoBlue)
            Case 1
                RecuperaDallaMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount) 'Carica nelle matrici originali 
                ConteggiaAreeTrovate(255)

        End Select
        FlagPresenzaDatiBilanciamentoBianco = True 'attua immediatamente la correzione del colore
        FlagSelezioneAOIInCorso = False
    End Sub
    ''' <summary>
    ''' Restores hue, saturation and lightness limits and the basic RGB sum for the chromogen chosen
    ''' by FlagCromogeno; a value other than 0, 1 or 2 keeps the current limits. In every case the
    ''' RGB cut-off takes RGBSumBasic, the RGB tolerances and fine-tuning terms go back to their
    ''' defaults, and the setup is saved.
    ''' </summary>
    Private Sub ResetColorMASKs()
        Select Case FlagCromogeno
            Case 0 'BROWN DAB
                HueMinSetup = HueMinBrownDefaultA
                HueMaxSetup = HueMaxBrownDefaultA
                SatMinSetup = SatMinBrownDefaultA
                SatMaxSetup = SatMaxBrownDefaultA
                LitMinSetup = LitMinBrownDefaultA
                LitMaxSetup = LitMaxBrownDefaultA
                RGBSumBasic = RGBSumBrownDefaultA
            Case 1 'RED DAB
                HueMinSetup = HueMinRedA
                HueMaxSetup = HueMaxRedA
                SatMinSetup = SatMinRedA
                SatMaxSetup = SatMaxRedA
                LitMinSetup = LitMinRedA
                LitMaxSetup = LitMaxRedA
                RGBSumBasic = RGBSumRedA
            Case 2 'BROWN NewDAB
                HueMinSetup = HueMinBrownNewA
                HueMaxSetup = HueMaxBrownNewA
                SatMinSetup = SatMinBrownNewA
                SatMaxSetup = SatMaxBrownNewA
                LitMinSetup = LitMinBrownNewA
                LitMaxSetup = LitMaxBrownNewA
                RGBSumBasic = RGBSumBrownNewA
        End Select
        ' The cut-off is copied after the Select, so with an unknown chromogen it takes whatever
        ' RGBSumBasic already held.
        CutOffRGBSum = RGBSumBasic

        RangeSelezionePositivaRed = DefaultRangeSelezionePositivaRed
        RangeSelezionePositivaGreen = DefaultRangeSelezionePositivaGreen
        RangeSelezionePositivaBlue = DefaultRangeSelezionePositivaBlue

        ColorFineTuningAA = DefaultColorFineTuningAA
        ColorFineTuningBB = DefaultColorFineTuningBB

        SalvaSetup()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Builds the magnifier images around (PrivateX, PrivateY) from BitmapConSoglia and
    ''' BitmapSenzaSoglia. DisplayBitmapBase shows either the thresholded view or, with Alt held, an
    ''' inverted view. DisplayBitmapConSoglia and DisplayBitmapSenzaSoglia are straight crops that
    ''' the blinking display alternates. Each source pixel maps to one destination pixel.
    ''' </summary>
    Private Sub ManagementBitmapIngrandimento(ByVal AltPressLoc As Boolean)
        Dim Colore As Color
        Dim i, j As Integer
        Dim I1, J1 As Integer

        Dim DimLato As Integer = ZoomSourceAreaSide
        ' The half-side is truncated; a side of 24 gives X − 12 to X + 11, i.e. 24 pixels, and
        ' a side of 23 gives 22. Near an edge the window is clamped, so fewer pixels are copied,
        ' the content starts at the bitmap's top-left, and the remaining pixels keep the new
        ' bitmap's initial colour.
        Dim PuntiMeta As Integer = DimLato \ 2
        Dim PuntiMetaMenoUno As Integer = PuntiMeta - 1
        DisplayBitmapBase = New Bitmap(DimLato, DimLato, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        i = 0
        j = 0

        PixelInizioCampionamentoX = PrivateX - PuntiMeta
        PixelFineCampionamentoX = PrivateX + PuntiMetaMenoUno
        PixelInizioCampionamentoY = PrivateY - PuntiMeta
        PixelFineCampionamentoY = PrivateY + PuntiMetaMenoUno

        If PixelInizioCampionamentoX < 0 Then PixelInizioCampionamentoX = 0
        If PixelInizioCampionamentoY < 0 Then PixelInizioCampionamentoY = 0
        If PixelFineCampionamentoX > (BitmapConSoglia.Width - 1) Then PixelFineCampionamentoX = BitmapConSoglia.Width - 1
        If PixelFineCampionamentoY > (BitmapConSoglia.Height - 1) Then PixelFineCampionamentoY = BitmapConSoglia.Height - 1

        ' In inverted mode a pixel painted in the mask colour shows its unthresholded source
        ' colour and every other pixel gets ColoreAreeMyInvertedMASK, so the positive areas appear
        ' in their real colours on a uniform ground.
        If AltPressLoc = True Then
            FlagImmagineIngranditaInvertita = True
            ' The outer loop walks columns and the inner loop rows; i and j are destination
            ' coordinates, with j going back to 0 at each new column.
            For I1 = PixelInizioCampionamentoX To PixelFineCampionamentoX
                For J1 = PixelInizioCampionamentoY To PixelFineCampionamentoY
                    Colore = BitmapConSoglia.GetPixel(I1, J1)
                    ' The match compares only red, green and blue, so alpha plays no part.
                    If Colore.R = ColoreAreeMyMASK.R And Colore.G = ColoreAreeMyMASK.G And Colore.B = ColoreAreeMyMASK.B Then
                        Colore = BitmapSenzaSoglia.GetPixel(I1, J1)
                        DisplayBitmapBase.SetPixel(i, j, Colore)
                        j = j + 1
                    Else
                        Colore = ColoreAreeMyInvertedMASK
                        DisplayBitmapBase.SetPixel(i, j, Colore)
                        j = j + 1
                    End If
                Next
                j = 0
                i = i + 1
            Next
        Else ' normale 
            FlagImmagineIngranditaInvertita = False
            For I1 = PixelInizioCampionamentoX To PixelFineCampionamentoX
                For J1 = PixelInizioCampionamentoY To PixelFineCampionamentoY
                    Colore = BitmapConSoglia.GetPixel(I1, J1)
                    DisplayBitmapBase.SetPixel(i, j, Colore)
                    j = j + 1
                Next
                j = 0
                i = i + 1
            Next
        End If
        ' Both crops are rebuilt on every call at the full window size; they use the same clamped
        ' window as the base image.
        DisplayBitmapConSoglia = New Bitmap(DimLato, DimLato, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        DisplayBitmapSenzaSoglia = New Bitmap(DimLato, DimLato, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

        i = 0
        j = 0
        For I1 = PixelInizioCampionamentoX To PixelFineCampionamentoX
            For J1 = PixelInizioCampionamentoY To PixelFineCampionamentoY
                Colore = BitmapConSoglia.GetPixel(I1, J1)
                DisplayBitmapConSoglia.SetPixel(i, j, Colore)
                Colore = BitmapSenzaSoglia.GetPixel(I1, J1)
                DisplayBitmapSenzaSoglia.SetPixel(i, j, Colore)
                j = j + 1
            Next
            j = 0
            i = i + 1
        Next

    End Sub
    ''' <summary>
    ''' Publishes the three images built by ManagementBitmapIngrandimento to their picture boxes, so
    ''' it must run after that method.
    ''' </summary>
    Private Sub SettaBitmapIngrandimento()
        IngrandimentoBase.Image = DisplayBitmapBase
        IngrandimentoConSoglia.Image = DisplayBitmapConSoglia
        IngrandimentoSenzaSoglia.Image = DisplayBitmapSenzaSoglia
    End Sub
    ''' <summary>
    ''' Sizes the three magnifier boxes to ZoomFinalAreaSide, stacks them at the screen centre and
    ''' hides them. For example a 1920-pixel-wide screen and a 300-pixel side give Left = 960 − 150
    ''' = 810. Since all three share one position, visibility alone decides which one shows.
    ''' </summary>
    Private Sub MagnificationZoomManagement()
        'Controlla la visualizzazione dei piccoli rettangolini di ingrandimento.
        IngrandimentoBase.Width = ZoomFinalAreaSide
        IngrandimentoBase.Height = ZoomFinalAreaSide
        IngrandimentoBase.Left = LarghezzaSchermoGlobale / 2 - IngrandimentoBase.Width / 2
        IngrandimentoBase.Top = (AltezzaSchermoGlobale / 2) - IngrandimentoBase.Height / 2
        IngrandimentoConSoglia.Width = IngrandimentoBase.Width
        IngrandimentoConSoglia.Height = IngrandimentoBase.Height
        IngrandimentoConSoglia.Left = IngrandimentoBase.Left
        IngrandimentoConSoglia.Top = IngrandimentoBase.Top
        IngrandimentoSenzaSoglia.Width = IngrandimentoBase.Width
        IngrandimentoSenzaSoglia.Height = IngrandimentoBase.Height
        IngrandimentoSenzaSoglia.Left = IngrandimentoBase.Left
        IngrandimentoSenzaSoglia.Top = IngrandimentoBase.Top

        IngrandimentoBase.Visible = False
        IngrandimentoConSoglia.Visible = False
        IngrandimentoSenzaSoglia.Visible = False
    End Sub
    ''' <summary>
    ''' Re-creates the six per-page total arrays with indices 0..6001, all zero. It runs at load and
    ''' at the start of each case, so totals never carry over between cases, and a page index above
    ''' 6001 would be out of range.
    ''' </summary>
    Private Sub RidimensionaAzzeraArrayTotalizzantiAutoNew()
        ReDim ContatoreAreaCellulePositiveBackgrounfOFF(6001)
        ReDim ContatoreCellulePositiveBackgroundOFF(6001)
        ReDim AreaMMQuadratiBackgroundOFF(6001)

        ReDim ContatoreAreaCellulePositiveBackgroundON(6001)
        ReDim ContatoreCellulePositiveBackgroundON(6001)
        ReDim AreaMMQuadratiBackgroundON(6001)
    End Sub
    ''' <summary>
    ''' Clears the measured rectangles: the count goes to zero and every rectangle array is
    ''' re-created with indices 0..NumeroMassimoRettangoli, all zero.
    ''' </summary>
    Private Sub SvuotaRidimensionaRettangoli()
        NumeroRettangoliMisuratiGlob = 0
        ReDim ArrayNumeroLinfocitiRettangoloGlob(NumeroMassimoRettangoli)
        ReDim ArrayCentroideXGlob(NumeroMassimoRettangoli)
        ReDim ArrayCentroideYGlob(NumeroMassimoRettangoli)
        ReDim ArrayX1Glob(NumeroMassimoRettangoli)
        ReDim ArrayY1Glob(NumeroMassimoRettangoli)
        ReDim ArrayX2Glob(NumeroMassimoRettangoli)
        ReDim ArrayY2Glob(NumeroMassimoRettangoli)
        ReDim TotalAreaGlob(NumeroMassimoRettangoli)
    End Sub
    ''' <summary>
    ''' Scans up to 99 area files of the current case and sums their results. The automatic totals
    ''' come from each file's header when its version is not 0, and the manual totals come from the
    ''' per-element records. The sums are stored as the global automatic or manual totals according
    ''' to FlagAnalysisType.
    ''' </summary>
    Private Sub RicapitolazioneGeneraleDatiAreaLinfocitaria()
        Dim cp, b As Integer
        Dim FreeFileL As Integer
        Dim FilePath As String
        Dim FileSearch As String
        Dim FileZoom As String
        Dim TitoloCasoLoc As String
        Dim ElementiPresentiNelFile As Integer
        Dim Asimmetria As Integer
        Dim LarghezzaMinAsimmetria As Integer
        Dim AltezzaMinAsimmetria As Integer
        Dim Area As Double
        Dim Larghezza As Integer
        Dim Altezza As Integer

        Dim FlagProceed As Integer = 0

        FreeFileL = FreeFile()
        Dim ValoreActiveAreaBatchAuto As Integer = 0
        Dim ValoreActiveAreaTotBatchAuto As Double = 0
        Dim AreaLinfocitariaMediaLoc As Single
        Dim AreaLinfocitariaTotaleLocale As Double = 0
        Dim AreaLinfocitariaTotaleVersione As Double
        Dim NumeroLinfocitiMisuratiVersione As Integer

        NumeroLinfocitiMisuratiGlobaliAuto = 0
        AreaLinfocitariaTotaleGlobaleAuto = 0
        NumeroLinfocitiMisuratiGlobaliManual = 0
        AreaLinfocitariaTotaleGlobaleManual = 0
        ' The last seven characters of the upper-cased scheduled name are dropped and rebuilt as a
        ' two-character index plus "M." and Ext2GlobalString. For a name such as SAMPLE01M.BMP the
        ' root is SAMPLE, and the files probed are SAMPLE01M., SAMPLE02M. and so on up to 99, each
        ' followed by Ext2GlobalString.
        FilePath = NomeFileSequenzaDiElaborazione(NumeroCasoInEsame, NumeroPaginaAttiva)
        FileSearch = UCase(OttieniNomeFile(FilePath))
        FilePath = PathFilesImmagini & "\" & MyLeft(FileSearch, Len(FileSearch) - 7)

        b = 1
        Do
            TitoloCasoLoc = Trim$(Str$(b))
            FileZoom = FilePath & CompletaNumero(TitoloCasoLoc, 2) & "M." & Ext2GlobalString
            ' Missing indices are skipped, so gaps in the numbering are allowed and every one of
            ' the 99 names is tried.
            If FileExists(FileZoom) Then
                FileOpen(FreeFileL, FileZoom, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                ReadFileCommonHeader(FreeFileL)
                ' The branch tests NumeroVersioneCommonHeader after the header read. Version 0
                ' means no totals follow: the active-page totals are zeroed instead and nothing is
                ' added to the automatic sums.
                If NumeroVersioneCommonHeader = 0 Then
                    AreaLinfocitariaTotaleVideataAttiva = 0
                    NumeroLinfocitiMisuratiVideataAttiva = 0
                Else
                    FileGet(FreeFileL, AreaLinfocitariaTotaleVersione)
                    FileGet(FreeFileL, NumeroLinfocitiMisuratiVersione) 'NumeroTotaleLinfocitiMisurati
                    ValoreActiveAreaTotBatchAuto = ValoreActiveAreaTotBatchAuto + AreaLinfocitariaTotaleVersione
                    ValoreActiveAreaBatchAuto = ValoreActiveAreaBatchAuto + NumeroLinfocitiMisuratiVersione
                End If
                ' Element records follow the count. Each starts with an integer marker: -1
                ' announces six further integers and any other value four, and a Double area
                ' closes the record. The integers are read mainly to move the file position
                ' forward.
                FileGet(FreeFileL, ElementiPresentiNelFile)
                If ElementiPresentiNelFile = 0 Then
                    FileClose(FreeFileL)
                Else
                    For cp = 1 To ElementiPresentiNelFile
                        FileGet(FreeFileL, Asimmetria)
                        If Asimmetria = -1 Then
                            FileGet(FreeFileL, LarghezzaMinAsimmetria)
                            FileGet(FreeFileL, AltezzaMinAsimmetria)
                            FileGet(FreeFileL, Larghezza)
                            FileGet(FreeFileL, Altezza)
                            FileGet(FreeFileL, LarghezzaMinAsimmetria)
                            FileGet(FreeFileL, AltezzaMinAsimmetria)
                        Else
                            FileGet(FreeFileL, LarghezzaMinAsimmetria)
                            FileGet(FreeFileL, AltezzaMinAsimmetria)
                            FileGet(FreeFileL, LarghezzaMinAsimmetria)
                            FileGet(FreeFileL, AltezzaMinAsimmetria)
                        End If

                        FileGet(FreeFileL, Area)
                        ' The marker's absolute value counts cells. A record with a positive area
                        ' adds that value to FlagProceed, and adds its area only when the marker
                        ' is not zero. For example markers -1 and 2 with areas 40 and 90 give
                        ' FlagProceed = 3 and a total of 130.
                        Asimmetria = Math.Abs(Asimmetria)
                        If Math.Sign(Area) = 1 Then
                            FlagProceed = FlagProceed + Asimmetria
                            If Asimmetria > 0 Then AreaLinfocitariaTotaleLocale = AreaLinfocitariaTotaleLocale + Area
                        End If
                    Next
                    FileClose(FreeFileL)
                End If
            End If
            b = b + 1
        Loop Until b > 99
        'Metti nelle variabili globali

        Select Case FlagAnalysisType
            ' Type 0 reports the header totals and type 1 the record totals. Both fall back to
            ' zero when nothing was counted, which also avoids dividing by zero for the local
            ' mean.
            Case 0
                If ValoreActiveAreaBatchAuto > 0 Then
                    AreaLinfocitariaMediaLoc = ValoreActiveAreaTotBatchAuto / ValoreActiveAreaBatchAuto
                    NumeroLinfocitiMisuratiGlobaliAuto = ValoreActiveAreaBatchAuto
                    AreaLinfocitariaTotaleGlobaleAuto = ValoreActiveAreaTotBatchAuto
                Else
                    NumeroLinfocitiMisuratiGlobaliAuto = 0
                    AreaLinfocitariaTotaleGlobaleAuto = 0
                End If

            Case 1
                If FlagProceed > 0 Then
                    AreaLinfocitariaMediaLoc = AreaLinfocitariaTotaleLocale / FlagProceed
                    NumeroLinfocitiMisuratiGlobaliManual = FlagProceed
                    AreaLinfocitariaTotaleGlobaleManual = AreaLinfocitariaTotaleLocale
                Else
                    NumeroLinfocitiMisuratiGlobaliManual = 0
                    AreaLinfocitariaTotaleGlobaleManual = 0
                End If

        End Select


    End Sub
    ''' <summary>
    ''' Grades the mean cell area against the reference area into bands 0 to 4, once for the active
    ''' page (FlagAutoOutOfRangeLocal) and once for the manual global totals
    ''' (FlagAutoOutOfRangeGlobal). Band 2 means within ± the threshold, 1 and 3 outside it but
    ''' inside the widened range, and 0 and 4 beyond it. The local flag is set to 2 straight away
    ''' when FlagActiveArea is 0 or no cell was measured.
    ''' </summary>
    Private Sub RicercaAutomaticaAreaOttimale(ByVal AnalysisTypeLoc As Integer)
        Dim AreaMediaStandard As Single
        Dim i1 As Integer
        Dim AutoOuldOfRangeMax As Single
        Dim AreaLinfocitariaMedia As Single
        Dim AreaLinfocitariaMediaManual As Single
        Dim QuartiliArray(4) As Single
        If FlagActiveArea = 0 Then
            FlagAutoOutOfRangeLocal = 2
            Exit Sub
        End If
        If NumeroLinfocitiMisuratiVideataAttiva <= 0 Then
            FlagAutoOutOfRangeLocal = 2
            Exit Sub
        End If

        ' 255 remains only when no band matches, such as a negative mean or a quotient that is not
        ' a number.
        FlagAutoOutOfRangeLocal = 255
        FlagAutoOutOfRangeGlobal = 255
        AreaMediaStandard = AreaDefaultCelluleAutocount
        ' Any AnalysisTypeLoc other than 0 or 1 leaves every bound at 0, so any non-negative mean
        ' then falls in band 4.
        Select Case AnalysisTypeLoc
            Case 0

                ' Example with reference 50, threshold 5 and AmpliamentoRangeGlobal 3: the bounds
                ' are 0, 42, 45, 55 and 58, so a mean of 56 gives band 3, 60 gives band 4 and 40
                ' gives band 0. Type 1 uses SogliaSegnalazioneColorataAreaOttimale instead of the
                ' Auto threshold.
                AutoOuldOfRangeMax = SogliaSegnalazioneColorataAreaOttimaleAuto + AmpliamentoRangeGlobal
                QuartiliArray(4) = AreaMediaStandard + AutoOuldOfRangeMax
                QuartiliArray(3) = AreaMediaStandard + SogliaSegnalazioneColorataAreaOttimaleAuto
                QuartiliArray(2) = AreaMediaStandard - SogliaSegnalazioneColorataAreaOttimaleAuto
                QuartiliArray(1) = AreaMediaStandard - AutoOuldOfRangeMax
                QuartiliArray(0) = 0
            Case 1
                AutoOuldOfRangeMax = SogliaSegnalazioneColorataAreaOttimale + AmpliamentoRangeGlobal
                QuartiliArray(4) = AreaMediaStandard + AutoOuldOfRangeMax
                QuartiliArray(3) = AreaMediaStandard + SogliaSegnalazioneColorataAreaOttimale
                QuartiliArray(2) = AreaMediaStandard - SogliaSegnalazioneColorataAreaOttimale
                QuartiliArray(1) = AreaMediaStandard - AutoOuldOfRangeMax
                QuartiliArray(0) = 0
        End Select
        ' Bands are scanned from the top down, and the first bound that the mean reaches wins.
        AreaLinfocitariaMedia = AreaLinfocitariaTotaleVideataAttiva / NumeroLinfocitiMisuratiVideataAttiva
        For i1 = 4 To 0 Step -1
            If AreaLinfocitariaMedia >= QuartiliArray(i1) Then
                FlagAutoOutOfRangeLocal = i1
                Exit For
            End If
        Next
        ' The manual quotient is computed even when no manual cell exists; with floating-point
        ' totals 0 / 0 is not a number, every comparison fails and the global flag stays 255.
        AreaLinfocitariaMediaManual = AreaLinfocitariaTotaleGlobaleManual / NumeroLinfocitiMisuratiGlobaliManual
        For i1 = 4 To 0 Step -1
            If AreaLinfocitariaMediaManual >= QuartiliArray(i1) Then
                FlagAutoOutOfRangeGlobal = i1
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Appends batch progress to the caption for interactive runs, for example case 3 of 12 shows
    ''' 25%. It then recomputes the area totals from the area files and keeps a copy of the active
    ''' page's total area.
    ''' </summary>
    Public Sub AggiornaTitoloFormAutoNew()
        Dim TestoLocale As String
        If FlagElaborazioneBatch = False Then
            TestoLocale = TitoloProgrammaBase & "  " & "(" & Trim(Str(CInt((NumeroCasoInEsame * 100) / ContaFileSelezionati))) & "%" & ")"
            Text = TestoLocale
        End If

        RicapitolazioneGeneraleDatiAreaLinfocitaria()

        System.Windows.Forms.Application.DoEvents()
        MemoriaAreaLinfocitariaTotaleVideataAttiva = AreaLinfocitariaTotaleVideataAttiva
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Marks the white balance as not done. -1 in the automatic and manual corrections is the
    ''' sentinel that ConteggiaAreeTrovate and the Load handler test before applying a balance.
    ''' </summary>
    Private Sub AzzeraVariabiliBianco()
        FlagPresenzaDatiBilanciamentoBianco = False
        CorrezioneBiancoRed = -1
        CorrezioneBiancoGreen = -1
        CorrezioneBiancoBlue = -1
        RedBiancoManuale = -1
        GreenBiancoManuale = -1
        BlueBiancoManuale = -1
    End Sub
    ''' <summary>
    ''' Zeroes the rectangle count and the active page's cell count and area; the rectangle arrays
    ''' themselves keep their size and contents.
    ''' </summary>
    Private Sub AzzeraRettangoli()
        NumeroRettangoliMisuratiGlob = 0
        NumeroLinfocitiMisuratiVideataAttiva = 0
        AreaLinfocitariaTotaleVideataAttiva = 0

    End Sub

    Private Sub LabelRetText1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Blinks the main picture between the unthresholded and thresholded images every 500 ms, and
    ''' mirrors the choice on the magnifier boxes while the magnifier is on. The stop flag is
    ''' checked only after a full cycle, so at least about one second always runs. DoEvents keeps
    ''' the UI responsive so a handler can set the flag. On exit the magnifier shows its base image.
    ''' </summary>
    Private Sub DisplayAlternatoFormAutoNew()

        Do
            ImmagineFormAutoNew.Image = BitmapSenzaSoglia
            If IngrandimentoOn = True Then
                IngrandimentoBase.Visible = False
                IngrandimentoConSoglia.Visible = False
                IngrandimentoSenzaSoglia.Visible = True
            End If

            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(500)
            ImmagineFormAutoNew.Image = BitmapConSoglia
            If IngrandimentoOn = True Then
                IngrandimentoBase.Visible = False
                IngrandimentoConSoglia.Visible = True
                IngrandimentoSenzaSoglia.Visible = False
            End If

            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(500)
            If FlagStopDisplayAlternatoFormAutoNew = True Then
                If IngrandimentoOn = True Then
                    IngrandimentoBase.Visible = True
                    IngrandimentoConSoglia.Visible = False
                    IngrandimentoSenzaSoglia.Visible = False
                End If
                Exit Do
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Classifies every pixel of the current page and redraws it. 255 paints natural colours only.
    ''' 0 and 8 build ArrayMaskElaborazioneAutoCount, paint it, split the image into NumeroTiles ×
    ''' NumeroTiles tiles and store per-tile densities and per-page totals. Case 8 routes the totals
    ''' to the OFF or ON arrays by FlagGestioneBackgroundPeriferico. Outside interactive analysis, a
    ''' density outside the cut-offs triggers one repeat with basic lightness and RGB sum, and the
    ''' repeat always ends the loop.
    ''' </summary>
    Private Sub ConteggiaAreeTrovate(ByVal TipoAnalisi As Byte)
        On Error GoTo ErrorHandler
        Dim IndiceAreaCelluleAutomatico As Integer = 0
        Dim Red, Green, Blue As Byte

        Dim i, j As Integer
        Dim a, b As Integer

        Dim Col As System.Drawing.Color
        Dim ColoreMemoria As System.Drawing.Color
        Dim MatrixDataMemory(,) As Byte
        Dim bit1 As System.Drawing.Bitmap
        Dim g As Graphics

        Dim NumeroLinfocitiNellArea As Integer
        Dim PrecisoneTestoluz As String
        Dim TestoTitolo As String
        Dim PixelTotaliTileMondo As Integer
        Dim PixelPositiviTileMondo As Integer
        Dim NumeroTotaleCelluleAutomatico As Single
        Dim AreaPositivaTotale As Double
        Dim AreaTotale As Double
        Dim AreaTile As Double
        Dim DensitàCurrent As Single
        Dim PercentualeCoperturaTotale As Single
        Dim FlagPassaggioAutomatico As Boolean = False
        Dim RitornoVisualizzazione As Boolean


        NumeroLinfocitiMisuratiLast = 0
        PixelTotaliTileMondo = 0
        PixelPositiviTileMondo = 0
        NumeroTotaleCelluleAutomatico = 0
        AreaPositivaTotale = 0
        AreaTotale = 0


        ' Names must be current before the masks are sized and LoadImageData runs, because both
        ' depend on the active page.
        OttieniNomiFileContatoreAutomaticoAutonew()
        ' Both masks are re-created zero-filled with one element more than the image in each
        ' direction, so no pixel is excluded until the AOI and filter steps mark it.
        ReDim ArrayMaskAOIGlobal(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
        ReDim ArrayMaskPixelEliminati(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
        LoadImageData(1)


        ' The first-pass block applies only to analysis type 0.
        If FlagAnalysisType = 0 Then  'elaborazione automatica standard
            ' FlagSiTrattaDelPrimoPassaggio è True solo se l'immagine passata è la prima della sequenza
            ' e non è ancora presente il file dati dell'immagine
            If FlagSiTrattaDelPrimoPassaggio = True Then
                ' The flag is consumed here, so the parameter reset and search run once per image
                ' data file. OttieniNomiFileContatoreAutomaticoAutonew raises it again only on the
                ' first read of a new file for which VerificaPresenzaFileImageData returns False.
                FlagSiTrattaDelPrimoPassaggio = False
                ' Speed 0 resets the masks and the white balance, restores the stored original
                ' matrices, balances again and keeps the basic RGB sum. Speed 1 resets the masks
                ' and runs the hue and saturation sweep of RicercaAutomaticaParametriAutoNew. Any
                ' other speed does neither.
                Select Case FlagAutomaticAnalysisSpeed
                    Case 0  'velocissimo
                        ResetColorMASKs()
                        SaveImageData(1)
                        AzzeraVariabiliBianco()
                        RecuperaDallaMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
                        AutoBianco() 'Esegue anche il salvataggio dei dati bianco
                        CutOffRGBSum = RGBSumBasic
                        SaveImageData(1)
                    Case 1  'lento (ricerca automatica dei parametri)
                        ResetColorMASKs()
                        SaveImageData(1)
                        Dim RitSelecAutoNew As Boolean = RicercaAutomaticaParametriAutoNew(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
                End Select
            End If
        End If

        ' Each pass restarts the counters and opens the progress message, which is closed only
        ' after the loop ends or in the error handler.
        Do
            PixelTotaliTileMondo = 0
            PixelPositiviTileMondo = 0
            NumeroTotaleCelluleAutomatico = 0
            AreaPositivaTotale = 0
            AreaTotale = 0
            ButtonsFormMessage = 0
            ApriFormMessage(2)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor 'metti la clessidra
            System.Windows.Forms.Application.DoEvents()
            TipoAnalisiInCorso = TipoAnalisi

            ' The working size is that of OriginalBitmap, and the unthresholded image used by the
            ' blinking display is that same bitmap object.
            BitmapWidth = OriginalBitmap.Width
            BitmapHeight = OriginalBitmap.Height
            BitmapSenzaSoglia = OriginalBitmap
            ReDim MatrixDataMemory(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale)


            OttieniNomiFileContatoreAutomaticoAutonew() 'necessita per recuperare Mask File etc
            ' The per-pixel code array has one element more than the bitmap in each direction and
            ' is re-created zero-filled on every pass.
            ReDim ArrayMaskElaborazioneAutoCount(BitmapWidth, BitmapHeight) 'AutoCount

            ' AOI data are loaded before the image data. The stored AOI type is kept in
            ' FlagTipoAOI, while GestioneTipoAOIAttiva may rewrite the active one according to the
            ' AOI count.
            LoadImageData(0) 'Carica dati dell'AOI 
            FlagTipoAOI = FlagTipoAOIAttiva
            FlagTipoAOIAttiva = GestioneTipoAOIAttiva(FlagTipoAOIAttiva) 'trasforma in standard in base al numero di AOI
            ' A last AOI with no points is dropped and the shortened list saved, so an empty
            ' polygon never reaches AOIManager.
            If ContaAOI > 0 Then
                If NumeroPuntiAOI(ContaAOI) = 0 Then
                    ContaAOI = ContaAOI - 1
                    SaveImageData(0)
                End If
            End If

            ' Each AOI with points is completed by CompletaPuntiAOI and passed to AOIManager,
            ' which works on ArrayMaskAOIGlobal, re-created here at the bitmap size.
            If ContaAOI > 0 Then
                ReDim ArrayMaskAOIGlobal(BitmapWidth, BitmapHeight)

                For IndiceAreaCelluleAutomatico = 1 To ContaAOI
                    If NumeroPuntiAOI(IndiceAreaCelluleAutomatico) > 0 Then
                        CompletaPuntiAOI(IndiceAreaCelluleAutomatico)
                        AOIManager(IndiceAreaCelluleAutomatico) 'aggiunge un poligono all'array AOI.Mask     
                    End If
                Next
            End If

            ' For AOI type 1 the mask is inverted: 0 becomes 1, any other value except 255 becomes
            ' 0, and 255 stays. Below, 0 marks pixels to analyse and 1 pixels coded as not
            ' analysed.
            If FlagTipoAOIAttiva = 1 And ContaAOI > 0 Then
                For i = 0 To BitmapWidth
                    For j = 0 To BitmapHeight
                        If ArrayMaskAOIGlobal(i, j) = 255 Then Continue For
                        If ArrayMaskAOIGlobal(i, j) = 0 Then
                            ArrayMaskAOIGlobal(i, j) = 1
                        Else
                            ArrayMaskAOIGlobal(i, j) = 0
                        End If
                    Next
                Next
            End If
            LoadImageData(1) 'MaskData - Carica dati dell'immagine


            ' A computed correction, anything but -1, is applied first. Otherwise a manual white
            ' reference, if set, is applied instead, and its red value is copied into
            ' CorrezioneBiancoRed, which is enough to clear the sentinel.
            If CorrezioneBiancoRed <> -1 Then
                EseguiBilanciamentoBianco(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount, CorrezioneBiancoRed, CorrezioneBiancoGreen, CorrezioneBiancoBlue)
            End If
            If CorrezioneBiancoRed = -1 Then
                If RedBiancoManuale <> -1 Then
                    EseguiBilanciamentoBianco(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount, RedBiancoManuale, GreenBiancoManuale, BlueBiancoManuale) '6.7
                    CorrezioneBiancoRed = RedBiancoManuale   '6.7
                End If
            End If
            ' Background modes 1 and 2 filter the peripheral zones before the crop; mode 0 skips
            ' the filter. The crop and active pixel size are then set for every mode.
            Select Case FlagGestioneBackgroundPeriferico
                Case 0
                Case 1 'White background: Gestisci segmento rettangolare                    
                    FiltraZonePeriferiche(1)
                Case 2 'Black background: Gestisci segmento rettangolare 
                    FiltraZonePeriferiche(2)
            End Select
            FiltraRettangoloeCrop()
            SettaPixelAttivo()
            ' These are the pixel dimensions used by every area conversion below, taken after
            ' SettaPixelAttivo.
            PixelX = PixelXAttivo
            PixelY = PixelYAttivo

            Select Case TipoAnalisi
                ' Natural view: every pixel is painted from the colour matrices, or black or
                ' yellow by display mode, and nothing is counted.
                Case 255 'elaborazione naturale
                    FlagToggleShowMask = False
                    bit1 = New Bitmap(BitmapWidth, BitmapHeight)
                    g = Graphics.FromImage(bit1)
                    MatrixDataMemory = MatriceOriginale
                    ColoreMemoria = ColoreAreeTrueColor
                    For i = 0 To BitmapWidth - 1
                        For j = 0 To BitmapHeight - 1

                            Select Case FlagModalitàVisualizzazione
                                Case 0 'standard
                                    ' RGB packs the three channels into one integer, and
                                    ' ColorTranslator.FromOle turns it back into an opaque Color.
                                    Col = ColorTranslator.FromOle(RGB(MatriceOriginaleRed(i, j), MatriceOriginaleGreen(i, j), MatriceOriginaleBlue(i, j))) 'passa da integer a Color 
                                Case 1 'nero
                                    Col = Color.Black
                                Case 2 'giallo
                                    Col = Color.Yellow

                            End Select

                            bit1.SetPixel(i, j, Col)
                        Next
                    Next

                    OperazioniFinaliAutocount(0, bit1)
                    System.Windows.Forms.Application.DoEvents()
                Case 0
                    'elaborazione con MASK
                    FlagToggleShowMask = True
                    ' The mask view starts from a blank bitmap the size of OriginalBitmap, and
                    ' every pixel is then painted according to its code.
                    bit1 = New Bitmap(BitmapWidth, BitmapHeight)
                    g = Graphics.FromImage(bit1)
                    MatrixDataMemory = MatriceOriginale
                    ColoreMemoria = ColoreAreeMyMASK
                    StatisticaRGBPixelImmagine(5, BitmapWidth - 1, BitmapHeight - 1, 0, True)
                    PixelTotaliTileMondo = 0
                    For i = 0 To BitmapWidth - 1
                        For j = 0 To BitmapHeight - 1
                            ' Code precedence for each pixel: inside the analysed area the mask
                            ' gives 1 or 0. An AOI pixel becomes 2, an eliminated pixel outside
                            ' AOIs becomes 3, and a pixel that is both becomes 2. An AOI value of
                            ' 255 overrides everything with 255.
                            ArrayMaskElaborazioneAutoCount(i, j) = 0
                            If ArrayMaskAOIGlobal(i, j) = 0 And ArrayMaskPixelEliminati(i, j) = 0 Then
                                ' This count of analysed pixels is provisional; it can be replaced
                                ' by NuovaElaborazioneComposita and is recomputed from the tile
                                ' sums further down.
                                PixelTotaliTileMondo = PixelTotaliTileMondo + 1
                                Red = MatriceOriginaleRed(i, j) 'valore puntualizzato dei colori
                                Green = MatriceOriginaleGreen(i, j)
                                Blue = MatriceOriginaleBlue(i, j)

                                If SetMyMASK(Red, Green, Blue) = 1 Then
                                    ArrayMaskElaborazioneAutoCount(i, j) = 1
                                Else
                                    ArrayMaskElaborazioneAutoCount(i, j) = 0
                                End If
                            End If
                            If ArrayMaskAOIGlobal(i, j) = 1 And ArrayMaskPixelEliminati(i, j) = 0 Then
                                ArrayMaskElaborazioneAutoCount(i, j) = 2
                            End If
                            If ArrayMaskPixelEliminati(i, j) = 1 And ArrayMaskAOIGlobal(i, j) = 0 Then
                                ArrayMaskElaborazioneAutoCount(i, j) = 3
                            End If
                            If ArrayMaskAOIGlobal(i, j) = 1 And ArrayMaskPixelEliminati(i, j) = 1 Then
                                ArrayMaskElaborazioneAutoCount(i, j) = 2
                            End If
                            If ArrayMaskAOIGlobal(i, j) = 255 Then
                                ArrayMaskElaborazioneAutoCount(i, j) = 255
                            End If
                        Next
                    Next
                    ' On the first pass outside interactive analysis, the colour selections are
                    ' cleared and the code array goes to NuovaElaborazioneComposita. On the repeat
                    ' pass FlagPassaggioAutomatico is True, so this step is skipped.
                    If FlagAnalysisType = 0 And FlagPassaggioAutomatico = False Then '(solo in full automatic)
                        ContaSelezioniColori = 0
                        PixelTotaliTileMondo = NuovaElaborazioneComposita(BitmapWidth, BitmapHeight, ArrayMaskElaborazioneAutoCount)
                    End If
                    ' Optional cleaning of the code array, applied whenever FlagLayerMaskCleaning
                    ' is positive, on both passes.
                    If FlagLayerMaskCleaning > 0 Then
                        CleanLayerMask(BitmapWidth, BitmapHeight, ArrayMaskElaborazioneAutoCount)
                    End If
                    Dim ArrayTileAreaPositivaTotale(,) As Integer
                    Dim ArrayTileAreaNonEseguitiCelluleTotali(,) As Integer
                    Dim ArrayTileAreaPositivaCelluleTotali(,) As Integer
                    Dim PxSpazioLuz As Integer
                    Dim PySpazioLuz As Integer
                    Dim ArrayInizioSpazioLuzX() As Integer
                    Dim ArrayInizioSpazioLuzY() As Integer
                    Dim ArrayFineSpazioLuzX() As Integer
                    Dim ArrayFineSpazioLuzY() As Integer


                    ReDim ArrayTileAreaPositivaTotale(NumeroTiles, NumeroTiles)
                    ReDim ArrayTileAreaPositivaCelluleTotali(NumeroTiles, NumeroTiles)
                    ReDim ArrayTileAreaNonEseguitiCelluleTotali(NumeroTiles, NumeroTiles)

                    ' Tile edges: tile 1 spans 0..Px and tile k spans (k − 1)·Px + 1..k·Px, with
                    ' the last end clamped to the last column; Px is width / NumeroTiles rounded
                    ' by CInt. Width 1000 with 3 tiles gives Px 333 and columns 0–333, 334–666 and
                    ' 667–999, so the first tile is one column wider. Width 1002 gives Px 334 and
                    ' the last end 1002 clamped to 1001.
                    PxSpazioLuz = CInt(BitmapWidth / NumeroTiles)
                    PySpazioLuz = CInt(BitmapHeight / NumeroTiles)
                    ReDim ArrayInizioSpazioLuzX(NumeroTiles)
                    ReDim ArrayInizioSpazioLuzY(NumeroTiles)
                    ReDim ArrayFineSpazioLuzX(NumeroTiles)
                    ReDim ArrayFineSpazioLuzY(NumeroTiles)

                    NumeroLinfocitiNellArea = 0
                    ArrayInizioSpazioLuzX(1) = 0
                    ArrayFineSpazioLuzX(1) = PxSpazioLuz
                    ' NumeroLinfocitiNellArea serves here only as the running offset k·Px.
                    For i = 2 To NumeroTiles
                        NumeroLinfocitiNellArea = NumeroLinfocitiNellArea + PxSpazioLuz
                        ArrayInizioSpazioLuzX(i) = NumeroLinfocitiNellArea + 1
                        ArrayFineSpazioLuzX(i) = NumeroLinfocitiNellArea + 1 + (PxSpazioLuz - 1)
                    Next
                    If ArrayFineSpazioLuzX(NumeroTiles) > (BitmapWidth - 1) Then ArrayFineSpazioLuzX(NumeroTiles) = BitmapWidth - 1
                    NumeroLinfocitiNellArea = 0
                    ArrayInizioSpazioLuzY(1) = 0
                    ArrayFineSpazioLuzY(1) = PySpazioLuz

                    ' Rows are split in the same way with Py, and the last row end is clamped to
                    ' the last row.
                    For j = 2 To NumeroTiles
                        NumeroLinfocitiNellArea = NumeroLinfocitiNellArea + PySpazioLuz
                        ArrayInizioSpazioLuzY(j) = NumeroLinfocitiNellArea + 1
                        ArrayFineSpazioLuzY(j) = NumeroLinfocitiNellArea + 1 + (PySpazioLuz - 1)
                    Next
                    If ArrayFineSpazioLuzY(NumeroTiles) > (BitmapHeight - 1) Then ArrayFineSpazioLuzY(NumeroTiles) = BitmapHeight - 1
                    ' b indexes tile columns and a tile rows. Every pixel of a tile adds to its
                    ' total, excluded pixels (code 255 or eliminated) are counted apart, code 1
                    ' pixels count as positive, and every pixel is painted by its code.
                    For b = 1 To NumeroTiles
                        For a = 1 To NumeroTiles
                            ArrayTileAreaNonEseguitiCelluleTotali(b, a) = 0
                            ArrayTileAreaPositivaTotale(b, a) = 0
                            ArrayTileAreaPositivaCelluleTotali(b, a) = 0

                            For i = ArrayInizioSpazioLuzX(b) To ArrayFineSpazioLuzX(b)

                                For j = ArrayInizioSpazioLuzY(a) To ArrayFineSpazioLuzY(a)
                                    ArrayTileAreaNonEseguitiCelluleTotali(b, a) = ArrayTileAreaNonEseguitiCelluleTotali(b, a) + 1
                                    If ArrayMaskElaborazioneAutoCount(i, j) = 255 Or ArrayMaskPixelEliminati(i, j) = 1 Then 'CELLULE NON ANALIZZATE
                                        ArrayTileAreaPositivaTotale(b, a) = ArrayTileAreaPositivaTotale(b, a) + 1
                                    End If
                                    ' Painting by code: 0 shows the background by display mode,
                                    ' from the test-image matrices when FlagTestImageFile is set.
                                    ' 1 uses the positive colour, 2 ColoreAOI, 3
                                    ' ColoreAreeSbiancate1 and 255 ColoreAOIAzzerate1.
                                    Select Case ArrayMaskElaborazioneAutoCount(i, j)
                                        Case 0
                                            Select Case FlagModalitàVisualizzazione
                                                Case 0 'standard
                                                    If FlagTestImageFile = False Then
                                                        Red = MatriceOriginaleRed(i, j)
                                                        Green = MatriceOriginaleGreen(i, j)
                                                        Blue = MatriceOriginaleBlue(i, j)
                                                    Else
                                                        Red = MatriceOriginaleRedTestImage(i, j)
                                                        Green = MatriceOriginaleGreenTestImage(i, j)
                                                        Blue = MatriceOriginaleBlueTestImage(i, j)
                                                    End If
                                                    Col = ColorTranslator.FromOle(RGB(Red, Green, Blue)) 'passa da integer a Color 
                                                Case 1 'nero
                                                    Col = Color.Black
                                                Case 2 'giallo
                                                    Col = Color.Yellow
                                            End Select

                                            bit1.SetPixel(i, j, Col)
                                        Case 1
                                            ArrayTileAreaPositivaCelluleTotali(b, a) = ArrayTileAreaPositivaCelluleTotali(b, a) + 1
                                            Red = MatriceOriginaleRed(i, j)
                                            Green = MatriceOriginaleGreen(i, j)
                                            Blue = MatriceOriginaleBlue(i, j)
                                            Select Case FlagModalitàVisualizzazione
                                                Case 0 'standard
                                                    Col = ColoreAreeMyMASK
                                                Case 1 'nero
                                                    Col = ColorTranslator.FromOle(RGB(Red, Green, Blue)) 'passa da integer a Color 
                                                Case 2 'giallo
                                                    Col = Color.Red
                                            End Select
                                            bit1.SetPixel(i, j, Col)
                                        Case 2
                                            bit1.SetPixel(i, j, ColoreAOI) 'AOI non eseguito
                                        Case 3
                                            bit1.SetPixel(i, j, ColoreAreeSbiancate1)
                                        Case 255 'AOI eseguita
                                            bit1.SetPixel(i, j, ColoreAOIAzzerate1)
                                    End Select
                                Next
                            Next
                        Next
                    Next

                    For b = 1 To NumeroTiles
                        For a = 1 To NumeroTiles
                            ' Analysed pixels per tile are all tile pixels minus the excluded
                            ' ones; pixels coded 2 are not in the subtraction.
                            ArrayTileAreaNonEseguitiCelluleTotali(b, a) = ArrayTileAreaNonEseguitiCelluleTotali(b, a) - ArrayTileAreaPositivaTotale(b, a)
                        Next
                    Next
                    PixelTotaliTileMondo = 0
                    PixelPositiviTileMondo = 0
                    For b = 1 To NumeroTiles
                        For a = 1 To NumeroTiles
                            ' Each tile's density, in cells per mm², is stored at the next
                            ' ContatoreTilesElaborati slot under IndiceTipoBackgroundTile. The
                            ' counter is reset only by ElaborazioneAnalisiBatchFormAutoNew, so
                            ' slots accumulate over all pages of a case.
                            PixelTotaliTileMondo = PixelTotaliTileMondo + ArrayTileAreaNonEseguitiCelluleTotali(b, a)
                            PixelPositiviTileMondo = PixelPositiviTileMondo + ArrayTileAreaPositivaCelluleTotali(b, a)
                            ContatoreTilesElaborati = ContatoreTilesElaborati + 1


                            ' Example: 1,000,000 analysed pixels of 0.5 × 0.5 µm give 250,000 µm²,
                            ' i.e. 0.25 mm². 40,000 positive pixels give 10,000 µm², which with a
                            ' reference cell area of 50 µm² is 200 cells, or 800 cells per mm².
                            AreaTotale = ArrayTileAreaNonEseguitiCelluleTotali(b, a) * PixelX * PixelY
                            AreaTile = AreaTotale / 1000000 'da µm² a mm²

                            AreaPositivaTotale = ArrayTileAreaPositivaCelluleTotali(b, a) * PixelX * PixelY
                            NumeroTotaleCelluleAutomatico = AreaPositivaTotale / AreaDefaultCelluleAutocount
                            DensitàCellulePositiveTile(IndiceTipoBackgroundTile, ContatoreTilesElaborati) = NumeroTotaleCelluleAutomatico / AreaTile
                        Next
                    Next
                    ' Page totals are the sums over all tiles, so they exclude the same pixels the
                    ' tiles do.
                    AreaTotale = PixelTotaliTileMondo * PixelX * PixelY
                    AreaTile = AreaTotale / 1000000 'da µm² a mm²

                    AreaPositivaTotale = PixelPositiviTileMondo * PixelX * PixelY
                    NumeroTotaleCelluleAutomatico = AreaPositivaTotale / AreaDefaultCelluleAutocount
                    DensitàCurrent = NumeroTotaleCelluleAutomatico / AreaTile

                    ' This mask pass always writes the OFF arrays at the active page index,
                    ' whatever the background mode.
                    ContatoreAreaCellulePositiveBackgrounfOFF(NumeroPaginaAttiva) = AreaPositivaTotale
                    ContatoreCellulePositiveBackgroundOFF(NumeroPaginaAttiva) = NumeroTotaleCelluleAutomatico
                    AreaMMQuadratiBackgroundOFF(NumeroPaginaAttiva) = AreaTile

                    OperazioniFinaliAutocount(0, bit1)
                    System.Windows.Forms.Application.DoEvents()
                ' Tile pass used by the batch. Its classification is that of the mask pass except
                ' for AOI value 255, and the page totals go to the OFF or ON arrays by background
                ' mode.
                Case 8 'tile con gestione bianco
                    bit1 = New Bitmap(BitmapWidth, BitmapHeight)
                    g = Graphics.FromImage(bit1)
                    MatrixDataMemory = MatriceOriginale
                    ColoreMemoria = ColoreAreeMyMASK
                    StatisticaRGBPixelImmagine(5, BitmapWidth - 1, BitmapHeight - 1, 0, True)
                    PixelTotaliTileMondo = 0

                    For i = 0 To BitmapWidth - 1
                        For j = 0 To BitmapHeight - 1
                            ArrayMaskElaborazioneAutoCount(i, j) = 0
                            If ArrayMaskAOIGlobal(i, j) = 0 And ArrayMaskPixelEliminati(i, j) = 0 Then
                                PixelTotaliTileMondo = PixelTotaliTileMondo + 1
                                Red = MatriceOriginaleRed(i, j) 'valore puntualizzato dei colori
                                Green = MatriceOriginaleGreen(i, j)
                                Blue = MatriceOriginaleBlue(i, j)

                                If SetMyMASK(Red, Green, Blue) = 1 Then
                                    ArrayMaskElaborazioneAutoCount(i, j) = 1
                                Else
                                    ArrayMaskElaborazioneAutoCount(i, j) = 0
                                End If
                            End If
                            If ArrayMaskAOIGlobal(i, j) = 1 And ArrayMaskPixelEliminati(i, j) = 0 Then
                                ArrayMaskElaborazioneAutoCount(i, j) = 2
                            End If
                            If ArrayMaskPixelEliminati(i, j) = 1 And ArrayMaskAOIGlobal(i, j) = 0 Then
                                ArrayMaskElaborazioneAutoCount(i, j) = 3
                            End If
                            If ArrayMaskAOIGlobal(i, j) = 1 And ArrayMaskPixelEliminati(i, j) = 1 Then
                                ArrayMaskElaborazioneAutoCount(i, j) = 2
                            End If
                            If ArrayMaskAOIGlobal(i, j) = 255 Then
                                ' Here AOI value 255 maps to code 2, so those pixels are painted
                                ' with ColoreAOI.
                                ArrayMaskElaborazioneAutoCount(i, j) = 2
                            End If
                        Next
                    Next
                    If FlagAnalysisType = 0 And FlagPassaggioAutomatico = False Then '(solo in full automatic)
                        ContaSelezioniColori = 0
                        PixelTotaliTileMondo = NuovaElaborazioneComposita(BitmapWidth, BitmapHeight, ArrayMaskElaborazioneAutoCount)
                    End If
                    If FlagLayerMaskCleaning > 0 Then
                        CleanLayerMask(BitmapWidth, BitmapHeight, ArrayMaskElaborazioneAutoCount)
                    End If
                    Dim ArrayTileAreaPositivaTotale(,) As Integer
                    Dim ArrayTileAreaNonEseguitiCelluleTotali(,) As Integer
                    Dim ArrayTileAreaPositivaCelluleTotali(,) As Integer
                    Dim PxSpazioLuz As Integer
                    Dim PySpazioLuz As Integer
                    Dim ArrayInizioSpazioLuzX() As Integer
                    Dim ArrayInizioSpazioLuzY() As Integer
                    Dim ArrayFineSpazioLuzX() As Integer
                    Dim ArrayFineSpazioLuzY() As Integer

                    ReDim ArrayTileAreaPositivaTotale(NumeroTiles, NumeroTiles)
                    ReDim ArrayTileAreaPositivaCelluleTotali(NumeroTiles, NumeroTiles)
                    ReDim ArrayTileAreaNonEseguitiCelluleTotali(NumeroTiles, NumeroTiles)

                    PxSpazioLuz = CInt(BitmapWidth / NumeroTiles)
                    PySpazioLuz = CInt(BitmapHeight / NumeroTiles)
                    ReDim ArrayInizioSpazioLuzX(NumeroTiles)
                    ReDim ArrayInizioSpazioLuzY(NumeroTiles)
                    ReDim ArrayFineSpazioLuzX(NumeroTiles)
                    ReDim ArrayFineSpazioLuzY(NumeroTiles)

                    NumeroLinfocitiNellArea = 0
                    ArrayInizioSpazioLuzX(1) = 0
                    ArrayFineSpazioLuzX(1) = PxSpazioLuz
                    For i = 2 To NumeroTiles
                        NumeroLinfocitiNellArea = NumeroLinfocitiNellArea + PxSpazioLuz
                        ArrayInizioSpazioLuzX(i) = NumeroLinfocitiNellArea + 1
                        ArrayFineSpazioLuzX(i) = NumeroLinfocitiNellArea + 1 + (PxSpazioLuz - 1)
                    Next
                    If ArrayFineSpazioLuzX(NumeroTiles) > (BitmapWidth - 1) Then ArrayFineSpazioLuzX(NumeroTiles) = BitmapWidth - 1
                    NumeroLinfocitiNellArea = 0
                    ArrayInizioSpazioLuzY(1) = 0
                    ArrayFineSpazioLuzY(1) = PySpazioLuz
                    For j = 2 To NumeroTiles
                        NumeroLinfocitiNellArea = NumeroLinfocitiNellArea + PySpazioLuz
                        ArrayInizioSpazioLuzY(j) = NumeroLinfocitiNellArea + 1
                        ArrayFineSpazioLuzY(j) = NumeroLinfocitiNellArea + 1 + (PySpazioLuz - 1)
                    Next
                    If ArrayFineSpazioLuzY(NumeroTiles) > (BitmapHeight - 1) Then ArrayFineSpazioLuzY(NumeroTiles) = BitmapHeight - 1
                    For b = 1 To NumeroTiles
                        For a = 1 To NumeroTiles
                            ArrayTileAreaNonEseguitiCelluleTotali(b, a) = 0
                            ArrayTileAreaPositivaTotale(b, a) = 0
                            ArrayTileAreaPositivaCelluleTotali(b, a) = 0

                            For i = ArrayInizioSpazioLuzX(b) To ArrayFineSpazioLuzX(b)

                                For j = ArrayInizioSpazioLuzY(a) To ArrayFineSpazioLuzY(a)
                                    ArrayTileAreaNonEseguitiCelluleTotali(b, a) = ArrayTileAreaNonEseguitiCelluleTotali(b, a) + 1
                                    If ArrayMaskElaborazioneAutoCount(i, j) = 255 Or ArrayMaskPixelEliminati(i, j) = 1 Then 'CELLULE NON ANALIZZATE
                                        ArrayTileAreaPositivaTotale(b, a) = ArrayTileAreaPositivaTotale(b, a) + 1
                                    End If

                                    Select Case ArrayMaskElaborazioneAutoCount(i, j)
                                        Case 0
                                            Select Case FlagModalitàVisualizzazione
                                                Case 0 'standard
                                                    If FlagTestImageFile = False Then
                                                        Red = MatriceOriginaleRed(i, j)
                                                        Green = MatriceOriginaleGreen(i, j)
                                                        Blue = MatriceOriginaleBlue(i, j)
                                                    Else
                                                        Red = MatriceOriginaleRedTestImage(i, j)
                                                        Green = MatriceOriginaleGreenTestImage(i, j)
                                                        Blue = MatriceOriginaleBlueTestImage(i, j)
                                                    End If
                                                    Col = ColorTranslator.FromOle(RGB(Red, Green, Blue)) 'passa da integer a Color 
                                                Case 1 'nero
                                                    Col = Color.Black
                                                Case 2 'giallo
                                                    Col = Color.Yellow
                                            End Select

                                            bit1.SetPixel(i, j, Col)
                                        Case 1
                                            ArrayTileAreaPositivaCelluleTotali(b, a) = ArrayTileAreaPositivaCelluleTotali(b, a) + 1
                                            Red = MatriceOriginaleRed(i, j)
                                            Green = MatriceOriginaleGreen(i, j)
                                            Blue = MatriceOriginaleBlue(i, j)
                                            Select Case FlagModalitàVisualizzazione
                                                Case 0 'standard
                                                    Col = ColoreAreeMyMASK
                                                Case 1 'nero
                                                    Col = ColorTranslator.FromOle(RGB(Red, Green, Blue)) 'passa da integer a Color 
                                                Case 2 'giallo
                                                    Col = Color.Red
                                            End Select
                                            bit1.SetPixel(i, j, Col)
                                        Case 2
                                            bit1.SetPixel(i, j, ColoreAOI) 'AOI non eseguito
                                        Case 3
                                            bit1.SetPixel(i, j, ColoreAreeSbiancate1)
                                        Case 255 'AOI eseguita
                                            bit1.SetPixel(i, j, ColoreAOIAzzerate1)
                                    End Select
                                Next
                            Next
                        Next
                    Next

                    ' Same subtraction, per-tile densities and tile sums as in the mask pass.
                    For b = 1 To NumeroTiles
                        For a = 1 To NumeroTiles
                            ArrayTileAreaNonEseguitiCelluleTotali(b, a) = ArrayTileAreaNonEseguitiCelluleTotali(b, a) - ArrayTileAreaPositivaTotale(b, a)
                        Next
                    Next
                    PixelTotaliTileMondo = 0
                    PixelPositiviTileMondo = 0
                    For b = 1 To NumeroTiles
                        For a = 1 To NumeroTiles
                            PixelTotaliTileMondo = PixelTotaliTileMondo + ArrayTileAreaNonEseguitiCelluleTotali(b, a)
                            PixelPositiviTileMondo = PixelPositiviTileMondo + ArrayTileAreaPositivaCelluleTotali(b, a)
                            ContatoreTilesElaborati = ContatoreTilesElaborati + 1

                            AreaTotale = ArrayTileAreaNonEseguitiCelluleTotali(b, a) * PixelX * PixelY
                            AreaTile = AreaTotale / 1000000 'da µm² a mm²

                            AreaPositivaTotale = ArrayTileAreaPositivaCelluleTotali(b, a) * PixelX * PixelY
                            NumeroTotaleCelluleAutomatico = AreaPositivaTotale / AreaDefaultCelluleAutocount
                            DensitàCellulePositiveTile(IndiceTipoBackgroundTile, ContatoreTilesElaborati) = NumeroTotaleCelluleAutomatico / AreaTile
                        Next
                    Next
                    'dato comune
                    If FlagGestioneBackgroundPeriferico = 0 Then
                        ' With no background removal the totals go to the OFF arrays, and
                        ' otherwise to the ON arrays. The batch calls this case first with the
                        ' mode forced to 0 and then with the saved mode, so both sets are filled
                        ' for each page.
                        AreaTotale = PixelTotaliTileMondo * PixelX * PixelY
                        AreaTile = AreaTotale / 1000000 'da µm² a mm²

                        AreaPositivaTotale = PixelPositiviTileMondo * PixelX * PixelY
                        NumeroTotaleCelluleAutomatico = AreaPositivaTotale / AreaDefaultCelluleAutocount
                        DensitàCurrent = NumeroTotaleCelluleAutomatico / AreaTile

                        ContatoreAreaCellulePositiveBackgrounfOFF(NumeroPaginaAttiva) = AreaPositivaTotale
                        ContatoreCellulePositiveBackgroundOFF(NumeroPaginaAttiva) = NumeroTotaleCelluleAutomatico

                        AreaMMQuadratiBackgroundOFF(NumeroPaginaAttiva) = AreaTile
                        AreaMMQuadratiBackgroundOFF(NumeroPaginaAttiva) = AreaTotale / 1000000 'da µm² a mm²


                        ContatoreAreaCellulePositiveBackgrounfOFF(NumeroPaginaAttiva) = AreaPositivaTotale
                        ContatoreCellulePositiveBackgroundOFF(NumeroPaginaAttiva) = NumeroTotaleCelluleAutomatico


                    End If
                    If FlagGestioneBackgroundPeriferico > 0 Then
                        AreaTotale = PixelTotaliTileMondo * PixelX * PixelY
                        AreaTile = AreaTotale / 1000000 'da µm² a mm²

                        AreaPositivaTotale = PixelPositiviTileMondo * PixelX * PixelY
                        NumeroTotaleCelluleAutomatico = AreaPositivaTotale / AreaDefaultCelluleAutocount
                        DensitàCurrent = NumeroTotaleCelluleAutomatico / AreaTile

                        AreaMMQuadratiBackgroundON(NumeroPaginaAttiva) = AreaTile
                        AreaMMQuadratiBackgroundON(NumeroPaginaAttiva) = AreaTotale / 1000000 'da µm² a mm²


                        ContatoreAreaCellulePositiveBackgroundON(NumeroPaginaAttiva) = AreaPositivaTotale
                        ContatoreCellulePositiveBackgroundON(NumeroPaginaAttiva) = NumeroTotaleCelluleAutomatico

                    End If

                    ' The density for the range test divides by the OFF area stored for this page,
                    ' which in the batch flow the preceding OFF pass has already written.
                    DensitàCurrent = NumeroTotaleCelluleAutomatico / AreaMMQuadratiBackgroundOFF(NumeroPaginaAttiva)
                    OperazioniFinaliAutocount(0, bit1)
                    System.Windows.Forms.Application.DoEvents()
            End Select

            ' Share of positive pixels among analysed pixels, computed after every case.
            PercentualeCoperturaTotale = (PixelPositiviTileMondo * 100) / PixelTotaliTileMondo
            ' Interactive analysis always stops after one pass.
            If FlagAnalysisType = 1 Then Exit Do 'al primo passaggio esce
            If FlagPassaggioAutomatico = True Then 'al secondo passaggio entra: il programma crea una pagina form con le maschere trovate
                If FlagElaborazioneBatch = False Then
                    RitornoVisualizzazione = VisualizzaImmagineElaborazioneAutomatica(AreaPositivaTotale, NumeroTotaleCelluleAutomatico, DensitàCurrent)
                End If
                Exit Do
            Else
                ' Batch: an in-range density ends the loop at once. Otherwise lightness and RGB
                ' sum fall back to their basic values and are saved, and the loop repeats once
                ' with FlagPassaggioAutomatico set; that repeat always exits.
                If FlagElaborazioneBatch = True Then
                    If DensitàCurrent >= CutOffDensitàMinimaCelluleTrovate And DensitàCurrent <= CutOffDensitàMassimaCelluleTrovate Then
                        Exit Do
                    Else
                        LitMaxSetup = LightnessMaxBasic
                        CutOffRGBSum = RGBSumBasic
                        SaveImageData(1)
                        FlagPassaggioAutomatico = True
                    End If
                Else
                    'elaborazione interattiva singola
                    If DensitàCurrent >= CutOffDensitàMinimaCelluleTrovate And DensitàCurrent <= CutOffDensitàMassimaCelluleTrovate Then
                        ' An in-range interactive run shows the composite result before leaving;
                        ' an out-of-range one repeats with basic values and shows it on the
                        ' repeat.
                        RitornoVisualizzazione = VisualizzaImmagineElaborazioneAutomatica(AreaPositivaTotale, NumeroTotaleCelluleAutomatico, DensitàCurrent)
                        Exit Do
                    Else
                        LitMaxSetup = LightnessMaxBasic
                        CutOffRGBSum = RGBSumBasic
                        SaveImageData(1)
                        FlagPassaggioAutomatico = True
                    End If
                End If
            End If
        Loop
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ChiudiFormMessage()
        System.Windows.Forms.Application.DoEvents()

        ' For administrators in analysis type 0 the caption is replaced with the region count, the
        ' RGB cut-off and the lightness range.
        If FlagAdministratorEnabled_2 = True Then
            If FlagAnalysisType = 0 Then
                If NumeroLinfocitiMisuratiVideataAttiva > 0 Then
                    PrecisoneTestoluz = Str(CSng(AreaLinfocitariaTotaleVideataAttiva / NumeroLinfocitiMisuratiVideataAttiva))
                Else
                    PrecisoneTestoluz = "0"
                End If
                TestoTitolo = "NumReg = " & Trim$(Str$(NumReg)) & " / RGBsum cut-off = " & Trim$(Str$(CutOffRGBSum)) & " / Lightness = " & Str(LitMinSetup) & " -" & Str(LitMaxSetup)
                Text = TestoTitolo
            End If
        End If

        Exit Sub

' On error the cursor is restored and the progress message closed before the error is reported and
' the program ends.
ErrorHandler:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ChiudiFormMessage()
        System.Windows.Forms.Application.DoEvents()

        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (AutoCount_GeneralCounter_Autonew)"
        rit = DisplayMessaggio(TestoMessaggio, 0)

        End


    End Sub
    ''' <summary>
    ''' Builds and shows the final composite for the automatic count. Original colours are drawn
    ''' from the matrices, then each pixel is recoloured by its code, using the thresholded image to
    ''' tell pixels painted in ColoreLimiteTrovato from the rest. It also stores the page's positive
    ''' area and cell count, saves the area file and refreshes the totals. It returns False at the
    ''' end and after a caught error.
    ''' </summary>
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> _
    Private Function VisualizzaImmagineElaborazioneAutomatica(ByVal AreaCellulePositiveLoc As Double, ByVal NumeroCellulePositiveLoc As Single, ByVal DensitàCellulePositiveLoc As Single) As Boolean
        Dim PictFormAttendereNew As System.Windows.Forms.Form = Nothing
        On Error GoTo ErrorHandler
        VisualizzaImmagineElaborazioneAutomatica = True
        Dim i As Integer, j As Integer
        Dim ColoreMask As System.Drawing.Color
        Dim ColoreMemoria As System.Drawing.Color
        Dim ColoreAreeSelezionate As System.Drawing.Color
        Dim ColoreLimiteTrovato As System.Drawing.Color = ImpostaColoreLinfocitiTrovati()
        Dim RedLoc, GreenLoc, BlueLoc As Integer
        Dim Left1, Right1 As Integer
        Dim Top1, Bottom1 As Integer
        Left1 = 0
        Top1 = 0
        ' The clone rectangle spans Width − 1 by Height − 1 pixels, so bmMem has one column and
        ' one row fewer than BitmapConSoglia, and the recolouring loop covers only that area.
        Right1 = BitmapConSoglia.Width - 1
        Bottom1 = BitmapConSoglia.Height - 1

        ' The waiting form is shown only in interactive runs, and it is closed only under the same
        ' condition.
        If FlagElaborazioneBatch = False Then
            PictFormAttendereNew = New FormAttendereNew
            TipoFormAttendere = 2 'visualizza in elaborazione.....
            PictFormAttendereNew.Show()
            System.Windows.Forms.Application.DoEvents()
        End If


        NumeroLinfocitiMisuratiVideataAttiva = 0

        Dim pixelFormat As System.Drawing.Imaging.PixelFormat = BitmapConSoglia.PixelFormat
        Dim rectMem As New Rectangle(Left1, Top1, Math.Abs(Right1 - Left1), Math.Abs(Bottom1 - Top1))

        Dim bmMem As Bitmap = BitmapConSoglia.Clone(rectMem, pixelFormat)
        Dim W As Integer = bmMem.Width
        Dim H As Integer = bmMem.Height

        Dim bmMem2 As New Bitmap(BitmapConSoglia.Width, BitmapConSoglia.Height, pixelFormat)

        ' bmMem2 starts as the original colours from the matrices and is then recoloured in place.
        For i = 0 To Right1
            For j = 0 To Bottom1
                ColoreMask = ColorTranslator.FromOle(RGB(MatriceOriginaleRed(i, j), MatriceOriginaleGreen(i, j), MatriceOriginaleBlue(i, j)))
                bmMem2.SetPixel(i, j, ColoreMask)
            Next
        Next
        ImmagineFormAutoNew.Image = bmMem2
        ' Type 0 uses the mask colour and type 1 the colour returned by
        ' ImpostaColoreLinfocitiTrovati. No other type sets ColoreAreeSelezionate.
        Select Case FlagAnalysisType
            Case 0
                ColoreAreeSelezionate = ColoreAreeMyMASK
            Case 1
                ColoreAreeSelezionate = ColoreLimiteTrovato 'elaborazione interattiva
        End Select

        Dim SrcRectAut As New Rectangle(0, 0, W, H)
        Dim bmMem1 As Bitmap = bmMem.Clone(SrcRectAut, pixelFormat)

        DisplayBitmapBase = bmMem1
        ' The page totals are set before SalvaFileAreeLinfocitarie and
        ' RicapitolazioneGeneraleDatiAreaLinfocitaria run.
        AreaLinfocitariaTotaleVideataAttiva = AreaCellulePositiveLoc
        NumeroLinfocitiMisuratiVideataAttiva = NumeroCellulePositiveLoc

        SalvaFileAreeLinfocitarie(FlagAnalysisType)
        RicapitolazioneGeneraleDatiAreaLinfocitaria()


        For i = 0 To W - 1
            For j = 0 To H - 1
                ' Code 0 pixels painted in ColoreLimiteTrovato on the thresholded image get
                ' ColoreLinfocitiTrovatiAutomaticamente. All other code 0 pixels are dimmed to
                ' half, for example (200, 120, 61) becomes (100, 60, 30), because CInt rounds 30.5
                ' to the even 30.
                Select Case ArrayMaskElaborazioneAutoCount(i, j)
                    Case 0 'maschera
                        ColoreMask = bmMem1.GetPixel(i, j)
                        ColoreMemoria = bmMem2.GetPixel(i, j)


                        If ColoreMask.R = ColoreLimiteTrovato.R And ColoreMask.G = ColoreLimiteTrovato.G And ColoreMask.B = ColoreLimiteTrovato.B Then
                            bmMem2.SetPixel(i, j, ColoreLinfocitiTrovatiAutomaticamente)
                        Else
                            RedLoc = CInt(ColoreMemoria.R / 2)
                            GreenLoc = CInt(ColoreMemoria.G / 2)
                            BlueLoc = CInt(ColoreMemoria.B / 2)
                            ColoreMemoria = Color.FromArgb(RedLoc, GreenLoc, BlueLoc)
                            bmMem2.SetPixel(i, j, ColoreMemoria)
                        End If
                    ' Code 1 pixels get ColoreLinfocitiSogliatiAutomaticamente when they are also
                    ' painted in ColoreLimiteTrovato, and ColoreLinfocitiTrovatiAutomaticamente
                    ' otherwise.
                    Case 1 'soglia di colore superata
                        ColoreMask = bmMem1.GetPixel(i, j)
                        ColoreMemoria = bmMem2.GetPixel(i, j)
                        If ColoreMask.R = ColoreLimiteTrovato.R And ColoreMask.G = ColoreLimiteTrovato.G And ColoreMask.B = ColoreLimiteTrovato.B Then
                            bmMem2.SetPixel(i, j, ColoreLinfocitiSogliatiAutomaticamente)
                        Else
                            bmMem2.SetPixel(i, j, ColoreLinfocitiTrovatiAutomaticamente)
                        End If

                    Case 2
                        ColoreMemoria = ColoreAOI
                        bmMem2.SetPixel(i, j, ColoreMemoria)
                    Case 3
                        ColoreMemoria = ColoreAreeSbiancate1

                        bmMem2.SetPixel(i, j, ColoreMemoria)
                    Case 255 'AOI eseguita
                        ColoreMemoria = ColoreAOIAzzerate1
                        bmMem2.SetPixel(i, j, ColoreMemoria)

                End Select
            Next
        Next
        System.Windows.Forms.Application.DoEvents()
        ' AOIs are traced on the composite before it replaces the picture.
        TracciaTutteLeAOI(1, bmMem2)
        ImmagineFormAutoNew.Image = bmMem2

        System.Windows.Forms.Application.DoEvents()
        If FlagElaborazioneBatch = False Then
            ChiudiFormMessage()
            PictFormAttendereNew.Close()
        End If
        ' A region count below CutOffNumMinRegioniTrovateLightness is reported as zero.
        If NumReg < CutOffNumMinRegioniTrovateLightness Then NumReg = 0
        VisualizzaImmagineElaborazioneAutomatica = False
        Exit Function
' Errors are shown in a message box and the function returns False instead of ending the program.
ErrorHandler:
        If FlagElaborazioneBatch = False Then
            ChiudiFormMessage()
            PictFormAttendereNew.Close()
        End If
        MsgBox("ERROR (1). PRESS A KEY TO CONTINUE.")
        VisualizzaImmagineElaborazioneAutomatica = False

    End Function
    ''' <summary>
    ''' Finishes a drawn page. The passed bitmap first goes through TracciaTutteLeAOI. Type 0 then
    ''' works on a clone, recomputes rectangle areas from it and outlines the rectangles, and that
    ''' clone becomes BitmapConSoglia. Type 1 displays the passed bitmap directly. The saved image
    ''' is always the passed bitmap without the rectangle borders, and the totals and caption are
    ''' refreshed after it.
    ''' </summary>
    Private Sub OperazioniFinaliAutocount(ByVal ElaborationType As Byte, ByRef bit As Bitmap)
        Dim CicloAutocount As Integer
        Dim RectMemory As Rectangle
        Dim Width As Integer
        Dim Height As Integer
        Dim pixFor As System.Drawing.Imaging.PixelFormat
        CicloAutocount = 1
        Width = bit.Width
        Height = bit.Height
        RectMemory = New Rectangle(0, 0, Width, Height)
        pixFor = bit.PixelFormat
        Select Case ElaborationType
            Case 0
                TracciaTutteLeAOI(CicloAutocount, bit)
                ' Cloning keeps the pixel format and separates the displayed image from the
                ' caller's bitmap, so the borders drawn next do not reach the saved image.
                BitmapConSogliaSenzaBordoRettangoli = bit.Clone(RectMemory, pixFor)
                AggiornamentoGeneraleAreaRettangoli(BitmapConSogliaSenzaBordoRettangoli)
                TracciaBordoRettangoliFormAutoNew(BitmapConSogliaSenzaBordoRettangoli)
                BitmapConSoglia = BitmapConSogliaSenzaBordoRettangoli
                ImmagineFormAutoNew.Image = BitmapConSoglia
            Case 1
                TracciaTutteLeAOI(CicloAutocount, bit)
                BitmapConSoglia = bit
                ImmagineFormAutoNew.Image = BitmapConSoglia
        End Select
        SalvaImmagineElaborata(bit)
        OttieniTotaliRettangoliVideataAttiva()
        AggiornaTitoloFormAutoNew()

    End Sub
    ''' <summary>
    ''' Outlines each measured rectangle on Bit in ColoreBordoRettangoli, skipping those whose cell
    ''' count is -1, then shows Bit and makes it BitmapConSoglia. The line width is 1 only while
    ''' drawing and goes back to 3 before returning.
    ''' </summary>
    Public Sub TracciaBordoRettangoliFormAutoNew(ByRef Bit As Bitmap)
        On Error GoTo ErrorHandler
        SpessoreLineaProfili = 1
        Dim i As Short
        Dim g As Graphics
        Dim Col As System.Drawing.Color
        Dim Rct As Rectangle
        g = Graphics.FromImage(Bit)
        Col = ColoreBordoRettangoli

        Dim myPen As Pen = New Pen(ColoreBordoRettangoli, SpessoreLineaProfili)

        For i = 1 To NumeroRettangoliMisuratiGlob
            If ArrayNumeroLinfocitiRettangoloGlob(i) = -1 Then Continue For
            Rct.X = ArrayX1Glob(i)
            Rct.Y = ArrayY1Glob(i)
            ' Width and height are absolute differences, and each rectangle is anchored at (X1,
            ' Y1).
            Rct.Width = Math.Abs(ArrayX2Glob(i) - ArrayX1Glob(i))
            Rct.Height = Math.Abs(ArrayY2Glob(i) - ArrayY1Glob(i))
            g.DrawRectangle(myPen, Rct)
        Next
        ImmagineFormAutoNew.Image = Bit
        BitmapConSoglia = Bit
        myPen.Dispose()

        System.Windows.Forms.Application.DoEvents()
        SpessoreLineaProfili = 3

        Exit Sub
' Drawing errors are reported with their text and the program ends.
ErrorHandler:
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (TraceBordersRectanglesAutocount)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Sub
    ''' <summary>
    ''' Runs a complete batch. It checks the file limit, maps each selected case to an analysis
    ''' label and processes every case, each appending one tab-separated line to its label's .tmp
    ''' file. Each label's .tmp file then becomes a spreadsheet, plus statistics tables when
    ''' FlagStats is on and enough cases exist. It ends by restoring calibrations and either ending
    ''' the program or closing the form.
    ''' </summary>
    Private Sub CentroDirezionaleElaborazioneAutoNew()
        On Error GoTo ErrorHandler
        Dim TextStringDaElaborareMemory As String
        Dim SuffissoBackground As String
        Dim TestoLocale As String
        Dim InputString As String
        Dim SeparatorePercento As String = vbLf
        Dim NumeroTilesSortTesto As String = Trim(Str(NumeroTilesSort))
        Dim NomeFileStatisticaAutoCounter As String
        Dim NomeFileTmp As String
        Dim Dt1 As String
        Dim TestoEsito As String
        Dim i, c, d1, f, m, k As Integer
        Dim b As Integer
        Dim ContatoreTipologie As Integer
        Dim ContaIndAnalisi As Integer
        Dim NumeroRigaStatistica As Integer
        Dim ContaParameters As Integer
        Dim ColonnaFinaleExcel As Integer
        Dim FileLinee As Integer
        Dim FileStatistica As Integer
        Dim FlagInstruction As Boolean = False
        Dim FlagRisultatiAutomatici As Boolean = False
        Dim StringaModalitàAnalisi As String = ""
        ' One row counter per label, 1 to 24, each counting the lines written to that label's .tmp
        ' file.
        ReDim ContatoreRigheOutputBatch(24)
        Dim StringaPercentuale(99) As String
        Dim FlagPresenzaFileInBatchAutocount(24) As Boolean
        Dim StringaElaborata(,) As String
        Dim BitmapMemoria(,) As Short

        ' Temporary files 01 to 24 from an earlier run are removed first, because lines are only
        ' ever appended to them.
        For i = 1 To 24
            NomeFileTmp = PathSetupMyProgram & "\" & ProgramGlobalString & CompletaNumero(Trim(Str$(i)), 2) & ".tmp"
            OnlyKill(1, NomeFileTmp)
        Next 'pulizia

        ' The run is refused when the selection exceeds NumeroMassimoFilesFolder − 100 files.
        ' Calibrations are restored, the form closes and FlagForceEnd is raised.
        If ContaFileSelezionati > (NumeroMassimoFilesFolder - 100) Then
            Beep()
            Dim Stringa1 As String = "EXCEEDED THE NUMBER OF FILE MANAGED BY PROCESSING PROCEDURE"
            Dim Stringa2 As String = "YOU NEED TO SPLIT THE ANALYSIS"
            MsgFormMessage = Stringa1 & Stringa2
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            RipristinaCalibrazioniIniziali()
            MsgRestartMyProgramBasic("")
            Me.Close()
            FlagForceEnd = True
            Exit Sub
        End If

        For i = 1 To 24
            FlagPresenzaFileInBatchAutocount(i) = False
        Next
        'Primo step: verifichiamo la presenza delle tipologie di analisi nei file selezionati

        My.Forms.FormMyTaskBar.Show() 'avvio la progress bar
        ' A case's label index is the last entry of StringaAnalisiBatchGlob found in its title,
        ' compared without regard to case. A case matching none closes the progress bar, shows a
        ' warning and ends the program.
        ReDim NumeroFileTmpElaborazioneBatch(ContaFileSelezionati)
        For i = 1 To ContaFileSelezionati

            TitoloCaso = TitoloCasoGlob(i)
            f = 0
            For m = 1 To ContatoreTipologieAnalisiBatchGlob
                Dt = StringaAnalisiBatchGlob(m)
                If (InStr(TitoloCaso, Dt, CompareMethod.Text) <> 0) Then
                    f = m
                End If

            Next
            If f = 0 Then
                Beep()
                My.Forms.FormMyTaskBar.Close()
                FlagNoMessage = False
                Dim Stringa1 As String = "WARNING: MISMATCH BETWEEN SETUP LABELS AND LABELS OF SELECTED FILE(S)"
                Dim Stringa2 As String = "CHECK <Start " & Freccia & " #1 Set folders and labels>" & ".  YOU NEED TO RESTART " & ProgramGlobalString & "."
                MsgFormMessage = Stringa1 & Stringa2
                ButtonsFormMessage = 1 + 128
                ApriFormMessage(1)
                End
            End If
            ' Marks which labels occur and keeps each case's label, so its summary line reaches
            ' the right .tmp file.
            FlagPresenzaFileInBatchAutocount(f) = True
            NumeroFileTmpElaborazioneBatch(i) = f
        Next
        'secondo step: elaborazione dei file
        NumeroTotaleFilesAnalisiBatchGlob = 0
        ' The total image count over all cases is the denominator of the progress percentage.
        For i = 1 To ContaFileSelezionati
            NumeroTotaleFilesAnalisiBatchGlob = NumeroTotaleFilesAnalisiBatchGlob + NumeroFileTrovati(i)
        Next

        ContatoreGeneralePassaggiBatch = 0
        For i = 1 To ContaFileSelezionati
            TitoloCaso = TitoloCasoGlob(i)
            NumeroCasoInEsame = CShort(i)

            ' Only the first image of each case is opened here, to set OriginalBitmap and the
            ' image information, before the case's pages are processed.
            b = 1
            ContaVideateMisurate = NumeroFileTrovati(i)

            TextStringDaElaborareMemory = PathFilesImmagini & "\" & FileTrovato(i, b)
            OriginalBitmap = New Bitmap(IO.Path.GetFullPath(TextStringDaElaborareMemory))
            If PercentageResize <> 100 Then
                OriginalBitmap = RidimensionaBitmap(OriginalBitmap, PercentageResize)
            End If

            ReDim BitmapMemoria(OriginalBitmap.Width * 3 - 1, OriginalBitmap.Height - 1)


            Call GetInfoImmagine() 'dimensione file e etc

            ' Name globals for the case are set before ElaborazioneAnalisiBatchFormAutoNew, which
            ' reads them.
            NomeFileElaborazione = TextStringDaElaborareMemory
            NomeFileAreaLinfocitaria = RicavaRootNomeFileImmagine(2, FileTrovato(i, b))
            ElaborazioneAnalisiBatchFormAutoNew(TitoloCaso)


            System.Windows.Forms.Application.DoEvents()

        Next

        My.Forms.FormMyTaskBar.Close()
        FlagNoMessage = False
        ButtonsFormMessage = 0
        ApriFormMessage(2)

        System.Windows.Forms.Application.DoEvents()

        Dim NomeBackground As String = ""
        Select Case FlagGestioneBackgroundPeriferico
            Case 0

            Case 1
                NomeBackground = "white"
            Case 2
                NomeBackground = "black"
        End Select

        'fine primo loop caricamento dati
        For ContatoreTipologie = 1 To ContatoreTipologieAnalisiBatchGlob
            ' Labels without cases are skipped, so no empty sheet is produced. Each remaining .tmp
            ' file is read back in the order its lines were appended.
            If FlagPresenzaFileInBatchAutocount(ContatoreTipologie) = False Then Continue For
            FileLinee = FreeFile()
            NomeFileTmp = PathSetupMyProgram & "\" & ProgramGlobalString & CompletaNumero(Trim(Str$(ContatoreTipologie)), 2) & ".tmp"
            FileOpen(FileLinee, NomeFileTmp, OpenMode.Input)
            InizializzaOutputExcel()
            ContatoreRigheExcel = 1
            IndiceColonnaExcel = 1
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, "Sample", 0)
            IndiceColonnaExcel = IndiceColonnaExcel + 1
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, "No. of images", 0)
            ' Header layout mirrors the fields written by ElaborazioneAnalisiBatchFormAutoNew:
            ' sample, image count, overall area and density, tile area and density. With removal
            ' active the same four come again with removal on, and the reference cell area comes
            ' last.
            If FlagGestioneBackgroundPeriferico = 0 Then
                IndiceColonnaExcel = IndiceColonnaExcel + 1

                TextStringDaElaborareMemory = "Overall analyzed" & SeparatorePercento & "area (mm²)"
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
                IndiceColonnaExcel = IndiceColonnaExcel + 1

                TextStringDaElaborareMemory = "Overall cellular" & SeparatorePercento & "density per mm²"
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
                IndiceColonnaExcel = IndiceColonnaExcel + 1


                TextStringDaElaborareMemory = "No. " & NumeroTilesSortTesto & " tiles: Analyzed" & SeparatorePercento & "area (mm²)"
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
                IndiceColonnaExcel = IndiceColonnaExcel + 1

                TextStringDaElaborareMemory = "No. " & NumeroTilesSortTesto & " tiles: Cellular" & SeparatorePercento & "density per mm²"
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
            End If
            If FlagGestioneBackgroundPeriferico > 0 Then
                SuffissoBackground = SeparatorePercento & "(removal of  " & NomeBackground & SeparatorePercento & "background: OFF)"

                IndiceColonnaExcel = IndiceColonnaExcel + 1
                TextStringDaElaborareMemory = "Overall analyzed" & SeparatorePercento & "area (mm²)" & SuffissoBackground
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
                IndiceColonnaExcel = IndiceColonnaExcel + 1

                TextStringDaElaborareMemory = "Overall cellular" & SeparatorePercento & "density per mm²" & SuffissoBackground
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
                IndiceColonnaExcel = IndiceColonnaExcel + 1


                TextStringDaElaborareMemory = "No. " & NumeroTilesSortTesto & " tiles: Analyzed" & SeparatorePercento & "area (mm²)" & SuffissoBackground
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
                IndiceColonnaExcel = IndiceColonnaExcel + 1

                TextStringDaElaborareMemory = "No. " & NumeroTilesSortTesto & " tiles: Cellular" & SeparatorePercento & "density per mm²" & SuffissoBackground
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)

                SuffissoBackground = SeparatorePercento & "(removal of  " & NomeBackground & SeparatorePercento & "background: ON)"
                IndiceColonnaExcel = IndiceColonnaExcel + 1
                TextStringDaElaborareMemory = "Overall analyzed" & SeparatorePercento & "area (mm²)" & SuffissoBackground
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
                IndiceColonnaExcel = IndiceColonnaExcel + 1

                TextStringDaElaborareMemory = "Overall cellular" & SeparatorePercento & "density per mm²" & SuffissoBackground
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
                IndiceColonnaExcel = IndiceColonnaExcel + 1


                TextStringDaElaborareMemory = "No. " & NumeroTilesSortTesto & " tiles: Analyzed" & SeparatorePercento & "area (mm²)" & SuffissoBackground
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
                IndiceColonnaExcel = IndiceColonnaExcel + 1

                TextStringDaElaborareMemory = "No. " & NumeroTilesSortTesto & " tiles: Cellular" & SeparatorePercento & "density per mm²" & SuffissoBackground
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)

            End If
            IndiceColonnaExcel = IndiceColonnaExcel + 1
            TextStringDaElaborareMemory = "Reference cell" & SeparatorePercento & ("area (µ²)")
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TextStringDaElaborareMemory, 0)
            ColonnaFinaleExcel = IndiceColonnaExcel
            ImpostaRigaBoldExcel(1, IndiceColonnaExcel, ContatoreRigheExcel)

            ' The array is sized to the number of lines this label's .tmp file received, so row k
            ' can be addressed directly.
            Dim ArrayStringaPercentualiUpGeneraleLoc(ContatoreRigheOutputBatch(ContatoreTipologie)) As String
            ' Statistics arrays are prepared only when FlagStats is on and the label has more than
            ' NumeroMinimoFilesStat cases; the same test guards their use below.
            If FlagStats = True And ContatoreRigheOutputBatch(ContatoreTipologie) > NumeroMinimoFilesStat Then
                ReDim ArraySortDensitàGeneraleBackgroundOFF(ContatoreRigheOutputBatch(ContatoreTipologie))
                ReDim ArraySortDensitàTilesBackgroundOFF(ContatoreRigheOutputBatch(ContatoreTipologie))
                ReDim ArraySortDensitàGeneraleBackgroundON(ContatoreRigheOutputBatch(ContatoreTipologie))
                ReDim ArraySortDensitàTilesBackgroundON(ContatoreRigheOutputBatch(ContatoreTipologie))

                ReDim ArrayMediaCodificata(ContatoreRigheOutputBatch(ContatoreTipologie))
                ReDim ArrayMedianaCodificata(ContatoreRigheOutputBatch(ContatoreTipologie))
                ReDim ArrayTerziliCodificati(ContatoreRigheOutputBatch(ContatoreTipologie))
                ReDim ArrayQuartiliCodificati(ContatoreRigheOutputBatch(ContatoreTipologie))

            End If
            For k = 1 To ContatoreRigheOutputBatch(ContatoreTipologie)
                InputString = LineInput(FileLinee)
                Dt = ""
                'ad ogni tab corrisponde l'inserimento di un nuovo elemento nell'array dei campi

                b = 0 'indice array

                ' Fields are split on tabs into StringaPercentuale(1..b). An empty field between
                ' two tabs is kept as an empty string, while a trailing field is kept only if not
                ' empty. The array holds at most 99 fields.
                For c = 1 To Len(InputString)
                    TestoLocale = Mid$(InputString, c, 1)
                    If TestoLocale = vbTab Then
                        b = b + 1
                        StringaPercentuale(b) = Dt
                        Dt = ""
                    Else
                        Dt = Dt & TestoLocale
                    End If
                Next

                'chiude l'ultima colonna
                If Dt <> "" Then
                    b = b + 1 'aumenta la colonna
                    StringaPercentuale(b) = Dt
                    Dt = ""
                End If
                ' Each line becomes the next row, below the header, and each field its own cell.
                ContatoreRigheExcel = ContatoreRigheExcel + 1
                For c = 1 To b 'ciclo che comprende tutte le caselle della riga analizzata
                    InserisciCellaExcel(c, ContatoreRigheExcel, StringaPercentuale(c), 1)
                Next

                If FlagStats = True And ContatoreRigheOutputBatch(ContatoreTipologie) > NumeroMinimoFilesStat Then
                    ' Column 1 holds the sample name, and columns 4 and 6 the overall and tile
                    ' densities without removal. With removal active, columns 8 and 10 hold the
                    ' densities with removal on, and decimal commas are turned into points before
                    ' MyVal reads them.
                    d1 = 1 : ArrayStringaPercentualiUpGeneraleLoc(k) = StringaPercentuale(d1)

                    If FlagGestioneBackgroundPeriferico = 0 Then
                        d1 = 4 : ArraySortDensitàGeneraleBackgroundOFF(k) = MyVal(StringaPercentuale(d1))
                        d1 = 6 : ArraySortDensitàTilesBackgroundOFF(k) = MyVal(StringaPercentuale(d1))
                    End If

                    If FlagGestioneBackgroundPeriferico > 0 Then
                        d1 = 4 : ArraySortDensitàGeneraleBackgroundOFF(k) = MyVal(DaVirgolaAPunto(StringaPercentuale(d1)))
                        d1 = 6 : ArraySortDensitàTilesBackgroundOFF(k) = MyVal(DaVirgolaAPunto(StringaPercentuale(d1)))
                        d1 = 8 : ArraySortDensitàGeneraleBackgroundON(k) = MyVal(DaVirgolaAPunto(StringaPercentuale(d1)))
                        d1 = 10 : ArraySortDensitàTilesBackgroundON(k) = MyVal(DaVirgolaAPunto(StringaPercentuale(d1)))
                    End If

                End If
            Next



            ' The sheet is formatted and saved, and only then is the .tmp file closed and deleted.
            FormattazioneFinaleWorksheet(1, ColonnaFinaleExcel, 1, ContatoreRigheExcel)
            SalvaFileExcel(NomeFileExcelElaborazioneBatchAutocount(ContatoreTipologie))

            FileClose(FileLinee)
            OnlyKill(1, NomeFileTmp)

            'aggiorno le variabili per le statistiche media, mediana, terzili e quartili


            If FlagStats = True And ContatoreRigheOutputBatch(ContatoreTipologie) > NumeroMinimoFilesStat Then

                ' Two density series without background removal and four with it; each series gets
                ' its own statistics table.
                If FlagGestioneBackgroundPeriferico = 0 Then
                    ContaParameters = 2
                Else
                    ContaParameters = 4
                End If

                For d1 = 1 To ContaParameters
                    ' SubSortMediana is called once per series before the codes in
                    ' ArrayMediaCodificata, ArrayMedianaCodificata, ArrayTerziliCodificati and
                    ' ArrayQuartiliCodificati are read for each row.
                    SubSortMediana(ContatoreRigheOutputBatch(ContatoreTipologie), d1, 0)
                    ' Row 1 holds the headers and rows 2 to n + 1 one case each; the six columns
                    ' are sample, density and the four codes.
                    ReDim StringaElaborata(6, ContatoreRigheOutputBatch(ContatoreTipologie) + 1)
                    ' Dt holds the label name used in the statistics file name.
                    Dt = StringaAnalisiBatchGlob(ContatoreTipologie)

                    StringaElaborata(1, 1) = "Sample"
                    StringaElaborata(2, 1) = "Density"
                    StringaElaborata(3, 1) = "1=Lower than the mean" & ";" & SeparatorePercento & "2=Other"
                    StringaElaborata(4, 1) = "1=Lower than the median" & ";" & SeparatorePercento & "2=Other"
                    StringaElaborata(5, 1) = "1=Lower than" & " " & "1° tertile" & ";" & SeparatorePercento & "2=Lower than" & " " & "2° tertile" & ";" & SeparatorePercento & "3=Other"
                    StringaElaborata(6, 1) = "1=Lower than" & " " & "25%" & ";" & SeparatorePercento & "2=Lower than" & " " & "50%" & ";" & SeparatorePercento & "3=Lower than" & " " & "75%" & ";" & SeparatorePercento & "4=Other"

                    For ContaIndAnalisi = 1 To ContatoreRigheOutputBatch(ContatoreTipologie)
                        TextStringDaElaborareMemory = ArrayStringaPercentualiUpGeneraleLoc(ContaIndAnalisi)
                        StringaElaborata(1, ContaIndAnalisi + 1) = TextStringDaElaborareMemory

                        Select Case d1
                            Case 1 'density background OFF Global
                                TextStringDaElaborareMemory = ArrotondaADueCifre(Trim(MyStr(CSng(ArraySortDensitàGeneraleBackgroundOFF(ContaIndAnalisi)))))
                            Case 2 'density background OFF Tile
                                TextStringDaElaborareMemory = ArrotondaADueCifre(Trim(MyStr(CSng(ArraySortDensitàTilesBackgroundOFF(ContaIndAnalisi)))))
                            Case 3 'density background ON Global
                                TextStringDaElaborareMemory = ArrotondaADueCifre(Trim(MyStr(CSng(ArraySortDensitàGeneraleBackgroundON(ContaIndAnalisi)))))
                            Case 4 'density background ON Tile
                                TextStringDaElaborareMemory = ArrotondaADueCifre(Trim(MyStr(CSng(ArraySortDensitàTilesBackgroundON(ContaIndAnalisi)))))
                        End Select

                        ' Densities are converted to the decimal separator chosen by
                        ' SeparatoreNumerico: 0 gives points and 1 commas.
                        Select Case SeparatoreNumerico
                            Case 0
                                TextStringDaElaborareMemory = DaVirgolaAPunto(TextStringDaElaborareMemory)
                            Case 1
                                TextStringDaElaborareMemory = DaPuntoAVirgola(TextStringDaElaborareMemory)
                        End Select
                        StringaElaborata(2, ContaIndAnalisi + 1) = TextStringDaElaborareMemory

                        TextStringDaElaborareMemory = Trim(Str(ArrayMediaCodificata(ContaIndAnalisi)))
                        StringaElaborata(3, ContaIndAnalisi + 1) = TextStringDaElaborareMemory
                        TextStringDaElaborareMemory = Trim(Str(ArrayMedianaCodificata(ContaIndAnalisi)))
                        StringaElaborata(4, ContaIndAnalisi + 1) = TextStringDaElaborareMemory
                        TextStringDaElaborareMemory = Trim(Str(ArrayTerziliCodificati(ContaIndAnalisi)))
                        StringaElaborata(5, ContaIndAnalisi + 1) = TextStringDaElaborareMemory
                        TextStringDaElaborareMemory = Trim(Str(ArrayQuartiliCodificati(ContaIndAnalisi)))
                        StringaElaborata(6, ContaIndAnalisi + 1) = TextStringDaElaborareMemory
                    Next

                    Select Case d1
                        Case 1
                            StringaModalitàAnalisi = "Overall"
                        Case 2
                            StringaModalitàAnalisi = "No. " & Trim(Str(NumeroTilesSort)) & " tiles"
                        Case 3
                            StringaModalitàAnalisi = "Overall" & " " & "(Remove " & NomeBackground & " background " & "ON" & ")"
                        Case 4
                            StringaModalitàAnalisi = "No. " & Trim(Str(NumeroTilesSort)) & " tiles" & " " & "(Remove " & NomeBackground & " background " & "ON" & ") "
                    End Select

                    ' Without a spreadsheet installation the table is written as tab-separated
                    ' text, otherwise as .xlsx. Both are named Stats_ followed by label, series
                    ' and PrefissoDataOraFileGlobal.
                    If FlagPresenzaInstallazioneExcel = False Then
                        'da TXT
                        FileStatistica = FreeFile()
                        NomeFileStatisticaAutoCounter = PathFilesRisultati & "\Stats_" & Dt & "_" & StringaModalitàAnalisi & "_" & PrefissoDataOraFileGlobal & ".txt"
                        FileOpen(FileStatistica, NomeFileStatisticaAutoCounter, OpenMode.Output)
                        For NumeroRigaStatistica = 1 To ContatoreRigheOutputBatch(ContatoreTipologie) + 1
                            Dt = StringaElaborata(1, NumeroRigaStatistica) & vbTab
                            Dt = Dt & StringaElaborata(2, NumeroRigaStatistica) & vbTab
                            Dt = Dt & StringaElaborata(3, NumeroRigaStatistica) & vbTab
                            Dt = Dt & StringaElaborata(4, NumeroRigaStatistica) & vbTab
                            Dt = Dt & StringaElaborata(5, NumeroRigaStatistica) & vbTab
                            Dt = Dt & StringaElaborata(6, NumeroRigaStatistica)
                            PrintLine(FileStatistica, Dt)
                        Next
                        FileClose(FileStatistica)
                    Else
                        InizializzaOutputExcel()
                        InserisciCellaExcel(1, 1, StringaElaborata(1, 1), 0)
                        InserisciCellaExcel(2, 1, StringaElaborata(2, 1), 0)
                        InserisciCellaExcel(3, 1, StringaElaborata(3, 1), 0)
                        InserisciCellaExcel(4, 1, StringaElaborata(4, 1), 0)
                        InserisciCellaExcel(5, 1, StringaElaborata(5, 1), 0)
                        InserisciCellaExcel(6, 1, StringaElaborata(6, 1), 0)
                        ImpostaRigaBoldExcel(1, 6, 1)


                        For NumeroRigaStatistica = 1 To ContatoreRigheOutputBatch(ContatoreTipologie)
                            InserisciCellaExcel(1, NumeroRigaStatistica + 1, StringaElaborata(1, NumeroRigaStatistica + 1), 0)
                            InserisciCellaExcel(2, NumeroRigaStatistica + 1, StringaElaborata(2, NumeroRigaStatistica + 1), 1)
                            InserisciCellaExcel(3, NumeroRigaStatistica + 1, StringaElaborata(3, NumeroRigaStatistica + 1), 1)
                            InserisciCellaExcel(4, NumeroRigaStatistica + 1, StringaElaborata(4, NumeroRigaStatistica + 1), 1)
                            InserisciCellaExcel(5, NumeroRigaStatistica + 1, StringaElaborata(5, NumeroRigaStatistica + 1), 1)
                            InserisciCellaExcel(6, NumeroRigaStatistica + 1, StringaElaborata(6, NumeroRigaStatistica + 1), 1)
                        Next

                        ColonnaFinaleExcel = 6
                        FormattazioneFinaleWorksheet(1, ColonnaFinaleExcel, 1, ContatoreRigheOutputBatch(ContatoreTipologie))
                        NomeFileStatisticaAutoCounter = PathFilesRisultati & "\Stats_" & Dt & "_" & StringaModalitàAnalisi & "_" & PrefissoDataOraFileGlobal & ".xlsx"
                        SalvaFileExcel(NomeFileStatisticaAutoCounter)

                    End If
                Next

            End If


        Next

        ' Calibrations are restored before the final messages; later exits restore them again.
        RipristinaCalibrazioniIniziali()
        ChiudiFormMessage()
        System.Windows.Forms.Application.DoEvents()
        ' When ContaRigheFileLog is positive, a warning points to the log file that lists the
        ' files counted.
        If ContaRigheFileLog > 0 Then
            TestoEsito = "WARNING: " & Str(ContaRigheFileLog) & " FILE" & UCase(Plural(ContaRigheFileLog)) & " COULD PROCESSED BETTER IN MANUAL MODE."
            Dt1 = "DETAILS ARE IN" & " " & "<" & NomeFileLog & ">" & " " & "FILE RESIDING IN DOCUMENTS FOLDER."
            Dt = "COULD BE USEFUL TO VERIFY VISIVELY THESE DATA."

            MsgFormMessage = TestoEsito & SeparatorePercento & Dt1 & SeparatorePercento & Dt
            ButtonsFormMessage = 1 + 128
            ApriFormMessage(1)
        End If


        If FlagRisultatiAutomatici Then
            TestoEsito = "AUTOMATIC PROCESSING RESULTS IN "
        Else
            TestoEsito = "PROCESSING RESULTS IN "
        End If
        If FlagPresenzaInstallazioneExcel Then
            TestoEsito = TestoEsito & "EXCEL FILE FORMAT" & ": OK"
        Else

            TestoEsito = TestoEsito & "TXT FILE FORMAT" & ": OK"
        End If

        ' Standalone runs end the program after the summary message; on-the-fly runs close the
        ' form and return to Load.
        If FlagElaborazioneAutomaticaOnTheFly = False Then
            Dt1 = "DATA HAVE BEEN SAVED IN <RESULTS> FOLDER"
            Dt = "END OF PROGRAM EXECUTION"

            MsgFormMessage = TestoEsito & SeparatorePercento & Dt1 & SeparatorePercento & Dt
            ButtonsFormMessage = 1 + 128
            ApriFormMessage(1)
            RipristinaCalibrazioniIniziali()
            End
        Else
            RipristinaCalibrazioniIniziali()
            Me.Close()
        End If

        Exit Sub
' Any error in the batch is reported with its text and the program ends, leaving any .tmp files in
' place.
ErrorHandler:

        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (DirectionCenterAutoNew)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End
    End Sub

    ''' <summary>
    ''' Processes every page of the current case, collecting per-page totals, then appends one
    ''' tab-separated summary line to the label's .tmp file. With FlagSaveAllBatchFiles set it also
    ''' writes a per-case workbook. With background removal active each page is counted twice: mode
    ''' forced to 0 into the OFF arrays with tile index 1, then the saved mode into the ON arrays
    ''' with tile index 2.
    ''' </summary>
    Private Sub ElaborazioneAnalisiBatchFormAutoNew(ByVal TitoloCasoLoc As String)
        Dim DensitàLinfocitariaMediaConCrop As Single
        Dim FlagBackgroundAttivo As Boolean
        On Error GoTo ErrorHandler
        Dim DensitàLinfocitariaMedia As Single
        Dim AreaCellulePositiveAUTOGenerale As Double
        Dim NumeroCellulePositiveAUTOGenerale As Single
        Dim AreaCellulePositiveGeneraleMMQUADRATI As Double
        Dim AreaCellulePositiveAUTOGeneraleON As Double
        Dim NumeroCellulePositiveAUTOGeneraleON As Single
        Dim AreaCellulePositiveGeneraleMMQUADRATION As Double
        Dim AreaTilesAnalizzata As Double = 0
        Dim AreaTilesAnalizzataON As Double = 0
        Dim TestoFinale As String
        Dim StringaPercentualeGenerale As String
        Dim TestoCella As String
        Dim bt As String
        Dim TestoRiavvio As String
        Dim SeparatorePercentoStringa As String = vbLf
        Dim TestoFinaleZoom As String
        Dim NumeroVideataAttuale As Integer
        Dim NomeFile As String
        Dim FirstNumber As Integer
        Dim NumeroTemp As Integer
        Dim NomeFileTmp As String
        ' The saved mode lets the OFF pass force 0 and restores it after each page and at the end.
        Dim FlagGestioneBackgroundPerifericoMemoria As Byte = FlagGestioneBackgroundPeriferico
        Dim NomeBackground As String = ""
        Select Case FlagGestioneBackgroundPeriferico
            Case 0
                FlagBackgroundAttivo = False
            Case 1
                FlagBackgroundAttivo = True
                NomeBackground = "white"
            Case 2
                FlagBackgroundAttivo = True
                NomeBackground = "black"
        End Select

        RidimensionaAzzeraArrayTotalizzantiAutoNew() 'necessario per calcoli statistici


        ' A workbook with the same name left from an earlier run is deleted first.
        NomeFile = PathFilesRisultati & "\" & TitoloCaso & " " & PrefissoDataOraFileGlobal & ".xlsx"
        If FileExists(NomeFile) Then OnlyKill(1, NomeFile)

        ReDim StringaNumeroImmagineSequenza(ContaVideateMisurate)
        ' Tile slots restart for each case, so StatisticaDensitàTilesConSort sees only this case's
        ' tiles.
        ContatoreTilesElaborati = 0

        For NumeroVideataAttuale = 1 To ContaVideateMisurate
            ContatoreGeneralePassaggiBatch = ContatoreGeneralePassaggiBatch + 1
            ' Region arrays are resized when ContatoreModificaArraysContaRegioni shows they were
            ' changed, and the counter is cleared.
            If ContatoreModificaArraysContaRegioni > 0 Then
                ContatoreModificaArraysContaRegioni = 0
                RidimensionaArraysContaRegioni()
            End If
            ' Progress over the whole batch, for example 30 of 120 images gives 25%.
            PercentualeProgressioneGlobale = CInt((ContatoreGeneralePassaggiBatch * 100) / NumeroTotaleFilesAnalisiBatchGlob)
            My.Forms.FormMyTaskBar.UpdateLabel2(PercentualeProgressioneGlobale)
            System.Windows.Forms.Application.DoEvents()
            NumeroPaginaAttiva = NumeroVideataAttuale
            OttieniNomiFileContatoreAutomaticoAutonew()
            ' The two characters that start seven from the end of the image name are kept as its
            ' sequence number, so SAMPLE07M.BMP gives 07.
            StringaNumeroImmagineSequenza(NumeroVideataAttuale) = MyLeft(MyRight(NomeImmagineContatoreAutomatico, 7), 2)
            'il bilanciamento bianco viene gestito fuori dal contatore principale
            If VerificaEsistenzaFileImageData() = True Then
                ' When the page's data file exists, its bitmap is re-read and its original
                ' matrices stored again, so each page starts from its own pixels.
                ReadBMPFormAutoCount()
                Call SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
            End If

            ' AOI data are loaded before any count of the page.
            LoadImageData(0)
            If FlagBackgroundAttivo = False Then
                IndiceTipoBackgroundTile = 1 'background OFF
                ConteggiaAreeTrovate(8)
            End If
            ' With removal active the OFF pass runs first with the mode forced to 0, then the ON
            ' pass with the saved mode.
            If FlagBackgroundAttivo = True Then
                FlagGestioneBackgroundPeriferico = 0
                IndiceTipoBackgroundTile = 1 'background OFF
                ConteggiaAreeTrovate(8)
                FlagGestioneBackgroundPeriferico = FlagGestioneBackgroundPerifericoMemoria
                IndiceTipoBackgroundTile = 2 'background ON
                ConteggiaAreeTrovate(8)

            End If
            ' Per-page state is cleared before the next page: display toggle, markers, AOIs,
            ' rectangles and colour selections.
            ToggleDisplayFormAutoNew = 0
            ContatoreMarkerNuclei = 0
            SvuotaRidimensionaAOI()
            SvuotaRidimensionaRettangoli()
            RidimensionaSogliaColore()
        Next 'fine delle videate dello stesso Tipo analisi
        ' Slot 1 holds the tile statistic without removal and slot 2 the one with removal.
        Dim ArrayPercentualeRimanenzeTiles(2) As Single

        If FlagBackgroundAttivo = False Then
            IndiceTipoBackgroundTile = 1 'background OFF
            ArrayPercentualeRimanenzeTiles(1) = StatisticaDensitàTilesConSort(IndiceTipoBackgroundTile, ContatoreTilesElaborati, NumeroTilesSort)
        Else
            IndiceTipoBackgroundTile = 1 'background OFF
            ArrayPercentualeRimanenzeTiles(1) = StatisticaDensitàTilesConSort(IndiceTipoBackgroundTile, ContatoreTilesElaborati, NumeroTilesSort)
            IndiceTipoBackgroundTile = 2 'background ON
            ArrayPercentualeRimanenzeTiles(2) = StatisticaDensitàTilesConSort(IndiceTipoBackgroundTile, ContatoreTilesElaborati, NumeroTilesSort)
        End If
        'calcoli generali
        AreaCellulePositiveAUTOGenerale = 0
        ' Page totals are summed over all pages; the ON sums are kept only when removal is active.
        NumeroCellulePositiveAUTOGenerale = 0
        AreaCellulePositiveGeneraleMMQUADRATI = 0
        AreaCellulePositiveAUTOGeneraleON = 0
        NumeroCellulePositiveAUTOGeneraleON = 0
        AreaCellulePositiveGeneraleMMQUADRATION = 0
        For NumeroVideataAttuale = 1 To ContaVideateMisurate
            AreaCellulePositiveAUTOGenerale = AreaCellulePositiveAUTOGenerale + ContatoreAreaCellulePositiveBackgrounfOFF(NumeroVideataAttuale)
            NumeroCellulePositiveAUTOGenerale = NumeroCellulePositiveAUTOGenerale + ContatoreCellulePositiveBackgroundOFF(NumeroVideataAttuale)
            AreaCellulePositiveGeneraleMMQUADRATI = AreaCellulePositiveGeneraleMMQUADRATI + AreaMMQuadratiBackgroundOFF(NumeroVideataAttuale)
            If FlagBackgroundAttivo = True Then
                AreaCellulePositiveAUTOGeneraleON = AreaCellulePositiveAUTOGeneraleON + ContatoreAreaCellulePositiveBackgroundON(NumeroVideataAttuale)
                NumeroCellulePositiveAUTOGeneraleON = NumeroCellulePositiveAUTOGeneraleON + ContatoreCellulePositiveBackgroundON(NumeroVideataAttuale)
                AreaCellulePositiveGeneraleMMQUADRATION = AreaCellulePositiveGeneraleMMQUADRATION + AreaMMQuadratiBackgroundON(NumeroVideataAttuale)
            End If
        Next

        ' Density is zero when the summed positive area is zero, otherwise cells per mm² of
        ' analysed area, for example 600 cells over 0.75 mm² give 800.
        If AreaCellulePositiveAUTOGenerale > 0 Then
            DensitàLinfocitariaMedia = NumeroCellulePositiveAUTOGenerale / AreaCellulePositiveGeneraleMMQUADRATI
        Else
            DensitàLinfocitariaMedia = 0
        End If
        If FlagBackgroundAttivo = True Then
            If AreaCellulePositiveAUTOGeneraleON > 0 Then
                DensitàLinfocitariaMediaConCrop = NumeroCellulePositiveAUTOGeneraleON / AreaCellulePositiveGeneraleMMQUADRATION
            Else
                DensitàLinfocitariaMediaConCrop = 0
            End If
        End If


        ' Tile area = total mm² / number of pages / 9 × NumeroTilesSort, for example 1.8 mm² over
        ' 3 pages with NumeroTilesSort 4 gives about 0.267.
        AreaTilesAnalizzata = AreaCellulePositiveGeneraleMMQUADRATI / ContaVideateMisurate / 9 * NumeroTilesSort
        If FlagBackgroundAttivo = True Then
            AreaTilesAnalizzataON = AreaCellulePositiveGeneraleMMQUADRATION / ContaVideateMisurate / 9 * NumeroTilesSort
        End If

        ' Field order here fixes the columns read back by CentroDirezionaleElaborazioneAutoNew:
        ' densities in columns 4 and 6, and in 8 and 10 when removal is active.
        TestoFinale = TitoloCaso
        TestoCella = Trim(MyStr(ContaVideateMisurate))
        TestoFinale = TestoFinale & vbTab & TestoCella
        TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(AreaCellulePositiveGeneraleMMQUADRATI))))
        TestoFinale = TestoFinale & vbTab & TestoCella
        TestoCella = ArrotondaADueCifre(Trim(MyStr(DensitàLinfocitariaMedia)))
        TestoFinale = TestoFinale & vbTab & TestoCella
        TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(AreaTilesAnalizzata))))
        TestoFinale = TestoFinale & vbTab & TestoCella
        TestoCella = ArrotondaADueCifre(Trim(MyStr(ArrayPercentualeRimanenzeTiles(1))))
        TestoFinale = TestoFinale & vbTab & TestoCella
        If FlagBackgroundAttivo = True Then
            TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(AreaCellulePositiveGeneraleMMQUADRATION))))
            TestoFinale = TestoFinale & vbTab & TestoCella
            TestoCella = ArrotondaADueCifre(Trim(MyStr(DensitàLinfocitariaMediaConCrop)))
            TestoFinale = TestoFinale & vbTab & TestoCella
            TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(AreaTilesAnalizzataON))))
            TestoFinale = TestoFinale & vbTab & TestoCella
            TestoCella = ArrotondaADueCifre(Trim(MyStr(ArrayPercentualeRimanenzeTiles(2))))
            TestoFinale = TestoFinale & vbTab & TestoCella
        End If

        TestoCella = Trim(MyStr(AreaDefaultCelluleAutocount))
        TestoFinale = TestoFinale & vbTab & TestoCella

        ' The line goes to the .tmp file of this case's label, and that label's row counter is
        ' advanced so the reader knows how many lines to read.
        FirstNumber = NumeroFileTmpElaborazioneBatch(NumeroCasoInEsame)
        NumeroTemp = FreeFile()
        NomeFileTmp = PathSetupMyProgram & "\" & ProgramGlobalString & CompletaNumero(Trim(MyStr(FirstNumber)), 2) & ".tmp"

        FileOpen(NumeroTemp, NomeFileTmp, OpenMode.Append)
        PrintLine(NumeroTemp, TestoFinale)
        ContatoreRigheOutputBatch(FirstNumber) = ContatoreRigheOutputBatch(FirstNumber) + 1
        FileClose(NumeroTemp)

        ' Per-case workbook: the area rows come first. For each page follow the positive area,
        ' cell count and density, OFF and, when active, ON. The totals come last.
        If FlagSaveAllBatchFiles = True Then
            'qui XLSX immagine per immagine.          
            InizializzaOutputExcel()
            ContatoreRigheExcel = 1
            IndiceColonnaExcel = 1
            If FlagBackgroundAttivo = True Then
                StringaPercentualeGenerale = "Area of" & " " & Trim(MyStr(ContaVideateMisurate)) & " images" & " " & "(mm²)" & SeparatorePercentoStringa & "(removal" & SeparatorePercentoStringa & "of " & NomeBackground & " background: OFF)"
            Else
                StringaPercentualeGenerale = "Area of" & " " & Trim(MyStr(ContaVideateMisurate)) & " images" & " " & "(mm²)"

            End If

            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel = IndiceColonnaExcel + 1
            TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(AreaCellulePositiveGeneraleMMQUADRATI))))
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
            If FlagBackgroundAttivo = True Then
                ContatoreRigheExcel = ContatoreRigheExcel + 1 : ContatoreRigheExcel = ContatoreRigheExcel + 1
                IndiceColonnaExcel = 1
                StringaPercentualeGenerale = "Area of" & " " & Trim(MyStr(ContaVideateMisurate)) & " images" & " " & "(mm²)" & SeparatorePercentoStringa & "(removal" & SeparatorePercentoStringa & "of " & NomeBackground & " background: ON)"
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
                ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                IndiceColonnaExcel = IndiceColonnaExcel + 1
                TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(AreaCellulePositiveGeneraleMMQUADRATION))))
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
            End If
            'indenta
            ContatoreRigheExcel = ContatoreRigheExcel + 1

            'Ciclo immagini
            For NumeroVideataAttuale = 1 To ContaVideateMisurate
                TestoFinale = StringaNumeroImmagineSequenza(NumeroVideataAttuale)
                TestoFinaleZoom = "IMAGE" & " " & "no. " & TestoFinale & ": "
                ContatoreRigheExcel = ContatoreRigheExcel + 1
                IndiceColonnaExcel = 1
                If FlagBackgroundAttivo = True Then
                    StringaPercentualeGenerale = TestoFinaleZoom & "Overall area of positive cells (µ²)" & SeparatorePercentoStringa & "(removal" & SeparatorePercentoStringa & "of " & NomeBackground & " background: OFF)"
                Else
                    StringaPercentualeGenerale = TestoFinaleZoom & "Overall area of positive cells (µ²)"
                End If

                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
                ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                IndiceColonnaExcel = IndiceColonnaExcel + 1
                TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(ContatoreAreaCellulePositiveBackgrounfOFF(NumeroVideataAttuale)))))
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
                'indenta
                ContatoreRigheExcel = ContatoreRigheExcel + 1
                IndiceColonnaExcel = 1
                If FlagBackgroundAttivo = True Then
                    StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells" & SeparatorePercentoStringa & "(removal" & SeparatorePercentoStringa & "of " & NomeBackground & " background: OFF)"
                Else
                    StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells"

                End If

                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
                ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                IndiceColonnaExcel = IndiceColonnaExcel + 1
                TestoCella = ArrotondaADueCifre(Trim(MyStr(ContatoreCellulePositiveBackgroundOFF(NumeroVideataAttuale))))
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
                'indenta
                ContatoreRigheExcel = ContatoreRigheExcel + 1
                IndiceColonnaExcel = 1
                If FlagBackgroundAttivo = True Then
                    StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells per mm²" & SeparatorePercentoStringa & "(removal" & SeparatorePercentoStringa & "of " & NomeBackground & " background: OFF)"
                Else
                    StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells per mm²"

                End If

                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
                ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                IndiceColonnaExcel = IndiceColonnaExcel + 1
                ' A zero analysed area prints 0 instead of dividing.
                If AreaMMQuadratiBackgroundOFF(NumeroVideataAttuale) > 0 Then
                    TestoCella = ArrotondaADueCifre(Trim(MyStr((CSng(ContatoreCellulePositiveBackgroundOFF(NumeroVideataAttuale) / AreaMMQuadratiBackgroundOFF(NumeroVideataAttuale))))))
                Else
                    TestoCella = "0"
                End If
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)

                If FlagBackgroundAttivo = True Then
                    ContatoreRigheExcel = ContatoreRigheExcel + 1
                    ContatoreRigheExcel = ContatoreRigheExcel + 1
                    IndiceColonnaExcel = 1
                    StringaPercentualeGenerale = TestoFinaleZoom & "Overall area of positive cells (µ²)" & SeparatorePercentoStringa & "(removal" & SeparatorePercentoStringa & "of " & NomeBackground & " background: ON)"
                    InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
                    ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                    IndiceColonnaExcel = IndiceColonnaExcel + 1
                    TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(ContatoreAreaCellulePositiveBackgroundON(NumeroVideataAttuale)))))
                    InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
                    'indenta
                    ContatoreRigheExcel = ContatoreRigheExcel + 1
                    IndiceColonnaExcel = 1
                    StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells" & SeparatorePercentoStringa & "(removal" & SeparatorePercentoStringa & "of " & NomeBackground & " background: ON)"

                    InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
                    ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                    IndiceColonnaExcel = IndiceColonnaExcel + 1
                    TestoCella = ArrotondaADueCifre(Trim(MyStr(ContatoreCellulePositiveBackgroundON(NumeroVideataAttuale))))
                    InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
                    'indenta
                    ContatoreRigheExcel = ContatoreRigheExcel + 1
                    IndiceColonnaExcel = 1
                    StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells per mm²" & SeparatorePercentoStringa & "(removal" & SeparatorePercentoStringa & "of " & NomeBackground & " background: ON)"
                    InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
                    ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                    IndiceColonnaExcel = IndiceColonnaExcel + 1
                    If AreaMMQuadratiBackgroundON(NumeroVideataAttuale) > 0 Then
                        TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(ContatoreCellulePositiveBackgroundON(NumeroVideataAttuale) / AreaMMQuadratiBackgroundON(NumeroVideataAttuale)))))
                    Else
                        TestoCella = "0"

                    End If
                    InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)

                End If
                ContatoreRigheExcel = ContatoreRigheExcel + 1

            Next

            TestoFinaleZoom = "TOTAL: "
            ContatoreRigheExcel = ContatoreRigheExcel + 1
            IndiceColonnaExcel = 1
            If FlagBackgroundAttivo = True Then
                StringaPercentualeGenerale = TestoFinaleZoom & "Overall area of positive cells (µ²)" & SeparatorePercentoStringa & "(removal of " & NomeBackground & " background: OFF)"
            Else
                StringaPercentualeGenerale = TestoFinaleZoom & "Overall area of positive cells (µ²)"
            End If

            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel = IndiceColonnaExcel + 1
            TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(AreaCellulePositiveAUTOGenerale))))
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
            'indenta
            ContatoreRigheExcel = ContatoreRigheExcel + 1
            IndiceColonnaExcel = 1

            If FlagBackgroundAttivo = True Then
                StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells" & SeparatorePercentoStringa & "(removal of " & NomeBackground & " background: OFF)"
            Else
                StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells"

            End If

            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel = IndiceColonnaExcel + 1
            TestoCella = ArrotondaADueCifre(Trim(MyStr(NumeroCellulePositiveAUTOGenerale)))
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
            'indenta
            ContatoreRigheExcel = ContatoreRigheExcel + 1
            IndiceColonnaExcel = 1
            If FlagBackgroundAttivo = True Then
                StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells per mm²" & SeparatorePercentoStringa & "(removal" & SeparatorePercentoStringa & "of " & NomeBackground & " background: OFF)"
            Else
                StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells per mm" & PotenzaChar

            End If
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
            ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
            IndiceColonnaExcel = IndiceColonnaExcel + 1
            TestoCella = ArrotondaADueCifre(Trim(MyStr(DensitàLinfocitariaMedia)))
            InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)

            If FlagBackgroundAttivo = True Then
                ContatoreRigheExcel = ContatoreRigheExcel + 1
                ContatoreRigheExcel = ContatoreRigheExcel + 1
                IndiceColonnaExcel = 1
                StringaPercentualeGenerale = TestoFinaleZoom & "Overall area of positive cells (µ²)" & SeparatorePercentoStringa & "(removal of " & NomeBackground & " background: ON)"
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
                ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                IndiceColonnaExcel = IndiceColonnaExcel + 1
                TestoCella = ArrotondaADueCifre(Trim(MyStr(CSng(AreaCellulePositiveAUTOGeneraleON))))
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
                'indenta
                ContatoreRigheExcel = ContatoreRigheExcel + 1
                IndiceColonnaExcel = 1
                StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells" & SeparatorePercentoStringa & "(removal of " & NomeBackground & " background: ON)"

                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
                ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                IndiceColonnaExcel = IndiceColonnaExcel + 1
                TestoCella = ArrotondaADueCifre(Trim(MyStr(NumeroCellulePositiveAUTOGeneraleON)))
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
                'indenta
                ContatoreRigheExcel = ContatoreRigheExcel + 1
                IndiceColonnaExcel = 1
                StringaPercentualeGenerale = TestoFinaleZoom & "Overall no. of positive cells per mm²" & SeparatorePercentoStringa & "(removal" & SeparatorePercentoStringa & "of " & NomeBackground & " background: ON)"
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, StringaPercentualeGenerale, 0)
                ImpostaRigaBoldExcel(1, 1, ContatoreRigheExcel)
                IndiceColonnaExcel = IndiceColonnaExcel + 1
                TestoCella = ArrotondaADueCifre(Trim(MyStr(DensitàLinfocitariaMediaConCrop)))
                InserisciCellaExcel(IndiceColonnaExcel, ContatoreRigheExcel, TestoCella, 1)
            End If

            ' The workbook was deleted at the start of the case; if it exists again now, the
            ' program warns and ends instead of overwriting it.
            If System.IO.File.Exists(NomeFile) Then

                TestoFinale = OttieniNomeFile(NomeFile)
                TestoFinale = "WARNING: <" & TestoFinale & ">" & " " & "FILE EXISTS ALREADY"
                bt = "IT CANNOT BE REPLACED"
                TestoFinaleZoom = "YOU MUST REMOVE OLD FILE FROM FOLDER AND REPEAT SAVING"
                TestoRiavvio = "YOU NEED TO RESTART" & " " & ProgramGlobalString

                MsgFormMessage = TestoFinale & vbLf & vbLf & bt & vbLf & vbLf & TestoFinaleZoom & vbLf & vbLf & TestoRiavvio

                ButtonsFormMessage = 1 + 128
                ApriFormMessage(1)
                RipristinaCalibrazioniIniziali()
                End
            End If
            SalvaFileExcel(NomeFile)
        End If

        System.Windows.Forms.Application.DoEvents()
        ' Background mode and resize percentage are restored for the next case.
        FlagGestioneBackgroundPeriferico = FlagGestioneBackgroundPerifericoMemoria
        PercentageResize = MemoriaPercentageResize
        Exit Sub
' Any error while processing the case is reported with its text and the program ends.
ErrorHandler:
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (FullCustomAnalysisAutoNew)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End
    End Sub
    ''' <summary>
    ''' Loads a page's existing image data, AOI part first and then image part, syncs FlagTipoAOI,
    ''' saves the setup and returns True. When the data file is missing in analysis type 0 it builds
    ''' first data from the image: matrix snapshot, setup, automatic white balance, basic lightness
    ''' and RGB sum, and both data parts saved. It then returns False.
    ''' </summary>
    Private Function VerificaEsistenzaFileImageData() As Boolean

        If FileExists(NomeFileImageData) = True Then
            'Carica tutto comprese AOI dal file
            LoadImageData(0)
            FlagTipoAOI = FlagTipoAOIAttiva '29/01/2019
            SalvaSetup()
            LoadImageData(1)

            Return True
        End If
        'qui tratta casi speciali
        Select Case FlagAnalysisType

            Case 0
                'Questa parte viene eseguita solo quando FlagAnalysisType = 0
                'ed il programma non trova ancora il file NomeFileImageData
                ReadBMPFormAutoCount()
                Call SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
                CaricaSetup()
                AutoBianco() 'Esegue anche il salvataggio dei dati bianco ed aggiorna in memoria
                ' The current setup values become the basic fallbacks used when a parameter search
                ' or a density test rejects its result.
                LightnessMaxBasic = LitMaxSetup
                RGBSumBasic = CutOffRGBSum

                SaveImageData(0)
                SaveImageData(1)
            Case 1
        End Select

        Return False


    End Function
    ''' <summary>
    ''' Sets every per-page name for NumeroCasoInEsame and NumeroPaginaAttiva from the schedule
    ''' arrays and loads the page's rectangle measurements. It checks the antibody, site and
    ''' magnification labels in the file name and the pixel format, then picks the reference cell
    ''' area. Any failed check shows a message and ends the program, so it must run before any work
    ''' on a page.
    ''' </summary>
    Public Sub OttieniNomiFileContatoreAutomaticoAutonew()
        Dim FileSearch As String
        Dim FilePath As String
        Dim FileReader As String
        Dim FileReader1 As String
        Dim FileReader2 As String
        Dim b As Byte
        Dim i As Integer
        Dim MisuraAreaLinfociti As Single
        Dim ReturnValue As Byte

        'prelevo le variabili scritte durante lo Schedula File Sequenza di elaborazione
        NomeImmagineContatoreAutomatico = NomeFileSequenzaDiElaborazione(NumeroCasoInEsame, NumeroPaginaAttiva)
        PercentualeDownsizeGlobal = ArrayPercentualeDownsize(NumeroCasoInEsame, NumeroPaginaAttiva)

        NomeFileImageData = NomeFileImageDataContatoreAutomatico(NumeroCasoInEsame, NumeroPaginaAttiva)
        '12/02/2020 
        If NomeFileImageData <> NomeFileImageDataPrecedente Then
            ' A new data file name restarts the read count and clears the first-pass flag. On the
            ' first read of a file, a False answer from VerificaPresenzaFileImageData marks the
            ' first pass that ConteggiaAreeTrovate then consumes.
            ContaNumeroLettureFileImageData = 0
            FlagSiTrattaDelPrimoPassaggio = False

        End If
        ContaNumeroLettureFileImageData = ContaNumeroLettureFileImageData + 1
        If ContaNumeroLettureFileImageData = 1 Then
            If VerificaPresenzaFileImageData() = False Then
                FlagSiTrattaDelPrimoPassaggio = True
            End If
        End If
        NomeFileImageDataPrecedente = NomeFileImageData

        ' Three characters are dropped and the dot is kept, so SAMPLE01M.BMP gives SAMPLE01M.
        ' followed by Ext2GlobalString.
        FileSearch = UCase(OttieniNomeFile(NomeImmagineContatoreAutomatico))
        'ricava il rootname senza l'estensione raster
        FilePath = PathFilesImmagini & "\" & MyLeft(FileSearch, Len(FileSearch) - 3)
        NomeFileAreaLinfocitaria = FilePath & Ext2GlobalString

        ' Rectangles are cleared before loading, so a page without an area file starts with none.
        SvuotaRidimensionaRettangoli()
        'CARICAMENTO DATI MISURAZIONE DA FILE
        If LarghezzaImmagineOriginale <> 0 Then
            ' Rectangle measurements are loaded only once the image size is known.
            ReturnValue = CaricaFileAreeLinfocitarie(FlagAnalysisType)
        End If

        'CARICAMENTO ANTICORPO in funzione del nome file
        b = NumeroAnticorpoNelNomeDelFile(FileSearch)
        ' The antibody is found by NumeroAnticorpoNelNomeDelFile; 0 means no setup label matched.
        If b <> 0 Then
            FileReader = Trim(UCase(Antibody(b)))
        Else
            Beep()
            FlagNoMessage = False
            FileReader = "WARNING: MISMATCH BETWEEN SETUP ANTIBODY LABELS AND ANTIBODY LABELS OF FILES"
            FileReader1 = "CHECK <Start " & Freccia & " #1 Set folders and labels>" & ".  YOU NEED TO RESTART " & ProgramGlobalString & "."
            MsgFormMessage = FileReader & vbLf & vbLf & FileReader1
            ButtonsFormMessage = 1 + 128
            ApriFormMessage(1)

            End
        End If
        ' The first non-empty site label of the four found in the name wins.
        b = 0
        For i = 1 To 4 'verifica esistenza
            FileReader = Trim(UCase(GlobalSiteString(i)))
            If FileReader <> "" Then
                If (InStr(FileSearch, FileReader, CompareMethod.Text) <> 0) Then
                    b = i
                    Exit For
                End If
            End If
        Next

        If b <> 0 Then
            FileReader = Trim(UCase(GlobalSiteString(b)))

        Else
            Beep()
            FlagNoMessage = False
            FileReader = "WARNING: MISMATCH BETWEEN SETUP SITE LABELS AND SITE LABELS OF FILES"
            FileReader1 = "CHECK <Start " & Freccia & " #1 Set folders and labels>" & ".  YOU NEED TO RESTART " & ProgramGlobalString & "."
            MsgFormMessage = FileReader & vbLf & vbLf & FileReader1
            ButtonsFormMessage = 1 + 128
            ApriFormMessage(1)

            End
        End If
        b = 0
        ' The six magnification labels are searched the same way, and the matching one must also
        ' equal the active magnification compared in upper case.
        For i = 1 To 6 'verifica esistenza
            FileReader = Trim(UCase(Magnification(i)))
            If FileReader <> "" Then
                If (InStr(FileSearch, FileReader, CompareMethod.Text) <> 0) Then
                    b = i
                    Exit For
                End If
            End If
        Next

        If b <> 0 Then

            FileReader = Trim(UCase(Magnification(b)))
            If UCase(TextIngrandimento) <> FileReader Then
                Beep()
                FlagNoMessage = False
                FileReader = "WARNING: MISMATCH BETWEEN ACTIVE MAGNIFICATION AND MAGNIFICATION LABEL OF FILE"
                FileReader1 = "CHECK <Start " & Freccia & " #1 Set folders and labels>" & ".  YOU NEED TO RESTART " & ProgramGlobalString & "."
                MsgFormMessage = FileReader & vbLf & vbLf & FileReader1
                ButtonsFormMessage = 1 + 128
                ApriFormMessage(1)

                End
            End If
        Else
            Beep()
            FlagNoMessage = False
            FileReader = "WARNING: MISMATCH BETWEEN ACTIVE MAGNIFICATION AND MAGNIFICATION LABEL OF FILE"
            FileReader1 = "CHECK <Start " & Freccia & " #1 Set folders and labels>" & ".  YOU NEED TO RESTART " & ProgramGlobalString & "."
            MsgFormMessage = FileReader & vbLf & vbLf & FileReader1
            ButtonsFormMessage = 1 + 128
            ApriFormMessage(1)
            End
        End If
        'VERIFICA COMPATIBILITA BINARIA
        Select Case CheckPixelFormatBitmapGlobal(NomeImmagineContatoreAutomatico)
            ' Pixel formats reported as 1, 2, 5, 15 or 255 end the program; every other code is
            ' accepted.
            Case 1, 2, 5, 15, 255
                Beep()
                FlagNoMessage = False
                MsgFormMessage = "WARNING: INVALID INPUT FILE FORMAT"
                ButtonsFormMessage = 1 + 128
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
        ' Reference cell area: the setup default, replaced by the antibody's mean area when the
        ' name matches one. It is then replaced by the measured reference area when
        ' FlagReferenceLymphocyteAreaSelection is above 1 and the measurement is not zero. In
        ' batch a zero measurement ends the program.
        AreaDefaultCelluleAutocount = AreaDefaultCellule
        i = NumeroAnticorpoNelNomeDelFile(FileSearch)
        If i <> 0 Then AreaDefaultCelluleAutocount = CellMeanArea(i)
        '28/01/2019
        If FlagReferenceLymphocyteAreaSelection > 1 Then
            MisuraAreaLinfociti = OttieniAreaLinfocitaDiRiferimento(NomeImmagineContatoreAutomatico)

            If MisuraAreaLinfociti = 0 And FlagElaborazioneBatch = True Then 'l'immagine non era stata sogliata
                Beep()
                FlagNoMessage = False
                FileReader = "WARNING: LYMPHOCYTE AREA DATA ARE INCOMPLETE FOR THE CHOOSEN ANALYSIS"
                FileReader1 = "YOU MUST COMPLETE LYMPHOCYTE AREA FILES OR SET ANOTHER TYPE OF ANALISYS"
                FileReader2 = "YOU NEED TO RESTART" & " " & ProgramGlobalString
                MsgFormMessage = FileReader & vbLf & vbLf & FileReader1 & vbLf & vbLf & FileReader2
                ButtonsFormMessage = 1 + 128
                ApriFormMessage(1)
                End
            End If

            If MisuraAreaLinfociti <> 0 Then
                AreaDefaultCelluleAutocount = MisuraAreaLinfociti
            End If

        End If

        ' The automatic range is the reference area ± AreaAutoFixedRange, for example 50 ± 15
        ' gives 35 to 65.
        AutoLymphocyteRangeMin = AreaDefaultCelluleAutocount - AreaAutoFixedRange
        AutoLymphocyteRangeMax = AreaDefaultCelluleAutocount + AreaAutoFixedRange

    End Sub
    ''' <summary>
    ''' Sweeps NumeroLoopLightnessMaxGlob pairs of maximum lightness and RGB cut-off taken from
    ''' IndexLightMaxGlob and RGBSumGlob, counts regions for each, and saves the pair with most
    ''' regions. The white balance is redone once before the sweep. It falls back to the basic
    ''' values when the first density is out of range, the best count is below the cut-off, or it
    ''' beats the first pair by five or fewer.
    ''' </summary>
    Private Function TrovaLightnessAutoNewOld(ByVal BitmapWidthLoc As Integer, ByVal BitmapHeightLoc As Integer) As Boolean
        On Error GoTo ErrorHandler
        Dim FlagTrovatoFalseForStepByStep As Object = True

        Dim i, j As Integer
        Dim Red, Green, Blue As Byte
        Dim PixelSearched As Short
        Dim NumReg1 As Integer
        Dim NumeroLinfocitiMisuratiLocale As Integer
        Dim AreaTotale As Double
        Dim AreaTile As Double
        Dim AreaPositivaTotale As Double
        Dim NumeroCelluleLocale As Single
        Dim DensitàLocale As Single
        Dim ContatoreCicliLoop As Integer = 0
        Dim LogAdministrator As Integer
        Dim k As Integer = 0
        Dim Memoria As Integer = 0
        AzzeraVariabiliBianco() 'fuori dal ciclo: bilanciamento bianco

        RecuperaDallaMemoriaMatriciOriginali(BitmapWidthLoc, BitmapHeightLoc)
        AutoBianco()
        'qui si esce se ContatoreCicliLoop supera il numero dei loop totali
        Do
            ContatoreCicliLoop = ContatoreCicliLoop + 1
            If ContatoreCicliLoop > NumeroLoopLightnessMaxGlob Then Exit Do

            ' The mask has one element more than the image in each direction and is zeroed for
            ' every pair.
            Dim ArrayMaskAutoCount(,) As Byte
            ReDim ArrayMaskAutoCount(BitmapWidthLoc, BitmapHeightLoc)
            For i = 0 To BitmapWidthLoc
                For j = 0 To BitmapHeightLoc
                    ArrayMaskAutoCount(i, j) = 0
                Next
            Next
            ' Data are reloaded on each pass before the pair under test overrides LitMaxSetup and
            ' CutOffRGBSum.
            LoadImageData(1)

            LitMaxSetup = IndexLightMaxGlob(ContatoreCicliLoop)
            CutOffRGBSum = RGBSumGlob(ContatoreCicliLoop)
            Application.DoEvents()

            'setta la maschera in base a LitMaxSetup e CutOffRGBSum
            For i = 0 To BitmapWidthLoc - 1
                For j = 0 To BitmapHeightLoc - 1
                    Red = MatriceOriginaleRed(i, j)
                    Green = MatriceOriginaleGreen(i, j)
                    Blue = MatriceOriginaleBlue(i, j)
                    If SetMyMASK(Red, Green, Blue) = 1 Then
                        ArrayMaskAutoCount(i, j) = 1
                    Else
                        ArrayMaskAutoCount(i, j) = 0
                    End If
                Next
            Next
            If FlagAnalysisType = 0 Then
                ContaSelezioniColori = 0
                NumReg1 = NuovaElaborazioneComposita(BitmapWidthLoc, BitmapHeightLoc, ArrayMaskAutoCount)
            End If
            If FlagLayerMaskCleaning > 0 Then
                CleanLayerMask(BitmapWidthLoc, BitmapHeightLoc, ArrayMaskAutoCount)
            End If
            ' Density is checked only on the first pass, over the whole image. NumReg1 adds the
            ' height once per column, so a 1000 × 800 image counts 800,000 pixels. Out of range,
            ' the basic values are saved and the sweep stops without logging or choosing.
            If ContatoreCicliLoop = 1 Then
                'conteggio soltanto la prima volta

                NumReg1 = 0
                NumeroLinfocitiMisuratiLocale = 0
                For i = 0 To BitmapWidthLoc - 1
                    For j = 0 To BitmapHeightLoc - 1
                        If ArrayMaskAutoCount(i, j) = 1 Then NumeroLinfocitiMisuratiLocale = NumeroLinfocitiMisuratiLocale + 1
                    Next
                    NumReg1 = NumReg1 + BitmapHeightLoc
                Next

                AreaTotale = NumReg1 * PixelX * PixelY
                AreaTile = AreaTotale / 1000000 'da µm² a mm²

                AreaPositivaTotale = NumeroLinfocitiMisuratiLocale * PixelX * PixelY
                NumeroCelluleLocale = AreaPositivaTotale / AreaDefaultCelluleAutocount
                DensitàLocale = NumeroCelluleLocale / AreaTile

                If DensitàLocale < CutOffDensitàMinimaCelluleTrovate Or DensitàLocale > CutOffDensitàMassimaCelluleTrovate Then
                    LitMaxSetup = LightnessMaxBasic
                    CutOffRGBSum = RGBSumBasic
                    SaveImageData(1)

                    GoTo ExitSub
                End If
            End If

            ' The thresholded matrix is shifted one place right and down, so its row 0 and column
            ' 0 stay 0. Unmasked pixels become 3 and the others keep their mask value.
            ReDim MatriceImSoglia(BitmapWidthLoc, BitmapHeightLoc)


            For i = 0 To BitmapWidthLoc - 1
                For j = 0 To BitmapHeightLoc - 1
                    PixelSearched = ArrayMaskAutoCount(i, j)
                    If PixelSearched = 0 Then
                        PixelSearched = 3
                    End If
                    MatriceImSoglia(i + 1, j + 1) = PixelSearched
                Next
            Next


            DimYMatriceImSoglia = BitmapHeightLoc
            RidimensionaArraysContaRegioni()
            BitmapWidth = BitmapWidthLoc
            BitmapHeight = BitmapHeightLoc
            NumeroRigheContaRegioniGlob = BitmapWidth
            ' Region isolation sets NumReg. With the older method regions are then filtered by
            ' area and, when any remain, by aspect ratio after their outlines are traced.
            Select Case FlagIsolaRegioniType
                Case 0
                    IsolaRegioniOLD()
                Case 1
                    IsolaRegioniNEW()
            End Select
            If FlagIsolaRegioniType = 0 Then
                If NumReg = 0 Then
                    GoTo SecondCicle
                End If
                NumReg1 = 0
                Dim ArrayAreeLoc2(0 To NumReg) As Double
                For i = 1 To NumReg
                    ArrayAreeLoc2(i) = 0
                Next
                ApplicaFiltroAreaLinfocitiTrovati(ArrayAreeLoc2, NumReg, NumReg1) '16/08/2020
                NumReg = NumReg1

                If NumReg = 0 Then
                    GoTo SecondCicle
                End If


                ReDim NumeroPuntiOggetto(NumReg), ArrayXOggetto(NumReg, MaxPuntiProfilo), ArrayYOggetto(NumReg, MaxPuntiProfilo)

                Dim ArrayAreeLoc(0 To NumReg) As Double

                DaSegmentiaPuntiProfilo(NumReg)
                ApplicaFiltroAspectRatio(ArrayAreeLoc2, NumReg, NumReg1) '16/08/2020
                NumReg = NumReg1
            End If
' Each pass records its region count for the choice below; passes that found nothing record 0.
SecondCicle:
            ArrayNumRegLoc(ContatoreCicliLoop) = NumReg
        Loop
        ' For administrators, each pair and its region count are appended to
        ' NomeFileLogAdministrator2.
        If FlagAdministratorEnabled_2 = True Then
            LogAdministrator = FreeFile()
            FileOpen(LogAdministrator, PathSetupMyProgram & "\" & NomeFileLogAdministrator2, OpenMode.Append)

            At = UCase(OttieniNomeFile(NomeImmagineContatoreAutomatico))
            PrintLine(LogAdministrator, At)
            PrintLine(LogAdministrator, "")

            For i = 1 To NumeroLoopLightnessMaxGlob
                At = Trim$(Str$(IndexLightMaxGlob(i))) & " - " & Trim$(Str$(RGBSumGlob(i)))
                PrintLine(LogAdministrator, At)
                At = "NumReg = " & Trim$(Str$(ArrayNumRegLoc(i)))
                PrintLine(LogAdministrator, At)
                PrintLine(LogAdministrator, "")
            Next
            PrintLine(LogAdministrator, "")

            FileClose(LogAdministrator)
        End If

        ' The first pass with the highest count wins, since the strict comparison keeps the
        ' earliest on ties. Counts 20, 24, 31, 28 choose pass 3 because 31 − 20 = 11. Counts 20,
        ' 23, 25 fall back because 25 − 20 = 5.
        k = 0
        Memoria = 0
        For i = 1 To NumeroLoopLightnessMaxGlob
            If ArrayNumRegLoc(i) > k Then
                k = ArrayNumRegLoc(i)
                Memoria = i
            End If
        Next
        If k < CutOffNumMinRegioniTrovateLightness Then

            LitMaxSetup = LightnessMaxBasic
            CutOffRGBSum = RGBSumBasic

        Else
            LitMaxSetup = IndexLightMaxGlob(Memoria)
            CutOffRGBSum = RGBSumGlob(Memoria)
        End If
        If (k - ArrayNumRegLoc(1)) <= 5 Then
            LitMaxSetup = LightnessMaxBasic
            CutOffRGBSum = RGBSumBasic
        End If
        SaveImageData(1)

' Reached directly by the early density exit; it returns True.
ExitSub:
        Return FlagTrovatoFalseForStepByStep

ErrorHandler:
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (FindLightnessAutoNew)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End


    End Function
    ''' <summary>
    ''' Same sweep as TrovaLightnessAutoNewOld, but over NumeroLoopHueSaturationMaxGlob sets of
    ''' minimum hue, maximum hue, maximum saturation and RGB cut-off. The fallback restores
    ''' HueMinBasic, HueMaxBasic, SaturationMaxBasic and RGBSumBasic. ConteggiaAreeTrovate calls it
    ''' once per new data file at speed 1.
    ''' </summary>
    Private Function RicercaAutomaticaParametriAutoNew(ByVal BitmapWidthLoc As Integer, ByVal BitmapHeightLoc As Integer) As Boolean
        On Error GoTo ErrorHandler
        Dim FlagTrovatoFalseForStepByStep As Object = True

        Dim i, j As Integer
        Dim Red, Green, Blue As Byte
        Dim PixelSearched As Short
        Dim NumReg1 As Integer
        Dim NumeroLinfocitiMisuratiLocale As Integer
        Dim AreaTotale As Double
        Dim AreaTile As Double
        Dim AreaPositivaTotale As Double
        Dim NumeroCelluleLocale As Single
        Dim DensitàLocale As Single
        Dim ContatoreCicliLoop As Integer = 0
        Dim LogAdministrator As Integer
        Dim k As Integer = 0
        Dim Memoria As Integer = 0
        AzzeraVariabiliBianco() 'fuori dal ciclo: bilanciamento bianco

        RecuperaDallaMemoriaMatriciOriginali(BitmapWidthLoc, BitmapHeightLoc)
        ' The balance is cleared and redone from the stored original matrices once, outside the
        ' loop, so every set is tested on the same balanced image.
        AutoBianco()
        'qui si esce se ContatoreCicliLoop supera il numero dei loop totali
        Do
            ContatoreCicliLoop = ContatoreCicliLoop + 1
            If ContatoreCicliLoop > NumeroLoopHueSaturationMaxGlob Then Exit Do

            Dim ArrayMaskAutoCount(,) As Byte
            ReDim ArrayMaskAutoCount(BitmapWidthLoc, BitmapHeightLoc)
            For i = 0 To BitmapWidthLoc
                For j = 0 To BitmapHeightLoc
                    ArrayMaskAutoCount(i, j) = 0
                Next
            Next
            LoadImageData(1)

            ' The set under test overrides the loaded hue, saturation and RGB cut-off before the
            ' mask is computed.
            HueMinSetup = IndexHueSaturation1MaxGlob(ContatoreCicliLoop)
            HueMaxSetup = IndexHueSaturation2MaxGlob(ContatoreCicliLoop)
            SatMaxSetup = IndexHueSaturation3MaxGlob(ContatoreCicliLoop)
            CutOffRGBSum = RGBSumGlob(ContatoreCicliLoop)
            Application.DoEvents()

            'setta la maschera in base ai parametri correnti
            For i = 0 To BitmapWidthLoc - 1
                For j = 0 To BitmapHeightLoc - 1
                    Red = MatriceOriginaleRed(i, j)
                    Green = MatriceOriginaleGreen(i, j)
                    Blue = MatriceOriginaleBlue(i, j)
                    If SetMyMASK(Red, Green, Blue) = 1 Then
                        ArrayMaskAutoCount(i, j) = 1
                    Else
                        ArrayMaskAutoCount(i, j) = 0
                    End If
                Next
            Next
            If FlagAnalysisType = 0 Then
                ContaSelezioniColori = 0
                NumReg1 = NuovaElaborazioneComposita(BitmapWidthLoc, BitmapHeightLoc, ArrayMaskAutoCount)
            End If
            If FlagLayerMaskCleaning > 0 Then
                CleanLayerMask(BitmapWidthLoc, BitmapHeightLoc, ArrayMaskAutoCount)
            End If
            ' The same whole-image density check as the lightness sweep runs on the first pass;
            ' out of range, the basic hue and saturation values are saved and the sweep stops.
            If ContatoreCicliLoop = 1 Then
                'conteggio soltanto la prima volta

                NumReg1 = 0
                NumeroLinfocitiMisuratiLocale = 0
                For i = 0 To BitmapWidthLoc - 1
                    For j = 0 To BitmapHeightLoc - 1
                        If ArrayMaskAutoCount(i, j) = 1 Then NumeroLinfocitiMisuratiLocale = NumeroLinfocitiMisuratiLocale + 1
                    Next
                    NumReg1 = NumReg1 + BitmapHeightLoc
                Next

                AreaTotale = NumReg1 * PixelX * PixelY
                AreaTile = AreaTotale / 1000000 'da µm² a mm²

                AreaPositivaTotale = NumeroLinfocitiMisuratiLocale * PixelX * PixelY
                NumeroCelluleLocale = AreaPositivaTotale / AreaDefaultCelluleAutocount
                DensitàLocale = NumeroCelluleLocale / AreaTile

                If DensitàLocale < CutOffDensitàMinimaCelluleTrovate Or DensitàLocale > CutOffDensitàMassimaCelluleTrovate Then
                    HueMinSetup = HueMinBasic
                    HueMaxSetup = HueMaxBasic
                    SatMaxSetup = SaturationMaxBasic
                    CutOffRGBSum = RGBSumBasic
                    SaveImageData(1)

                    GoTo ExitSub
                End If
            End If

            ' Shifted thresholded matrix, 3 for unmasked pixels, exactly as in the lightness
            ' sweep.
            ReDim MatriceImSoglia(BitmapWidthLoc, BitmapHeightLoc)


            For i = 0 To BitmapWidthLoc - 1
                For j = 0 To BitmapHeightLoc - 1
                    PixelSearched = ArrayMaskAutoCount(i, j)
                    If PixelSearched = 0 Then
                        PixelSearched = 3
                    End If
                    MatriceImSoglia(i + 1, j + 1) = PixelSearched
                Next
            Next


            DimYMatriceImSoglia = BitmapHeightLoc
            RidimensionaArraysContaRegioni()
            BitmapWidth = BitmapWidthLoc
            BitmapHeight = BitmapHeightLoc
            NumeroRigheContaRegioniGlob = BitmapWidth
            Select Case FlagIsolaRegioniType
                Case 0
                    IsolaRegioniOLD()
                Case 1
                    IsolaRegioniNEW()
            End Select
            If FlagIsolaRegioniType = 0 Then
                If NumReg = 0 Then
                    GoTo SecondCicle
                End If
                NumReg1 = 0
                Dim ArrayAreeLoc2(0 To NumReg) As Double
                For i = 1 To NumReg
                    ArrayAreeLoc2(i) = 0
                Next
                ApplicaFiltroAreaLinfocitiTrovati(ArrayAreeLoc2, NumReg, NumReg1) '16/08/2020
                NumReg = NumReg1

                If NumReg = 0 Then
                    GoTo SecondCicle
                End If


                ReDim NumeroPuntiOggetto(NumReg), ArrayXOggetto(NumReg, MaxPuntiProfilo), ArrayYOggetto(NumReg, MaxPuntiProfilo)

                Dim ArrayAreeLoc(0 To NumReg) As Double

                DaSegmentiaPuntiProfilo(NumReg)
                ApplicaFiltroAspectRatio(ArrayAreeLoc2, NumReg, NumReg1) '16/08/2020
                NumReg = NumReg1
            End If
SecondCicle:
            ArrayNumRegLoc(ContatoreCicliLoop) = NumReg
        Loop
        If FlagAdministratorEnabled_2 = True Then
            LogAdministrator = FreeFile()
            FileOpen(LogAdministrator, PathSetupMyProgram & "\" & NomeFileLogAdministrator2, OpenMode.Append)

            At = UCase(OttieniNomeFile(NomeImmagineContatoreAutomatico))
            PrintLine(LogAdministrator, At)
            PrintLine(LogAdministrator, "")

            ' Each log line shows only the minimum hue of each set with its RGB cut-off, then the
            ' region count.
            For i = 1 To NumeroLoopHueSaturationMaxGlob
                At = Trim$(Str$(IndexHueSaturation1MaxGlob(i))) & " - " & Trim$(Str$(RGBSumGlob(i)))
                PrintLine(LogAdministrator, At)
                At = "NumReg = " & Trim$(Str$(ArrayNumRegLoc(i)))
                PrintLine(LogAdministrator, At)
                PrintLine(LogAdministrator, "")
            Next
            PrintLine(LogAdministrator, "")

            FileClose(LogAdministrator)
        End If

        ' Picks the earliest set with the highest region count, falling back to the basic values
        ' under the same two rules as the lightness sweep.
        k = 0
        Memoria = 0
        For i = 1 To NumeroLoopHueSaturationMaxGlob
            If ArrayNumRegLoc(i) > k Then
                k = ArrayNumRegLoc(i)
                Memoria = i
            End If
        Next
        If k < CutOffNumMinRegioniTrovateLightness Then
            HueMinSetup = HueMinBasic
            HueMaxSetup = HueMaxBasic
            SatMaxSetup = SaturationMaxBasic
            CutOffRGBSum = RGBSumBasic
        Else
            HueMinSetup = IndexHueSaturation1MaxGlob(Memoria)
            HueMaxSetup = IndexHueSaturation2MaxGlob(Memoria)
            SatMaxSetup = IndexHueSaturation3MaxGlob(Memoria)
            CutOffRGBSum = RGBSumGlob(Memoria)
        End If
        If (k - ArrayNumRegLoc(1)) <= 5 Then
            HueMinSetup = HueMinBasic
            HueMaxSetup = HueMaxBasic
            SatMaxSetup = SaturationMaxBasic
            CutOffRGBSum = RGBSumBasic
        End If
        ' The chosen or fallback parameters are always saved before returning True.
        SaveImageData(1)

ExitSub:
        Return FlagTrovatoFalseForStepByStep

ErrorHandler:
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (FindAutoNewParameters)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Function
End Class
