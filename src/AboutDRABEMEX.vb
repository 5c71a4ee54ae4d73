' Shows an About window built from program-wide values: the title, version, hardware and software
' codes, operating system, web site and email. Load sets the window size first, then the label
' texts and their rows, then centres the labels and OK button, and finally applies the shared
' colours through SettaColoriForm. The two link labels hand a URL or a mailto address to the
' shell, which opens the default browser or mail client.
Option Compare Text

Public Class AboutDRABEMEX

    Dim TestoLink1 As String
    Dim TestoLink2 As String
    Private Sub AboutDRABEMEX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The width must be set before the centring calls further down, because CentraLeft reads
        ' Me.Width.
        Me.Width = 784
        Me.Height = 490
        PictureBox1.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        PictureBox1.Top = 13
        PictureBox1.Left = 11
        PictureBox2.Top = 13
        PictureBox2.Left = 601
        PictureBox3.Top = 302
        PictureBox3.Left = 13
        PictureBox4.Top = 302
        PictureBox4.Left = 601

        Text = "ABOUT " & TitoloSinteticoProgramma

        Label1.Text = TitoloEstesoProgramma & " ©"
        Label2.Text = "Version  " & CurrentProgramVersion & "  " & DataPubblicazioneProgramma & "  -  " & NumeroBitsProgrammaTxt
        Label3.Left = 176
        Label4.Left = 176
        Label5.Left = 176
        Label3.Text = "Hardware code:  " & UCase(InstallationKey)
        ' There are two layouts. With the administrator display enabled and a non-blank activation
        ' key, three rows sit at 222, 244 and 268. Otherwise the software-code row is hidden and
        ' the other two rows move to 235 and 262 to close the gap.
        If FlagNoDisplayAdministrator = False Then
            Label3.Top = 222
            Label4.Top = 244
            Label5.Top = 268

            Label4.Text = "Software code:  " & UCase(ActivationKey)
            If Trim(ActivationKey) <> "" Then
                Label4.Visible = True
            Else
                Label3.Top = 235
                Label5.Top = 262
                Label4.Visible = False
            End If
        Else
            Label3.Top = 235
            Label5.Top = 262
            Label4.Visible = False
        End If
        Label5.Text = "Operating system: " & My.Computer.Info.OSFullName

        Label7.Text = "Web address:"
        LinkLabel2.Text = StringaSiteGlobal

        Label8.Text = "Email:"
        LinkLabel4.Text = StringaEmailGlobal

        ' A blank or all-space installation key hides the hardware-code row but keeps the Top it
        ' was given above.
        If Trim(InstallationKey) <> "" Then
            Label3.Visible = True
        Else
            Label3.Visible = False
        End If

        ' Each control is centred using its current Width against the form width set at the start
        ' of Load.
        Label1.Left = CentraLeft(Label1.Width)
        Label2.Left = CentraLeft(Label2.Width)
        Label3.Left = CentraLeft(Label3.Width)
        Label4.Left = CentraLeft(Label4.Width)
        Label5.Left = CentraLeft(Label5.Width)
        BTN_OK.Left = CentraLeft(BTN_OK.Width)

        SettaColoriForm()

        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub
    ''' <summary>
    ''' The result is half the form width minus half the control width, truncated by Int and shifted
    ''' 4 pixels left. For example, with a form width of 784 and a control width of 201: 392 - 100.5
    ''' = 291.5, Int gives 291, and minus 4 gives 287.
    ''' </summary>
    Private Function CentraLeft(ByVal LarghezzaInput As Integer) As Integer
        CentraLeft = CInt(Int(Me.Width / 2 - LarghezzaInput / 2) - 4)
    End Function
    Private Sub SettaColoriForm()
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)

        Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label3.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label4.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label5.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label7.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label8.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        LinkLabel2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        LinkLabel4.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)

        Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label4.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label5.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label7.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label8.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        LinkLabel2.LinkColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        LinkLabel4.LinkColor = ColorTranslator.FromOle(ColoreCaratteriLabels)

        BTN_OK.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        BTN_OK.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)

        ' Lets pending window messages run so the new colours are painted straight away.
        Application.DoEvents()
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        LinkLabel2.LinkVisited = True
        System.Diagnostics.Process.Start("http://" & StringaSiteGlobal)
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' The "Mailto:" prefix makes the shell open the default mail client with this address.
        System.Diagnostics.Process.Start("Mailto:" & StringaEmailGlobal)
    End Sub
End Class
