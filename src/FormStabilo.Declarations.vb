Partial Public Class FormStabilo
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        MyBase.New()
        ' Only the first qualifying instance becomes the default instance, and later instances
        ' never replace it.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                ' While the default instance is being created on demand, this instance is taken as
                ' the default without the entry-point check.
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when the executing assembly has no entry point, so this
                ' check can throw; any failure is swallowed and no default instance is set.
                Try
                    'per il form di avvio la prima istanza creata e' l'istanza predefinita
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.CodeAnalysis.SuppressMessage(
        "Microsoft.Usage",
        "CA2213:DisposableFieldsShouldBeDisposed",
        MessageId:="ColoreSfondo")>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when called from the finalizer, so the components are released only
        ' on an explicit Dispose.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed in both cases, after the components.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and assigning a new control to one
    ''' of these fields moves its handlers to the new control.
    ''' </summary>
    Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents ImmagineFormStabilo As System.Windows.Forms.PictureBox
    Public WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Public WithEvents File As System.Windows.Forms.MenuItem
    Public WithEvents FrameComandi As System.Windows.Forms.GroupBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Button10 As System.Windows.Forms.Button
    Public WithEvents _Command1_1 As System.Windows.Forms.Button
    Public WithEvents _Command1_0 As System.Windows.Forms.Button
#End Region

#Region " Dichiarazione variabili "

    Public m_Drawing As Boolean = False
    ''' <summary>
    ''' VB declares the upper bound, so this array holds two points, at indices 0 and 1.
    ''' </summary>
    Public points(1) As Point
    Public ColoreBordoRettangolo As Color = Color.Red                   'Dichiara il colore del rettangolo come rosso
    ''' <summary>
    ''' An alpha of 128 out of 255 makes the gray fill about half transparent, so the image stays
    ''' visible underneath.
    ''' </summary>
    Public ColoreSfondo As New SolidBrush(Color.FromArgb(128, Color.Gray))                         'Dichiara colore come scala di grigi
    Public IngrandimentoOn As Boolean = False
    Public Button14Flag As Boolean = True
    Public Button12Flag As Boolean = True
    Public Button9Flag As Boolean = True
    Public FlagClickOnWhiteImage As Boolean = False                 'dichiara che il flag di disattivazione del rettangolo di ingrandimento nella finestra di down sampling e' attivata
    Public FlagChiudiAOI As Boolean = False                         'dichiara che non viene eseguita nessuna operazione di chiusura su alcuna componente di livello di grigio (FALSE = IMMAGINE INTERA, TRUE = COMPONENTE DI LIVELLO DI GRIGIO)
    Public FlagStretchImage As Boolean = False                      'dichiara il flag relativo a stretch image (NON ATTIVATA)
    Public FlagModalitàVisualizzazione As Integer = 0               '0= immagine intera, 1= ingrandimento
    Public FlagBilanciamentoBiancoInCorso As Boolean = False        'dichiara che allo startup il bilanciamento del bianco non e' in corso

    ''' <summary>
    ''' An upper bound of 100 gives 101 slots, indices 0 to 100, and the green array below has the
    ''' same bound.
    ''' </summary>
    Public MemoriaRedColoreSelezionato(100) As Integer
    Public MemoriaGreenColoreSelezionato(100) As Integer

    Public ToggleClickCerchio As Integer = 0
    Public FlagStopDisplayAlternatoFormStabilo As Boolean = True    'questo flag evidenzia che inizialmente non viene eseguito il toggle del display AlternatoFormStabilo(1)
    Public RangeMassimoTrascinamento As Integer = 2
    Public FlagToggleTraccia As Integer = 0     'dichiara che all'avvio non ci sono tracce su immagine

    Public AttivazioneTracciaContinua As Boolean = False
    Public AttivazioneTracciaSpezzata As Boolean = False
    Public FlagRiassegnazione As Boolean = True     'inizialmente viene permessa l'asserzione dello stato di attivazione della traccia

#End Region

End Class
