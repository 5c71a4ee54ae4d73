''' <summary>
''' Progress window of the batch analysis (FormAutoNew): a small label window in the low right
''' corner of the screen, above the task bar, as the batch's start message says ("YOU CAN MONITOR
''' PROGRESS IN THE LOW RIGHT LABEL"). FormAutoNew shows it, updates Label2 with the percentage
''' of images analysed and closes it.
''' </summary>
Public Class FormMyTaskBar
    Private Sub FormMyTaskBar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = ProgramGlobalString & ": BATCH ANALYSIS"
        Label2.Text = "0%"
        ' The working area leaves out the docked task bars.
        Me.Left = Screen.PrimaryScreen.WorkingArea.Right - Me.Width
        Me.Top = Screen.PrimaryScreen.WorkingArea.Bottom - Me.Height
        SettaColoriForm()
    End Sub

    Public Sub UpdateLabel2(ByVal Percentuale As Integer)
        Label2.Text = Trim(Str(Percentuale)) & "%"
        Label2.Refresh()
    End Sub

    Private Sub SettaColoriForm()
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        Label1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        Label2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        Application.DoEvents()
    End Sub
End Class
