''' <summary>
''' Confirms the number of lymphocytes framed in the area window. In: FormNumeroLinfocitiInput,
''' the automatic count. Out: FormNumeroLinfocitiReturn, the confirmed number, 0 for Cancel.
''' </summary>
Public Class FormNumeroLinfociti

    Private Sub FormNumeroLinfociti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ProgramGlobalString
        Label1.Text = "No. of lymphocytes in the selected area (automatic count = " & Trim(Str(FormNumeroLinfocitiInput)) & ")"
        TextBox1.Text = Trim(Str(FormNumeroLinfocitiInput))
        FormNumeroLinfocitiReturn = 0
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
        Application.DoEvents()

    End Sub

    Private Sub TastoOk_Click(sender As Object, e As EventArgs) Handles TastoOk.Click
        ' Val reads the leading number, 0 if none. A number below 1 is refused and the form stays
        ' open, because 0 is the caller's cancel.
        If Val(TextBox1.Text) < 1 Then
            Beep()
            Exit Sub
        End If
        FormNumeroLinfocitiReturn = CInt(Val(TextBox1.Text))
        Me.Close()
    End Sub

    Private Sub TastoCancel_Click(sender As Object, e As EventArgs) Handles TastoCancel.Click
        FormNumeroLinfocitiReturn = 0
        Me.Close()
    End Sub

End Class
