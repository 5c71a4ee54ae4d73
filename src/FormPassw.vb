''' <summary>
''' The program's password entry. Out: EnteredPassword, the text typed ("" for an empty entry,
''' Cancel or a closed window); the callers compare it with GG.
''' </summary>
Public Class FormPassw

    Private Sub FormPassw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ProgramGlobalString
        Label1.Text = "Enter password:"
        TextBox1.Text = ""
        ' Cleared on every load, so a password entered at an earlier showing of this form is never
        ' returned when the window is closed without pressing OK.
        EnteredPassword = ""
        Call SettaColoriForm()
    End Sub

    Private Sub SettaColoriForm()
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        TastoCancel.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        TastoOk.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        TastoCancel.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        TastoOk.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
    End Sub

    Private Sub TastoOk_Click(sender As Object, e As EventArgs) Handles TastoOk.Click
        ' The text is taken exactly as typed, with no trimming, so leading or trailing spaces
        ' become part of the value the callers compare.
        EnteredPassword = TextBox1.Text
        Me.Close()
    End Sub

    Private Sub TastoCancel_Click(sender As Object, e As EventArgs) Handles TastoCancel.Click
        ' Cancel gives the same result as an empty entry, so callers cannot tell the two apart.
        EnteredPassword = ""
        Me.Close()
    End Sub

End Class
