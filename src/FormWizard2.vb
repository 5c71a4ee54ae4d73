' Second step of a capture wizard: it offers up to six antibody names from the shared Antibody
' array as radio buttons and preselects the one numbered by NumeroAnticorpoSceltoWizard. Next
' writes the chosen number and name back to shared variables and opens FormWizard3 modally; Back
' just closes this form. Help and history hide this form while a message form or FormHistory is
' shown, then show it again. Colours come from shared OLE colour values, and the Paint handler
' draws a grey frame around each panel. Option Compare Text makes string comparisons here
' case-insensitive.
Option Compare Text
Public Class FormWizard2
    ''' <summary>
    ''' Both titles are built from shared values when the form object is constructed, so those
    ''' values must be set before New FormWizard2; for example 12, "B" and 7 give a case label of
    ''' "12-B-7".
    ''' </summary>
    Dim TitoloProgrammaLoc As String = AcronimoGlobalString & " - Capture wizard"
    Dim TitoloLabelCase As String = NumeroAnnoWizard & "-" & FlagCasoWizard & "-" & NumeroEsameWizard

    Private Sub FormWizard2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call DisableX(Me)

        Me.Width = 480
        Me.Height = 510
        Text = TitoloProgrammaLoc
        LabelCase.Text = TitoloLabelCase
        IstruzioniRiga2.Text = "STEP #2:  SET THE ANTIBODY OF THE SLIDE"

        PanelIstruzioni.BorderStyle = BorderStyle.None
        PanelCase.BorderStyle = BorderStyle.None
        Panel1.BorderStyle = BorderStyle.None
        PanelAvanzamento.BorderStyle = BorderStyle.None

        ' All six buttons start unchecked and hidden, so only filled antibody slots appear, and a
        ' stored choice whose slot is empty leaves nothing checked.
        RadioButton1.Checked = False
        RadioButton2.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        RadioButton5.Checked = False
        RadioButton6.Checked = False
        RadioButton1.Visible = False
        RadioButton2.Visible = False
        RadioButton3.Visible = False
        RadioButton4.Visible = False
        RadioButton5.Visible = False
        RadioButton6.Visible = False

        ' Slots 1 to 6 of Antibody are read; an empty name keeps its button hidden, and a matching
        ' stored number restores the earlier choice.
        If Antibody(1) <> "" Then
            RadioButton1.Text = Antibody(1)
            RadioButton1.Visible = True
            If NumeroAnticorpoSceltoWizard = 1 Then RadioButton1.Checked = True
        End If
        If Antibody(2) <> "" Then
            RadioButton2.Text = Antibody(2)
            RadioButton2.Visible = True
            If NumeroAnticorpoSceltoWizard = 2 Then RadioButton2.Checked = True
        End If
        If Antibody(3) <> "" Then
            RadioButton3.Text = Antibody(3)
            RadioButton3.Visible = True
            If NumeroAnticorpoSceltoWizard = 3 Then RadioButton3.Checked = True
        End If
        If Antibody(4) <> "" Then
            RadioButton4.Text = Antibody(4)
            RadioButton4.Visible = True
            If NumeroAnticorpoSceltoWizard = 4 Then RadioButton4.Checked = True
        End If
        If Antibody(5) <> "" Then
            RadioButton5.Text = Antibody(5)
            RadioButton5.Visible = True
            If NumeroAnticorpoSceltoWizard = 5 Then RadioButton5.Checked = True
        End If
        If Antibody(6) <> "" Then
            RadioButton6.Text = Antibody(6)
            RadioButton6.Visible = True
            If NumeroAnticorpoSceltoWizard = 6 Then RadioButton6.Checked = True
        End If

        Call SettaColoriForm()

    End Sub

    Private Sub ButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBack.Click
        Me.Close()
    End Sub

    Private Sub ButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNext.Click
        ' Stays 0 until some checked button is found, which is how an empty selection is detected
        ' below.
        Dim AnticorpoNonSettato As Byte = 0
        ' Reset first so a stale number is not kept when nothing is checked.
        NumeroAnticorpoSceltoWizard = 0
        If RadioButton1.Checked Then NumeroAnticorpoSceltoWizard = 1 : AnticorpoNonSettato = 1
        If RadioButton2.Checked Then NumeroAnticorpoSceltoWizard = 2 : AnticorpoNonSettato = 1
        If RadioButton3.Checked Then NumeroAnticorpoSceltoWizard = 3 : AnticorpoNonSettato = 1
        If RadioButton4.Checked Then NumeroAnticorpoSceltoWizard = 4 : AnticorpoNonSettato = 1
        If RadioButton5.Checked Then NumeroAnticorpoSceltoWizard = 5 : AnticorpoNonSettato = 1
        If RadioButton6.Checked Then NumeroAnticorpoSceltoWizard = 6 : AnticorpoNonSettato = 1

        ' With no selection the warning is shown and the form stays open on this step.
        If AnticorpoNonSettato = 0 Then
            Beep()
            MsgFormMessage = "WARNING: YOU MUST SET AN ANTIBODY"
            ButtonsFormMessage = 1 : ApriFormMessage(1)
        Else
            ' For example, with RadioButton3 checked the number is 3 and AnticorpoWizard becomes
            ' Antibody(3).
            AnticorpoWizard = Antibody(NumeroAnticorpoSceltoWizard)
            ' This form is hidden while step 3 runs modally and is closed once it returns, so the
            ' wizard does not fall back to step 2.
            Me.Visible = False
            Dim myForm As New FormWizard3
            myForm.ShowDialog()
            myForm.Dispose()
            Me.Close()
        End If

    End Sub

    Private Sub SettaColoriForm()

        ' FromOle turns each stored OLE colour integer into a .NET Color.
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        IstruzioniRiga2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        LabelCase.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        IstruzioniRiga2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        LabelCase.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)

        Button1.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonBack.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonNext.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonHistory.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)

        Button1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonBack.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonNext.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonHistory.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)

        GroupBox2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)

        ' Pending window messages are processed so the new colours are painted at once.
        Application.DoEvents()

    End Sub

    Private Sub FormWizard2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim MyGreyColor As Color
        ' FlagIlluminazione equal to 1 selects the darker grey (173); any other value selects the
        ' lighter one (220).
        If FlagIlluminazione = 1 Then
            MyGreyColor = ColorTranslator.FromOle(RGB(173, 173, 173))
        Else
            MyGreyColor = ColorTranslator.FromOle(RGB(220, 220, 220))
        End If
        Dim g As Graphics = e.Graphics
        Dim myPen As Pen = New Pen(MyGreyColor, 2)
        Dim x0, y0, x, y As Integer

        ' Only direct children of the form are checked, so a panel nested inside another container
        ' gets no frame.
        For Each ctrlLoop As Control In Me.Controls

            If TypeOf ctrlLoop Is Panel Then
                x0 = ctrlLoop.Location.X
                y0 = ctrlLoop.Location.Y
                x = ctrlLoop.Size.Width
                y = ctrlLoop.Size.Height

                Dim theRectangle As New Rectangle

                theRectangle.X = x0
                theRectangle.Y = y0
                theRectangle.Height = y
                theRectangle.Width = x

                ' The frame uses the panel's own position and size in form coordinates, and the
                ' 2-pixel pen straddles its edge.
                g.DrawRectangle(myPen, New Rectangle(x0, y0, x, y)) 'strano
            End If
        Next
        ' The pen is created for each paint and released here once every panel is drawn.
        myPen.Dispose()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ProgressivoLocale As Integer
        Dim HelpText() As String = FORMWIZARD2_HELP() ' with labels
        Dim CarattereACapo As String = Chr(13) & Chr(10)

        Call MyCommonJustifyHelpText(HelpText)

        ' The form is hidden while the help message is open and shown again after ApriFormMessage
        ' returns.
        Me.Visible = False

        MsgFormMessage = ""
        ' Lines are joined from index 1, so element 0 of the help array is never shown, and each
        ' line ends with CR LF.
        For ProgressivoLocale = 1 To UBound(HelpText)
            MsgFormMessage = MsgFormMessage & HelpText(ProgressivoLocale) & CarattereACapo
        Next

        ButtonsFormMessage = 255

        Call ApriFormMessage(1)

        Me.Visible = True

    End Sub

    Private Sub ButtonHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHistory.Click
        ' A zero count of renamed files shows an information message instead of opening the
        ' history form.
        If HistoryNumeroFilesRinominati = 0 Then
            MsgFormMessage = "INFO: CAPTURED FILE HISTORY IS EMPTY"
            ButtonsFormMessage = 1 : ApriFormMessage(1)
        Else
            ' The history type is set to 0 before FormHistory is created and shown modally.
            TipoFormHistory = 0
            Dim myForm As New FormHistory
            Me.Visible = False
            myForm.ShowDialog()
            myForm.Dispose()
            Me.Visible = True
        End If
    End Sub

End Class
