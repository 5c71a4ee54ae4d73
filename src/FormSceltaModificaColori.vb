''' <summary>
''' Layer mask settings of the colour selections (Setup > Layer mask settings, and the colour
''' range of FormAutoCount and FormStabilo): the RGB range around each selected colour
''' (RangeSelezionePositivaRed/Green/Blue, 0..128) and the colour fine tuning A and B
''' (ColorFineTuningAA 1..40, ColorFineTuningBB 1..9). TipoSceltaModificaColori (0 = automatic
''' analysis, 1 = manual analysis, as FlagAnalysisType) only names the window. Ok stores the
''' five values and saves the setup; Close leaves them as they were.
''' </summary>
Public Class FormSceltaModificaColori

    Private Sub FormSceltaModificaColori_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Select Case TipoSceltaModificaColori
            Case 0
                Me.Text = "Layer mask settings: OLD automatic analysis"
            Case 1
                Me.Text = "Layer mask settings: manual analysis"
        End Select
        ' The ranges are those CheckSetupIntegrity accepts; Minimum and Maximum are set in the
        ' designer, before these values.
        HScrollBar1.Value = RangeSelezionePositivaRed
        HScrollBar2.Value = RangeSelezionePositivaGreen
        HScrollBar3.Value = RangeSelezionePositivaBlue
        HScrollBar4.Value = ColorFineTuningAA
        HScrollBar5.Value = ColorFineTuningBB
        TextBox11.Text = Trim(Str(RangeSelezionePositivaRed))
        TextBox22.Text = Trim(Str(RangeSelezionePositivaGreen))
        TextBox33.Text = Trim(Str(RangeSelezionePositivaBlue))
        TextBox44.Text = Trim(Str(ColorFineTuningAA))
        TextBox55.Text = Trim(Str(ColorFineTuningBB))
        SettaColoriForm()
    End Sub

    ''' <summary>
    ''' Scroll fires only on user drags, so the text boxes follow the bars here.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar1.Scroll
        TextBox11.Text = Trim(Str(HScrollBar1.Value))
    End Sub
    Private Sub HScrollBar2_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar2.Scroll
        TextBox22.Text = Trim(Str(HScrollBar2.Value))
    End Sub
    Private Sub HScrollBar3_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar3.Scroll
        TextBox33.Text = Trim(Str(HScrollBar3.Value))
    End Sub
    Private Sub HScrollBar4_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar4.Scroll
        TextBox44.Text = Trim(Str(HScrollBar4.Value))
    End Sub
    Private Sub HScrollBar5_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar5.Scroll
        TextBox55.Text = Trim(Str(HScrollBar5.Value))
    End Sub

    ''' <summary>
    ''' Typed text inside the bar's range moves the bar; text outside it is replaced by the bar's
    ''' value, as in FormSceltaModificaColoriMini.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox11.Text)
        If ValAttuale >= HScrollBar1.Minimum And ValAttuale <= HScrollBar1.Maximum Then HScrollBar1.Value = ValAttuale Else TextBox11.Text = Trim(Str(HScrollBar1.Value))
    End Sub
    Private Sub TextBox22_TextChanged(sender As Object, e As EventArgs) Handles TextBox22.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox22.Text)
        If ValAttuale >= HScrollBar2.Minimum And ValAttuale <= HScrollBar2.Maximum Then HScrollBar2.Value = ValAttuale Else TextBox22.Text = Trim(Str(HScrollBar2.Value))
    End Sub
    Private Sub TextBox33_TextChanged(sender As Object, e As EventArgs) Handles TextBox33.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox33.Text)
        If ValAttuale >= HScrollBar3.Minimum And ValAttuale <= HScrollBar3.Maximum Then HScrollBar3.Value = ValAttuale Else TextBox33.Text = Trim(Str(HScrollBar3.Value))
    End Sub
    Private Sub TextBox44_TextChanged(sender As Object, e As EventArgs) Handles TextBox44.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox44.Text)
        If ValAttuale >= HScrollBar4.Minimum And ValAttuale <= HScrollBar4.Maximum Then HScrollBar4.Value = ValAttuale Else TextBox44.Text = Trim(Str(HScrollBar4.Value))
    End Sub
    Private Sub TextBox55_TextChanged(sender As Object, e As EventArgs) Handles TextBox55.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox55.Text)
        If ValAttuale >= HScrollBar5.Minimum And ValAttuale <= HScrollBar5.Maximum Then HScrollBar5.Value = ValAttuale Else TextBox55.Text = Trim(Str(HScrollBar5.Value))
    End Sub

    ''' <summary>
    ''' Ok: the bars become the five settings and the setup is saved, since the Setup menu
    ''' callers save nothing themselves.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RangeSelezionePositivaRed = HScrollBar1.Value
        RangeSelezionePositivaGreen = HScrollBar2.Value
        RangeSelezionePositivaBlue = HScrollBar3.Value
        ColorFineTuningAA = HScrollBar4.Value
        ColorFineTuningBB = HScrollBar5.Value
        Call SalvaSetup()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Set defaults: the bars take the default range and tuning, then Ok applies them.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        HScrollBar1.Value = DefaultRangeSelezionePositivaRed
        HScrollBar2.Value = DefaultRangeSelezionePositivaGreen
        HScrollBar3.Value = DefaultRangeSelezionePositivaBlue
        HScrollBar4.Value = DefaultColorFineTuningAA
        HScrollBar5.Value = DefaultColorFineTuningBB
        Call Button1_Click(sender, e)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub SettaColoriForm()
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        For Each Tasto As Button In New Button() {Button1, Button2, Button3}
            Tasto.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
            Tasto.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Next
        For Each Etichetta As Control In New Control() {Label1, Label2, Label3, Label4, Label5, LabelA, LabelB, TextBox11, TextBox22, TextBox33, TextBox44, TextBox55}
            Etichetta.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
            Etichetta.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Next
        GroupBox1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        GroupBox1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
    End Sub

End Class
