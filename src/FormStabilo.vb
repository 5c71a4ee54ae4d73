' Declares the shared state of a partial Windows Forms form: designer-created controls, among them
' a tooltip, an open-file dialog, a timer, many menu items, a picture box and a group box, plus
' private fields holding bitmaps, a selected rectangle, pixel ranges, measurement arrays, color
' values, cursors and flags. No method is declared here, so every field keeps its type's default
' (zero, False or Nothing) until code of the class assigns it. Option Strict Off lets those
' assignments use late binding and implicit narrowing conversions, while Option Explicit On still
' requires every variable to be declared.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Threading

Partial Public Class FormStabilo
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'-Non rimuovere: richiesto da Progettazione Windows forms VB
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents lets methods of this class attach to these controls' events through Handles
	''' clauses; assigning a new object to such a field detaches those handlers from the old object
	''' and attaches them to the new one.
	''' </summary>
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents IngrandimentoBase As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
#End Region
    ''' <summary>
    ''' Being Shared, this instance slot and the flag below are single values for the whole
    ''' application rather than one per form; the flag starts False.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As FormStabilo
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Rectangle and Point are structures, so these start as an empty rectangle and the point
    ''' (0,0), never Nothing.
    ''' </summary>
    Dim RettangoloSelezionato As Rectangle
    Dim m_Start As Point
    Dim SourceBitmap As Bitmap
    ''' <summary>
    ''' Byte constants serving as off and on values; the name [ON] needs brackets because On is a
    ''' Visual Basic keyword.
    ''' </summary>
    Const OFF As Byte = 0
    Const [ON] As Byte = 1
    Dim PrivateX As Integer
    Dim PrivateY As Integer
    Dim PixelInizioCampionamentoX As Integer
    Dim PixelFineCampionamentoX As Integer
    Dim PixelInizioCampionamentoY As Integer
    Dim PixelFineCampionamentoY As Integer
    Dim FattoreIFraLeDueBitmap As Single
    Dim NumeroRettangoliMisuratiLoc As Integer
    ''' <summary>
    ''' Arrays declared without bounds are Nothing until ReDim sizes them, so indexing one earlier
    ''' throws NullReferenceException; each is sized on its own, and nothing in these declarations
    ''' keeps their lengths equal.
    ''' </summary>
    Dim ArrayNumeroLinfocitiRettangoloLoc() As Integer
    Dim ArrayX1Loc() As Integer
    Dim ArrayY1Loc() As Integer
    Dim ArrayX2Loc() As Integer
    Dim ArrayY2Loc() As Integer
    Dim TotalAreaLoc() As Double
    Dim BitmapAOI As Bitmap
    Dim AreaDefaultCelluleStabilo As Single
    Dim FlagSogliaAttiva As Boolean
    ''' <summary>
    ''' Two-dimensional Byte array, so each element can hold only 0 to 255.
    ''' </summary>
    Dim ArrayMaskElaborazioneStabilo(,) As Byte
    Dim MemoriaCorrezioneBiancoRed As Integer
    Dim MemoriaCorrezioneBiancoGreen As Integer
    Dim MemoriaCorrezioneBiancoBlue As Integer
    ''' <summary>
    ''' The two fine-tuning values differ in sign: UInt16 spans 0 to 65535 while Short spans -32768
    ''' to 32767, so only the second can hold a negative value.
    ''' </summary>
    Dim MemoriaColorFineTuningAA As UInt16
    Dim MemoriaColorFineTuningBB As Short
    Dim MemoriaRangeSelezionePositivaRed As Integer
    Dim MemoriaRangeSelezionePositivaGreen As Integer
    Dim MemoriaRangeSelezionePositivaBlue As Integer
    Dim MemoriaContaSelezioniColori As Integer
    Dim MemoriaBlueColoreSelezionato() As Integer
    Dim NomeFileAOI As String
    Dim TitoloProgrammaBase As String
    Dim m_BufferBitmap As Bitmap
    Dim m_BufferGraphics As Graphics
    ''' <summary>
    ''' Short fields span -32768 to 32767; with integer overflow checks on, as Visual Basic has by
    ''' default, assigning an Integer such as 40000 to one throws OverflowException instead of
    ''' wrapping.
    ''' </summary>
    Dim ValoreMinimoVScroll As Short
    Dim ValoreMassimoVScroll As Short
    Dim NumeroConteggiVideata As Short
    Dim PrimoPuntoXProfilo As Short
    Dim PrimoPuntoYProfilo As Short
    Dim ToggleDisplayFormStabilo As Short
    Dim PosizioneX As Short
    Dim PosizioneY As Short
    Dim PuntatoreDefault As Cursor
    Dim AltroPuntatore1 As Cursor
    Dim AltroPuntatore2 As Cursor
    Dim PuntoInizialeX As Short
    Dim PuntoInizialeY As Short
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
    ''' Long is 64-bit, giving this count a range far beyond the Short counters beside it.
    ''' </summary>
    Dim NumeroImmagineCreata As Long
    Dim ContatoreMarkerNuclei As Short
    ''' <summary>
    ''' These marker arrays also start as Nothing and need ReDim, or ReDim Preserve to keep existing
    ''' entries, before any element is stored.
    ''' </summary>
    Dim PosizioneXMarker() As Short
    Dim PosizioneYMarker() As Short
    Dim NumeroNucleoMarcato() As Short
    Dim FlagImmagineNonElaborata As Boolean
    Dim DisabilitaCompletamentoNucleo As Short
    ''' <summary>
    ''' The Boolean flags here start False, so each of them is off when the form is created.
    ''' </summary>
    Dim DisabilitaMouseUpAndMove As Boolean
    Dim FlagDisabilitaTutto As Boolean
End Class
