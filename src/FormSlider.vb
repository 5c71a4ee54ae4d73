''' <summary>
''' Lets the user pick an integer between the shared ValMinFormSlider and ValMaxFormSlider, starting
''' from ValueFormSlider, either with a track bar or by typing. The track bar and text box keep each
''' other and ValueFormSlider in step, and Reset returns to ResetValueFormSlider. Ok and Cancel
''' close the form, leaving OutputFlagFormSlider at 1 or 0 for the caller to read alongside
''' ValueFormSlider.
''' </summary>
Public Class FormSlider

    Private Sub FormSlider_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo L1
        Dim i As Integer
        Dim k As Byte
        k = 0

        ' Narrow ranges get about six tick intervals and wider ones ten. For example, 0 to 100
        ' gives TickFrequency 10, and 0 to 8 gives CInt(8/6) = 1.
        If (ValMaxFormSlider - ValMinFormSlider) < 10 Then
            i = 6
        Else
            i = 10
        End If

        TrackBar1.Minimum = ValMinFormSlider
        TrackBar1.Maximum = ValMaxFormSlider
        TrackBar1.TickFrequency = CInt((ValMaxFormSlider - ValMinFormSlider) / i)
        ' k = 1 marks the one step whose failure is tolerated. If ValueFormSlider lies outside
        ' Minimum..Maximum, setting Value throws, and L1 substitutes ResetValueFormSlider and
        ' retries from L0.
        k = 1
L0:     ' valore che puo' essere valutato se sfora

        TrackBar1.Value = ValueFormSlider
        ' Clearing k sends any later error to the message path instead of the retry.
        k = 0
        Label1.Text = TitoloFormSlider
        TextBox1.Text = Trim$(Str$(ValueFormSlider))
        Label1.BorderStyle = BorderStyle.None
        Call SettaColoriForm()
        Exit Sub

L1:     '---a step successivo la deve fare buona
        If k = 1 Then
            ValueFormSlider = ResetValueFormSlider
            Resume L0
        End If
        ' Any other error is shown through DisplayMessaggio with its upper-cased text and number,
        ' and End then terminates the whole application.
        TestoMessaggio = UCase$(ErrorToString(Err.Number)) & " - N°" & Str$(Err.Number) & " " & "(FormSlider)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Sub

    Private Sub TrackBar1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TrackBar1.ValueChanged
        ' This handler also runs when the text box or Reset moves the bar, so the text is always
        ' rewritten from the bar's value.
        ValueFormSlider = TrackBar1.Value
        TextBox1.Text = Trim$(Str$(ValueFormSlider))
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        Dim StringaTastierino As String
        StringaTastierino = TextBox1.Text
        Dim Valore As Integer, k As Double
        k = Val(StringaTastierino)
        ' Val reads leading numeric text, so non-numeric input gives 0. Values beyond the Integer
        ' range are ignored so that CInt cannot overflow.
        If k < Integer.MinValue Or k > Integer.MaxValue Then Exit Sub
        Valore = CInt(k)
        ' Out-of-range entries are ignored, leaving the typed text in place and the bar unmoved.
        ' For example, "12.5" becomes 12 through CInt's round-to-even.
        If Valore < ValMinFormSlider Or Valore > ValMaxFormSlider Then Exit Sub
        If Valore >= ValMinFormSlider And Valore <= ValMaxFormSlider Then
            ValueFormSlider = Valore
            TrackBar1.Value = ValueFormSlider
        End If
    End Sub

    Private Sub SettaColoriForm()
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        TastoCancel.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        TastoOk.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        TastoReset.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)

        TastoCancel.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        TastoOk.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        TastoReset.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)

        Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)

        TrackBar1.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        TrackBar1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)

        GroupBox1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Application.DoEvents()

    End Sub

    Private Sub TastoReset_Click(sender As Object, e As EventArgs) Handles TastoReset.Click
        ValueFormSlider = ResetValueFormSlider
        TrackBar1.Value = ValueFormSlider
    End Sub

    Private Sub TastoCancel_Click(sender As Object, e As EventArgs) Handles TastoCancel.Click
        OutputFlagFormSlider = 0
        Me.Close()
    End Sub

    Private Sub TastoOk_Click(sender As Object, e As EventArgs) Handles TastoOk.Click
        OutputFlagFormSlider = 1
        Me.Close()
    End Sub
End Class
