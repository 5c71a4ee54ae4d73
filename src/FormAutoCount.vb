' Declares the state of the FormAutoCount window, a Windows Forms Form, with Option Explicit On so
' every variable must be declared before use. The first group holds its controls and menu items.
' These are declared Friend WithEvents, so handlers in the class can attach to them with Handles
' clauses. The rest are plain fields that start at Nothing, zero or False. Two of them are Shared
' and exist once for the type, while every other field exists once per form instance.
Option Explicit On

Imports System.Drawing.Drawing2D

Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni Variabili"

    ''' <summary>
    ''' An IContainer can track components so that disposing the container also disposes each
    ''' component it holds.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Unlike the fields below, this one is Public and not WithEvents, so Handles clauses cannot
    ''' bind to its events and code outside the assembly can reach it.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' For a WithEvents field, assigning a new control detaches the Handles-bound handlers from the
    ''' old instance and attaches them to the new one. Setting it to Nothing leaves them detached.
    ''' </summary>
    Friend WithEvents GroupBoxBackFordward As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItemMaskTuningAAutoCount As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemLightningAutoCount As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The numbered menu items share the same WithEvents binding as the named ones, so only their
    ''' Handles clauses tell them apart in code.
    ''' </summary>
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSizeColorSelectionAutoCount As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxMaskDisplay As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxNumeroArea As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These three PictureBox fields, like the others, are Nothing until they are assigned.
    ''' Touching their Image before then throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents IngrandimentoBase As System.Windows.Forms.PictureBox
    Friend WithEvents IngrandimentoConSoglia As System.Windows.Forms.PictureBox
    Friend WithEvents IngrandimentoSenzaSoglia As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItemSizeWindowZoomAutoCount As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBoxRettangoli As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemAreaControlSignalAutoCount As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem50 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBoxTuning As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ImmagineSolaVisualizzazione As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemShowTuningAutoCount As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTuneSettings As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCambiaCromogeno As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem46 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem47 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHistory As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHelpTestImage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRimuoviRettangolo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCambiaIstogramma As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemHue As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSaturation As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemLightness As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemOptionsTestImage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCropBorders As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPeripheralBlackBackground As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPeripheralWhiteBackground As System.Windows.Forms.MenuItem
    Friend WithEvents LabelAnalisiAttiva As System.Windows.Forms.Label
    Friend WithEvents MenuItemImageAdjustmentsTestImage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSeparatoreImageAdjustments As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemPuntoInterrogativo As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Shared fields have one storage slot for the type, so every FormAutoCount instance reads and
    ''' writes the same value here.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As FormAutoCount
    ''' <summary>
    ''' Like any Boolean field, this one starts as False.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' A class-level Dim has Private access, so these fields are visible only inside FormAutoCount.
    ''' Rectangle and Point are value types and start as all-zero structures.
    ''' </summary>
    Dim RettangoloSelezionato As Rectangle
    Dim mr_Drawing As Boolean
    Dim mr_Start As Point
    ''' <summary>
    ''' An array declared without bounds is Nothing until it is assigned or given a ReDim, so
    ''' indexing it first throws a NullReferenceException.
    ''' </summary>
    Dim points() As Point
    ''' <summary>
    ''' Bitmap, SolidBrush and Graphics fields hold disposable GDI+ objects. Replacing one without
    ''' disposing the old object leaves its native handle alive until finalization.
    ''' </summary>
    Dim SourceBitmap As Bitmap
    Dim ColoreBordoRettangolo As Color
    Dim ColoreSfondo As SolidBrush
    Dim FlagDisplayTiles As Boolean
    Dim InvertBitmap As Bitmap

    Dim TextButtonClose As String
    Dim FlagInputAbilitato As Boolean


    ''' <summary>
    ''' This Auto group and the Manual group below hold eighteen Integer fields each, with matching
    ''' suffixes. A setting added to one group needs a counterpart in the other to keep them aligned
    ''' one to one.
    ''' </summary>
    Dim MemoAutoContaSelezioniColori As Integer
    Dim MemoAutoCorrezioneBiancoRed As Integer
    Dim MemoAutoCorrezioneBiancoGreen As Integer
    Dim MemoAutoCorrezioneBiancoBlue As Integer
    Dim MemoAutoRangeSelezionePositivaRed As Integer
    Dim MemoAutoRangeSelezionePositivaGreen As Integer
    Dim MemoAutoRangeSelezionePositivaBlue As Integer
    Dim MemoAutoFlagCromogeno As Integer
    Dim MemoAutoFlagAnalysisType As Integer
    Dim MemoAutoHueExclusionMin0 As Integer
    Dim MemoAutoHueExclusionMax0 As Integer
    Dim MemoAutoHueExclusionMin1 As Integer
    Dim MemoAutoHueExclusionMax1 As Integer
    Dim MemoAutoSatMinSetup As Integer
    Dim MemoAutoSatMaxSetup As Integer
    Dim MemoAutoLitMinSetup As Integer
    Dim MemoAutoLitMaxSetup As Integer
    Dim MemoAutoCutOffRGBSum As Integer

    ''' <summary>
    ''' This group mirrors the Auto group field for field, in the same order and with the same
    ''' types.
    ''' </summary>
    Dim MemoManualContaSelezioniColori As Integer
    Dim MemoManualCorrezioneBiancoRed As Integer
    Dim MemoManualCorrezioneBiancoGreen As Integer
    Dim MemoManualCorrezioneBiancoBlue As Integer
    Dim MemoManualRangeSelezionePositivaRed As Integer
    Dim MemoManualRangeSelezionePositivaGreen As Integer
    Dim MemoManualRangeSelezionePositivaBlue As Integer
    Dim MemoManualFlagCromogeno As Integer
    Dim MemoManualFlagAnalysisType As Integer
    Dim MemoManualHueExclusionMin0 As Integer
    Dim MemoManualHueExclusionMax0 As Integer
    Dim MemoManualHueExclusionMin1 As Integer
    Dim MemoManualHueExclusionMax1 As Integer
    Dim MemoManualSatMinSetup As Integer
    Dim MemoManualSatMaxSetup As Integer
    Dim MemoManualLitMinSetup As Integer
    Dim MemoManualLitMaxSetup As Integer
    Dim MemoManualCutOffRGBSum As Integer


    Dim NumeroLinfocitiMisuratiLast As Integer

    Dim AnalysisMemory As Integer

    Dim FlagToggleShowMask As Boolean


    Dim FlagPassaggioMyMouseMoveManagement As Integer

    Dim PrivateX As Integer
    Dim PrivateY As Integer

    Dim PixelInizioCampionamentoX As Integer
    Dim PixelFineCampionamentoX As Integer
    Dim PixelInizioCampionamentoY As Integer
    Dim PixelFineCampionamentoY As Integer

    Dim IngrandimentoOn As Boolean
    Dim Button14Flag As Boolean
    Dim Button12Flag As Boolean
    Dim Button9Flag As Boolean

    Dim FlagClickOnWhiteImage As Boolean

    Dim FlagStopDisplayAlternatoFormAutocount As Boolean

    Dim BitmapAOI As Bitmap
    Dim FlagChiudiAOI As Boolean
    Dim FlagSogliaAttiva As Boolean


    Dim FlagStretchImage As Boolean

    ''' <summary>
    ''' A Byte holds only 0 to 255. Identifiers with accented letters such as this one are legal in
    ''' Visual Basic.
    ''' </summary>
    Dim FlagModalitàVisualizzazione As Byte

    Dim FlagBilanciamentoBiancoDaImmagineInCorso As Boolean

    Dim MemoriaCorrezioneBiancoRed As Integer
    Dim MemoriaCorrezioneBiancoGreen As Integer
    Dim MemoriaCorrezioneBiancoBlue As Integer

    ''' <summary>
    ''' UInt16 spans 0 to 65535 and Int16 spans -32768 to 32767. Under Visual Basic's default
    ''' checked integer arithmetic, assigning an Integer outside those ranges throws an
    ''' OverflowException, for example 70000 into the first field or 40000 into the second.
    ''' </summary>
    Dim MemoriaColorFineTuningAA As UInt16
    Dim MemoriaColorFineTuningBB As Int16

    Dim MemoriaRangeSelezionePositivaRed As Integer
    Dim MemoriaRangeSelezionePositivaGreen As Integer
    Dim MemoriaRangeSelezionePositivaBlue As Integer
    Dim MemoriaContaSelezioniColori As Integer
    ''' <summary>
    ''' These three arrays are parallel by index, so element i of each belongs together. They stay
    ''' Nothing until allocated and must be resized together.
    ''' </summary>
    Dim MemoriaRedColoreSelezionato() As Integer
    Dim MemoriaGreenColoreSelezionato() As Integer
    Dim MemoriaBlueColoreSelezionato() As Integer
    Dim NomeFileAOI As String


    Dim TitoloProgrammaBase As String

    Dim ToggleClickCerchio As Byte
    Dim m_Drawing As Boolean
    ''' <summary>
    ''' A Graphics object and the Bitmap it may draw on are separate disposables. The Graphics
    ''' should be disposed before or together with the bitmap it targets.
    ''' </summary>
    Dim m_BufferBitmap As Bitmap
    Dim m_BufferGraphics As Graphics

    ''' <summary>
    ''' Short fields here and below range from -32768 to 32767. Storing an Integer coordinate above
    ''' 32767 in one of them throws an OverflowException rather than wrapping.
    ''' </summary>
    Dim RangeMassimoTrascinamento As Short


    Dim FlagToggleTraccia As Byte


    Dim FlagImmagineIngranditaInvertita As Boolean
    Dim ValoreMinimoVScroll As Short
    Dim ValoreMassimoVScroll As Short
    Dim NumeroConteggiVideata As Short
    Dim PrimoPuntoXProfilo As Short
    Dim PrimoPuntoYProfilo As Short
    Dim ToggleDisplayFormAutoCount As Short
    Dim PosizioneX As Short
    Dim PosizioneY As Short
    Dim PuntatoreDefault As Cursor
    Dim AltroPuntatore1 As Cursor
    Dim AltroPuntatore2 As Cursor
    Dim PuntoInizialeX As Short
    Dim PuntoInizialeY As Short
    Dim AttivazioneTracciaContinua As Boolean
    Dim AttivazioneTracciaSpezzata As Boolean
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

    ''' <summary>
    ''' Long is a 64-bit integer, unlike the 16-bit Short counters around it.
    ''' </summary>
    Dim NumeroImmagineCreata As Long
    Dim ContatoreMarkerNuclei As Short
    ''' <summary>
    ''' These three Short arrays are parallel by index, with one entry per position. Like the other
    ''' arrays, they are Nothing until allocated.
    ''' </summary>
    Dim PosizioneXMarker() As Short
    Dim PosizioneYMarker() As Short
    Dim NumeroNucleoMarcato() As Short

    Dim FlagImmagineNonElaborata As Boolean
    Dim DisabilitaCompletamentoNucleo As Short
    Dim DisabilitaMouseUpAndMove As Boolean
    Dim FlagRiassegnazione As Boolean
    Dim ContaPixelPositivi As Integer

    ''' <summary>
    ''' An explicit Private gives the same access as a class-level Dim. All twelve layout values are
    ''' Integers that start at zero until set.
    ''' </summary>
    Private TopLabels As Integer
    Private TopTexts As Integer
    Private WidthFrames As Integer
    Private WidthGroupBox As Integer
    Private LeftAll As Integer
    Private OtherLeft As Integer
    Private WidthAll As Integer
    Private HeightAllLabels As Integer
    Private HeightAllTexts As Integer
    Private HeightMediumCommands As Integer
    Private HeightSmallCommands As Integer
    Private HeightBigCommands As Integer

#End Region


End Class
