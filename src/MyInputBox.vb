''' <summary>
''' The program's one-line prompt. In: MIBLabel, MIBDefValue, FlagMIBResetIsVisible (Reset
''' button), FlagMIBFormIsMovable. Out: MIBOutputValue ("" for Cancel) and FlagMIBResetAction.
''' Both input flags are cleared for the next caller.
''' </summary>
Public Class MyInputBox

    Private Sub MyInputBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ProgramGlobalString
        Label1.Text = MIBLabel
        TextBox1.Text = MIBDefValue
        TastoReset.Visible = FlagMIBResetIsVisible
        ' Starting empty means closing the window without a button reads the same as Cancel; the
        ' Reset flag is cleared so an earlier Reset does not carry over.
        MIBOutputValue = ""
        FlagMIBResetAction = False
        FlagMIBResetIsVisible = False
        FlagMIBFormIsMovable = False
        Call SettaColoriForm()
    End Sub

    Private Sub SettaColoriForm()
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        For Each Tasto As Button In New Button() {TastoCancel, TastoOk, TastoReset}
            Tasto.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
            Tasto.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Next
        Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
    End Sub

    Private Sub TastoOk_Click(sender As Object, e As EventArgs) Handles TastoOk.Click
        ' Trimmed, so input of spaces alone returns "", just like Cancel.
        MIBOutputValue = Trim(TextBox1.Text)
        Me.Close()
    End Sub

    Private Sub TastoCancel_Click(sender As Object, e As EventArgs) Handles TastoCancel.Click
        MIBOutputValue = ""
        Me.Close()
    End Sub

    Private Sub TastoReset_Click(sender As Object, e As EventArgs) Handles TastoReset.Click
        ' Output matches Cancel; callers tell Reset apart only through FlagMIBResetAction.
        MIBOutputValue = ""
        FlagMIBResetAction = True
        Me.Close()
    End Sub

End Class
