Partial Class FormAutoCount
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        RettangoloSelezionato = New System.Drawing.Rectangle()
        mr_Drawing = False
        points = New System.Drawing.Point(1) {}
        ColoreBordoRettangolo = System.Drawing.Color.Red
        ColoreSfondo = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(128, System.Drawing.Color.Gray))
        FlagDisplayTiles = False
        FlagInputAbilitato = True
        MemoAutoContaSelezioniColori = 0
        MemoAutoCorrezioneBiancoRed = 0
        MemoAutoCorrezioneBiancoGreen = 0
        MemoAutoCorrezioneBiancoBlue = 0
        MemoAutoRangeSelezionePositivaRed = 0
        MemoAutoRangeSelezionePositivaGreen = 0
        MemoAutoRangeSelezionePositivaBlue = 0
        MemoAutoFlagCromogeno = 0
        MemoAutoFlagAnalysisType = 0
        MemoAutoHueExclusionMin0 = 0
        MemoAutoHueExclusionMax0 = 0
        MemoAutoHueExclusionMin1 = 0
        MemoAutoHueExclusionMax1 = 0
        MemoAutoSatMinSetup = 0
        MemoAutoSatMaxSetup = 0
        MemoAutoLitMinSetup = 0
        MemoAutoLitMaxSetup = 0
        MemoAutoCutOffRGBSum = 0
        MemoManualContaSelezioniColori = 0
        MemoManualCorrezioneBiancoRed = 0
        MemoManualCorrezioneBiancoGreen = 0
        MemoManualCorrezioneBiancoBlue = 0
        MemoManualRangeSelezionePositivaRed = 0
        MemoManualRangeSelezionePositivaGreen = 0
        MemoManualRangeSelezionePositivaBlue = 0
        MemoManualFlagCromogeno = 0
        MemoManualFlagAnalysisType = 0
        MemoManualHueExclusionMin0 = 0
        MemoManualHueExclusionMax0 = 0
        MemoManualHueExclusionMin1 = 0
        MemoManualHueExclusionMax1 = 0
        MemoManualSatMinSetup = 0
        MemoManualSatMaxSetup = 0
        MemoManualLitMinSetup = 0
        MemoManualLitMaxSetup = 0
        MemoManualCutOffRGBSum = 0
        FlagToggleShowMask = False
        FlagPassaggioMyMouseMoveManagement = 0
        IngrandimentoOn = False
        Button14Flag = True
        Button12Flag = True
        Button9Flag = True
        FlagClickOnWhiteImage = False
        FlagStopDisplayAlternatoFormAutocount = True
        FlagChiudiAOI = False
        FlagStretchImage = False
        FlagModalitàVisualizzazione = 0
        FlagBilanciamentoBiancoDaImmagineInCorso = False
        MemoriaRedColoreSelezionato = New Integer(100) {}
        MemoriaGreenColoreSelezionato = New Integer(100) {}
        ToggleClickCerchio = 0
        RangeMassimoTrascinamento = 2
        FlagToggleTraccia = 0
        FlagImmagineIngranditaInvertita = False
        AttivazioneTracciaContinua = False
        AttivazioneTracciaSpezzata = False
        FlagRiassegnazione = True
        ContaPixelPositivi = 0
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'Per il form di avvio, la prima istanza creata è l'istanza predefinita.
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
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2213:DisposableFieldsShouldBeDisposed", MessageId:="InvertBitmap")> _
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2213:DisposableFieldsShouldBeDisposed", MessageId:="ColoreSfondo")> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents FrameLabels As System.Windows.Forms.GroupBox
    Public WithEvents FrameComandi As System.Windows.Forms.GroupBox
    Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents ImmagineFormAutoCount As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Public WithEvents MenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MenuSetup As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemColorMaskAutoCount As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemMaskTuningBAutoCount As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemAOIAutoCount As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemNextCase As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents FrameBianco As System.Windows.Forms.GroupBox
    Public WithEvents Button18 As System.Windows.Forms.Button
    Public WithEvents Button17 As System.Windows.Forms.Button
    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents Button13 As System.Windows.Forms.Button
    Public WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents FrameColor As System.Windows.Forms.GroupBox
    Public WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents GroupBoxGLHelp As System.Windows.Forms.GroupBox
    Public WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBoxAOI As System.Windows.Forms.GroupBox
    Public WithEvents Button9 As System.Windows.Forms.Button
    Public WithEvents Button8 As System.Windows.Forms.Button
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Button10 As System.Windows.Forms.Button
    Public WithEvents ComandoFrecciaGiù As System.Windows.Forms.Button
End Class
