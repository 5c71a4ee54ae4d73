''' <summary>
''' Modal read-only list of the lines FormDisplayerText(1..NumeroRigheFormDisplayer), e.g. the
''' image size and resolution (F9 in FormAutoCount) or the RGB pixel statistics (Alt+Space with
''' Ctrl or Shift). OK closes it.
''' </summary>
Public Class FormDisplayer

    Private Sub FormDisplayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Me.Text = ProgramGlobalString
        ListBox1.Items.Clear()
        For i = 1 To NumeroRigheFormDisplayer
            ListBox1.Items.Add(FormDisplayerText(i))
        Next
        Call SettaColoriForm()
    End Sub

    Private Sub SettaColoriForm()
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        TastoOk.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        TastoOk.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ListBox1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        ListBox1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
    End Sub

    Private Sub TastoOk_Click(sender As Object, e As EventArgs) Handles TastoOk.Click
        Me.Close()
    End Sub

End Class
