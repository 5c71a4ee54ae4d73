' Edits the program's folder and label settings: four folder paths, the active image extension,
' six magnification labels, six antibody labels with their cell mean areas, and four capture-site
' labels. Load fills the controls from shared module-level globals after CaricaPathFile and
' CaricaAbMagnificationFile have run. Button15 validates every entry in a fixed order, writes the
' results back to those globals, packs filled entries to the front, saves through
' SalvaFileConversione, SalvaAbMagnificationFile and SalvaPathFile, then closes. Every prompt is
' sent by setting MsgFormMessage and ButtonsFormMessage and then calling ApriFormMessage; the
' handlers then read ResponseFormMessage, where 1 means yes and 2 means no. Because of Option
' Compare Text, the = and <> string tests and Select Case in this file ignore case.
Option Compare Text

Public Class FormUniLabel

    ''' <summary>
    ''' The order of steps matters here: colours are applied first, and the path globals are copied
    ''' into the controls only after CaricaPathFile has run. The magnification and antibody fields
    ''' are filled last, from the arrays read by SetLabelsLoc.
    ''' </summary>
    Private Sub FormUniLabel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = TitoloFormMyProgramGlobal + " FOLDERS AND LABELS"
        Me.Width = 1030
        Me.Height = 645

        LabelM1.Text = "Magnification (1)"
        LabelM2.Text = "Magnification (2)"
        LabelM3.Text = "Magnification (3)"
        LabelM4.Text = "Magnification (4)"
        LabelM5.Text = "Magnification (5)"
        LabelM6.Text = "Magnification (6)"

        Label1.Text = "Antibody (1)"
        Label3.Text = "Antibody (2)"
        Label5.Text = "Antibody (3)"
        Label7.Text = "Antibody (4)"
        Label9.Text = "Antibody (5)"
        Label11.Text = "Antibody (6)"

        ' Odd-numbered buttons get "Default", and their handlers build a standard path.
        ' Even-numbered buttons get "Browse", and their handlers open the folder dialog.
        Dim NomeBottoneLoc1 As String = "Browse"
        Dim NomeBottoneLoc2 As String = "Default"

        Button1.Text = NomeBottoneLoc2
        Button2.Text = NomeBottoneLoc1

        Button3.Text = NomeBottoneLoc2
        Button4.Text = NomeBottoneLoc1

        Button5.Text = NomeBottoneLoc2
        Button6.Text = NomeBottoneLoc1

        Button7.Text = NomeBottoneLoc2
        Button8.Text = NomeBottoneLoc1

        SettaColoriForm()

        CaricaPathFile() 'imposta valori iniziali dei folders
        ' Drive keeps the first three characters of the results path, so "D:\Data\Res" gives
        ' "D:\". Button15 later copies Drive into four other path globals.
        Drive = MyLeft(PathFilesRisultati, 3)

        TextBox1.Text = PathImmaginiInAcquisizione
        TextBox3.Text = PathImmaginiAcquisite
        TextBox5.Text = PathFilesImmagini
        TextBox7.Text = PathFilesRisultati

        LabelTextBox2.Text = NamePathImmaginiInAcquisizione
        LabelTextBox4.Text = NamePathImmaginiAcquisite
        LabelTextBox6.Text = NamePathFilesImmagini
        LabelTextBox8.Text = NamePathFilesRisultati

        ' Option Compare Text makes "bmp" match "BMP" here. Any other value leaves the radio
        ' buttons in their designer state.
        Select Case ActiveFileExt
            Case "BMP" : RadioButton1.Checked = True
            Case "JPG" : RadioButton2.Checked = True
            Case "TIF" : RadioButton3.Checked = True
        End Select

        ' This call must come before SetLabelsLoc, which reads Magnification, Antibody and
        ' CellMeanArea.
        Dim ValoreLoc1 As Byte = CaricaAbMagnificationFile()

        SetLabelsLoc()

    End Sub
    ''' <summary>
    ''' Copies the shared magnification, site and antibody values into the text boxes. An empty
    ''' array entry leaves its text box as it is.
    ''' </summary>
    Private Sub SetLabelsLoc()
        ' A stored magnification carries one trailing character, the "x" that Button15 appends,
        ' and it is cut off for editing: "40x" shows as "40".
        If Magnification(1) <> "" Then TextBoxM1.Text = MyLeft(Magnification(1), Len(Magnification(1)) - 1)
        If Magnification(2) <> "" Then TextBoxM2.Text = MyLeft(Magnification(2), Len(Magnification(2)) - 1)
        If Magnification(3) <> "" Then TextBoxM3.Text = MyLeft(Magnification(3), Len(Magnification(3)) - 1)
        If Magnification(4) <> "" Then TextBoxM4.Text = MyLeft(Magnification(4), Len(Magnification(4)) - 1)
        If Magnification(5) <> "" Then TextBoxM5.Text = MyLeft(Magnification(5), Len(Magnification(5)) - 1)
        If Magnification(6) <> "" Then TextBoxM6.Text = MyLeft(Magnification(6), Len(Magnification(6)) - 1)

        TextBox15.Text = StringaSedeCampionamento1
        TextBox16.Text = StringaSedeCampionamento2
        TextBox17.Text = StringaSedeCampionamento3
        TextBox18.Text = StringaSedeCampionamento4

        ' In a single-line If, both statements after the colon depend on the condition. Str puts a
        ' leading space before positive numbers, so Trim is needed: 35 becomes " 35", which
        ' becomes "35".
        If Antibody(1) <> "" Then TextBoxA1.Text = Antibody(1) : TextBoxC1.Text = Trim(Str(CellMeanArea(1)))
        If Antibody(2) <> "" Then TextBoxA2.Text = Antibody(2) : TextBoxC2.Text = Trim(Str(CellMeanArea(2)))
        If Antibody(3) <> "" Then TextBoxA3.Text = Antibody(3) : TextBoxC3.Text = Trim(Str(CellMeanArea(3)))
        If Antibody(4) <> "" Then TextBoxA4.Text = Antibody(4) : TextBoxC4.Text = Trim(Str(CellMeanArea(4)))
        If Antibody(5) <> "" Then TextBoxA5.Text = Antibody(5) : TextBoxC5.Text = Trim(Str(CellMeanArea(5)))
        If Antibody(6) <> "" Then TextBoxA6.Text = Antibody(6) : TextBoxC6.Text = Trim(Str(CellMeanArea(6)))

    End Sub
    ''' <summary>
    ''' Closes without the checks and saves in Button15. Any path global already changed by a Browse
    ''' button keeps its new value.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The colour globals are OLE colour integers, so each one goes through
    ''' ColorTranslator.FromOle. All eighteen buttons share one background and one text colour. The
    ''' four folder-name labels and the six group boxes use the label colours.
    ''' </summary>
    Private Sub SettaColoriForm()
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        Button1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button3.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button4.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button5.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button6.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button7.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button8.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button9.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button10.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button11.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button12.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button13.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button14.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button15.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button16.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button17.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button18.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)

        Button1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button3.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button4.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button5.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button6.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button7.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button8.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button9.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button10.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button11.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button12.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button13.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button14.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button15.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button16.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button17.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button18.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

        LabelTextBox2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        LabelTextBox4.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        LabelTextBox6.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        LabelTextBox8.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)

        LabelTextBox2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        LabelTextBox4.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        LabelTextBox6.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        LabelTextBox8.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)

        GroupBox2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        GroupBox5.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        GroupBox6.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        GroupBox13.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        GroupBox20.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        GroupBox21.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)

        GroupBox2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox5.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox6.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox13.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox20.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox21.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)

    End Sub
    ''' <summary>
    ''' Picks the folder shown in TextBox1. Of the four Browse buttons, this is the only one that
    ''' checks the chosen path against CommonDrive. The form is hidden while the folder dialog is
    ''' open.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo ErrLabel
        Dim MsgLoc, MsgLoc1 As String
        Dim A13Loc As String = Chr(13) + Chr(10)

        Me.Visible = False
        ' MyBrowseForFolder reads PathIniziale as the dialog's starting selection, so PathIniziale
        ' must be set before the call.
        PathIniziale = PathImmaginiInAcquisizione
        NomePath = MyBrowseForFolder("Capture in progress")
        Me.Visible = True
        If NomePath = "" Then Exit Sub
        ' Only paths with CommonDrive's 2nd-3rd characters pass (":\" for "C:\", "D/" for "/D/");
        ' others are refused with a beep. The drive must also match CommonDrive, ignoring case.
        If Len(NomePath) < 3 Then Beep() : Exit Sub

        If Mid(NomePath, 2, 2) <> Mid(CommonDrive, 2, 2) Then Beep() : Exit Sub
        ' verifica se il cambio di drive letter è permesso
        If UCase(MyLeft(NomePath, 3)) <> UCase(CommonDrive) Then
            ' Example: with CommonDrive "C:\", a choice of "D:\Img" passes the ":\" test above but
            ' fails here, so the user is warned and nothing changes.
            Beep()
            MsgLoc = "WARNING: YOU CAN SET FOLDERS ONLY IN <" + CommonDrive + "> DRIVE."
            MsgLoc1 = "(YOU CAN CHANGE DRIVE LETTER IN PROGRAM SETUP)"
            MsgFormMessage = MsgLoc + A13Loc + A13Loc + MsgLoc1
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If
        ' The shared global is updated at once, before Button15 runs its checks.
        PathImmaginiInAcquisizione = NomePath
        TextBox1.Text = NomePath
        Exit Sub
ErrLabel:
        MsgBox("Error: Routine Button2")
    End Sub
    ''' <summary>
    ''' Accepts any folder, on any drive. On an error this handler ends the whole application with
    ''' End, while the Button2, Button6 and Button8 handlers only show a message.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        On Error GoTo ErrLabel

        Me.Visible = False
        PathIniziale = PathImmaginiAcquisite
        NomePath = MyBrowseForFolder("Captured images")
        Me.Visible = True
        If NomePath = "" Then Exit Sub
        PathImmaginiAcquisite = NomePath
        TextBox3.Text = NomePath
        Exit Sub
ErrLabel:
        MsgBox("Error: Routine Button4")
        End
    End Sub
    ''' <summary>
    ''' Sets the "Image analysis" folder. There is no drive check, and a cancelled dialog returns
    ''' "", which leaves everything unchanged.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        On Error GoTo ErrLabel

        Me.Visible = False
        PathIniziale = PathFilesImmagini
        NomePath = MyBrowseForFolder("Image analysis")
        Me.Visible = True
        If NomePath = "" Then Exit Sub
        PathFilesImmagini = NomePath
        TextBox5.Text = NomePath
        Exit Sub
ErrLabel:
        MsgBox("Error: Routine Button6")
    End Sub
    ''' <summary>
    ''' Sets the "Results" folder in the same way. Load takes Drive only from this global, so a new
    ''' choice made here changes Drive only after the form is reopened.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        On Error GoTo ErrLabel

        Me.Visible = False
        PathIniziale = PathFilesRisultati
        NomePath = MyBrowseForFolder("Results")
        Me.Visible = True
        If NomePath = "" Then Exit Sub
        PathFilesRisultati = NomePath
        TextBox7.Text = NomePath
        Exit Sub
ErrLabel:
        MsgBox("Error: Routine Button8")
    End Sub
    ''' <summary>
    ''' Returns the chosen folder, or "" when the dialog is not closed with OK. The dialog starts at
    ''' the desktop root with PathIniziale preselected.
    ''' </summary>
    Private Function MyBrowseForFolder(ByVal Title As String) As String
        Dim PathLoc As String = ""

        FolderBrowserDialog1.Description = Title
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
        FolderBrowserDialog1.SelectedPath = PathIniziale

        If FolderBrowserDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Return PathLoc
        PathLoc = FolderBrowserDialog1.SelectedPath
        If PathLoc = "" Then Return PathLoc
        Return PathLoc
    End Function
    ''' <summary>
    ''' Builds the standard path CommonDrive + ProgramGlobalString + "\" + folder name. For example
    ''' "C:\" + "Prog" + "\" + "Acq" gives "C:\Prog\Acq". Only the text box changes; the global is
    ''' taken from the text box when Button15 runs.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim PercorsoLoc As String = CommonDrive + ProgramGlobalString + "\" + NamePathImmaginiInAcquisizione
        GestioneEsistenzaFolder(PercorsoLoc, 1)
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim PercorsoLoc As String = CommonDrive + ProgramGlobalString + "\" + NamePathImmaginiAcquisite
        GestioneEsistenzaFolder(PercorsoLoc, 2)
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim PercorsoLoc As String = CommonDrive + ProgramGlobalString + "\" + NamePathFilesImmagini
        GestioneEsistenzaFolder(PercorsoLoc, 3)
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim PercorsoLoc As String = CommonDrive + ProgramGlobalString + "\" + NamePathFilesRisultati
        GestioneEsistenzaFolder(PercorsoLoc, 4)
    End Sub
    ''' <summary>
    ''' If the folder is missing, the user is asked whether to create it; if it exists, the user is
    ''' asked whether to use it. Only a yes (response 1) writes the path. IndiceLoc values 1 to 4
    ''' select TextBox1, 3, 5 and 7; any other value writes nothing.
    ''' </summary>
    Private Sub GestioneEsistenzaFolder(ByVal PercorsoLoc As String, ByVal IndiceLoc As Integer)

        If Not MyDirExists(PercorsoLoc) Then
            MsgFormMessage = PercorsoLoc + " FOLDER DOESN'T EXIST." + vbLf + vbLf + "DO YOU WANT TO MAKE IT?"
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage = 1 Then
                ' The folder is created before the text box is filled, so the text box never names
                ' a missing folder that the user agreed to create.
                MkDir(PercorsoLoc)
                Select Case IndiceLoc
                    Case 1 : TextBox1.Text = PercorsoLoc
                    Case 2 : TextBox3.Text = PercorsoLoc
                    Case 3 : TextBox5.Text = PercorsoLoc
                    Case 4 : TextBox7.Text = PercorsoLoc
                End Select
            End If
        Else
            MsgFormMessage = "DO YOU WANT TO SET EXISTING <" + PercorsoLoc + "> FOLDER?"
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage = 1 Then
                Select Case IndiceLoc
                    Case 1 : TextBox1.Text = PercorsoLoc
                    Case 2 : TextBox3.Text = PercorsoLoc
                    Case 3 : TextBox5.Text = PercorsoLoc
                    Case 4 : TextBox7.Text = PercorsoLoc
                End Select
            End If
        End If

    End Sub
    ''' <summary>
    ''' The OK handler. It runs these steps in order: antibody-change prompt, empty-antibody prompt,
    ''' saving the extension, magnification checks, calibration check, site checks, antibody checks,
    ''' cell areas, folder paths, and the final saves. Any failed check exits, but globals assigned
    ''' before the failed step keep their new values.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        On Error GoTo ErrLabel
        Dim CharLoc, IndLoc As Byte
        Dim Ind, Ind1, ContaPuntiLoc As Integer
        Dim StringaSedeCampionamentoLoc1, StringaSedeCampionamentoLoc2 As String
        Dim StringaSedeCampionamentoLoc3, StringaSedeCampionamentoLoc4 As String
        Dim MsgLoc1, MsgLoc2, MsgLoc3 As String
        Dim CManuale As String
        Dim ModificataLoc As Byte : ModificataLoc = 0
        Dim FlagScritturaLoc As Byte
        Dim ValoreProvvLoc As Byte
        Dim StringaProvvLoc As String = ""
        Dim A13Loc As String = Chr(13) + Chr(10)

        Dim ProvvLoc1Loc As String
        Dim MagnificationLoc(6) As String

        ' This runs again here so that the comparisons below read the current Antibody(1..6).
        Dim ValoreLoc1 As Byte = CaricaAbMagnificationFile()

        ' A slot counts as changed only when both the text box and the stored label are non-empty
        ' and they differ. Clearing a slot or filling an empty one is not reported. Under Option
        ' Compare Text, "cd3" against "CD3" is not a change.
        If Trim(TextBoxA1.Text) <> "" And
           Trim(Antibody(1)) <> "" Then
            If Trim(TextBoxA1.Text) <> Trim(Antibody(1)) Then ModificataLoc = 1
        End If
        If Trim(TextBoxA2.Text) <> "" And
           Trim(Antibody(2)) <> "" Then
            If Trim(TextBoxA2.Text) <> Trim(Antibody(2)) Then ModificataLoc = 1
        End If
        If Trim(TextBoxA3.Text) <> "" And
           Trim(Antibody(3)) <> "" Then
            If Trim(TextBoxA3.Text) <> Trim(Antibody(3)) Then ModificataLoc = 1
        End If
        If Trim(TextBoxA4.Text) <> "" And
           Trim(Antibody(4)) <> "" Then
            If Trim(TextBoxA4.Text) <> Trim(Antibody(4)) Then ModificataLoc = 1
        End If
        If Trim(TextBoxA5.Text) <> "" And
           Trim(Antibody(5)) <> "" Then
            If Trim(TextBoxA5.Text) <> Trim(Antibody(5)) Then ModificataLoc = 1
        End If
        If Trim(TextBoxA6.Text) <> "" And
           Trim(Antibody(6)) <> "" Then
            If Trim(TextBoxA6.Text) <> Trim(Antibody(6)) Then ModificataLoc = 1
        End If

        If ModificataLoc = 1 Then
            Beep()
            MsgLoc1 = "WARNING: ANTIBODY LABELS HAVE BEEN CHANGED"
            MsgLoc2 = "DO YOU WANT TO PROCEED?"
            MsgFormMessage = MsgLoc1 + A13Loc + A13Loc + MsgLoc2
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage = 2 Then Exit Sub
        End If

        ' The same flag is reused, now meaning "at least one antibody text box is filled".
        ModificataLoc = 0 ' resetta !
        If Trim(TextBoxA1.Text) <> "" Then ModificataLoc = 1
        If Trim(TextBoxA2.Text) <> "" Then ModificataLoc = 1
        If Trim(TextBoxA3.Text) <> "" Then ModificataLoc = 1
        If Trim(TextBoxA4.Text) <> "" Then ModificataLoc = 1
        If Trim(TextBoxA5.Text) <> "" Then ModificataLoc = 1
        If Trim(TextBoxA6.Text) <> "" Then ModificataLoc = 1

        If ModificataLoc = 0 Then
            Beep()
            MsgLoc1 = "WARNING: NO ANTIBODY LABEL HAS BEEN ENTERED"
            MsgLoc2 = "DO YOU WANT TO PROCEED?"
            MsgFormMessage = MsgLoc1 + A13Loc + A13Loc + MsgLoc2
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage = 2 Then Exit Sub
        End If

        ' If no radio button is checked, ActiveFileExt keeps its earlier value.
        If RadioButton1.Checked = True Then ActiveFileExt = "BMP"
        If RadioButton2.Checked = True Then ActiveFileExt = "JPG"
        If RadioButton3.Checked = True Then ActiveFileExt = "TIF"
        ' The extension is saved before the checks below, so it stays saved even if a later check
        ' exits.
        SalvaFileConversione()

        ' inizio verifiche magnification

        MagnificationLoc(1) = Trim(TextBoxM1.Text)
        MagnificationLoc(2) = Trim(TextBoxM2.Text)
        MagnificationLoc(3) = Trim(TextBoxM3.Text)
        MagnificationLoc(4) = Trim(TextBoxM4.Text)
        MagnificationLoc(5) = Trim(TextBoxM5.Text)
        MagnificationLoc(6) = Trim(TextBoxM6.Text)

        IndLoc = 0
        ' Every pair i < j is compared, ignoring case. An empty left-hand entry is skipped, so
        ' several empty slots never count as duplicates.
        For Ind = 1 To 5
            For Ind1 = Ind + 1 To 6
                If MagnificationLoc(Ind) <> "" Then ' non esegue se selezionata stringa vuota
                    If UCase(Trim(MagnificationLoc(Ind))) = UCase(Trim(MagnificationLoc(Ind1))) Then IndLoc = 1
                End If
            Next Ind1
        Next Ind
        If IndLoc = 1 Then
            MsgFormMessage = "WARNING: TWO MAGNIFICATIONS HAVE THE SAME LABEL"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        ' verifica presenza di caratteri diversi da numeri o i caratteri "." o "_"
        IndLoc = 0
        ' Each "." (46) or "_" (95) is rewritten in place as "_", and any other character outside
        ' "0" to "9" (48 to 57) sets IndLoc to 1. The second loop sets IndLoc to 2 when there is
        ' more than one separator. A later entry can overwrite an earlier code, so the message
        ' shown follows the last offending entry. Examples: "2.5" becomes "2_5" and passes;
        ' "1.2.3" gives 2; "4a" gives 1.
        For Ind = 1 To 6
            For Ind1 = 1 To Len(MagnificationLoc(Ind)) ' verfifica presenza caratteri diversi da digit e "." o "_"
                CharLoc = Asc(Mid(MagnificationLoc(Ind), Ind1, 1))
                If CharLoc = 46 Or CharLoc = 95 Then
                    Mid(MagnificationLoc(Ind), Ind1, 1) = "_" '   mette tutti i "." o "_" cme "_"
                Else
                    If CharLoc < 48 Or CharLoc > 57 Then IndLoc = 1
                End If
            Next Ind1
            ContaPuntiLoc = 0
            For Ind1 = 1 To Len(MagnificationLoc(Ind)) ' verfifica presenza di più di un carattere "." o "_"
                CharLoc = Asc(Mid(MagnificationLoc(Ind), Ind1, 1))
                If CharLoc = 46 Or CharLoc = 95 Then ContaPuntiLoc = ContaPuntiLoc + 1
            Next Ind1
            If ContaPuntiLoc > 1 Then IndLoc = 2
        Next Ind
        If IndLoc = 1 Then
            MsgFormMessage = "WARNING:  YOU CAN ENTER ONLY DIGITS IN MAGNIFICATION LABELS"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If
        If IndLoc = 2 Then
            MsgFormMessage = "WARNING:  WRONG MAGNIFICATION LABEL(S)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        ' The length is measured after the rewrite, which never changes it. "100_5" passes and
        ' "1000_5" is rejected.
        IndLoc = 0
        For Ind = 1 To 6
            If Len(MagnificationLoc(Ind)) > 5 Then IndLoc = 1
        Next
        If IndLoc = 1 Then
            MsgFormMessage = "WARNING: MAGNIFICATION LABEL IS TOO LONG (MAX. 5 CHARACTERS)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        ' The shared array gets the label with "x" appended, which SetLabelsLoc strips again: "40"
        ' becomes "40x". An empty label gives "x", which is stored as "".
        For Ind = 1 To 6
            ProvvLoc1Loc = Trim(MagnificationLoc(Ind) + "x")
            If ProvvLoc1Loc = "x" Then
                Magnification(Ind) = ""
            Else
                Magnification(Ind) = ProvvLoc1Loc
            End If
        Next
        ' A result of 1 means a mismatch. Yes deletes the calibration file in PathSetupMyProgram
        ' if it exists, clears FlagCalibrazioneAttiva and saves the setup. No sets FlagForceEnd
        ' and closes the form without the saves below.
        If CheckCoerenzaCalibrazioni() = 1 Then
            MsgLoc1 = "WARNING: MISMATCH BETWEEN MAGNIFICATION LABELS (SETUP VERSUS CALIBRATION)."
            MsgLoc2 = "DO YOU WANT TO PROCEED?"
            MsgLoc3 = "(INFO: EXISTING CALIBRATION FILE WILL BE DELETED)"
            MsgFormMessage = MsgLoc1 + A13Loc + A13Loc + MsgLoc2 + A13Loc + A13Loc + MsgLoc3
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage = 1 Then
                Dim PathLoc As String = PathSetupMyProgram + "\" + NomeFileCalibrazione
                If FileExists(PathLoc) Then
                    Kill(PathLoc)
                    FlagCalibrazioneAttiva = 0
                    SalvaSetup()
                End If
            Else
                MsgRestartMyProgramBasic("")
                FlagForceEnd = True
                Me.Close()
                Exit Sub
            End If
        End If

        'deve verificare che se lascia vuoto non ci siano buchi

L0:     IndLoc = 0 ' aggiusta il caso in cui una label sia vuota e la successiva sia piena
        For Ind = 1 To 5 ' sposta label senza vuoti tutte a sinistra
            If Magnification(Ind) = "" And Magnification(Ind + 1) <> "" Then
                Magnification(Ind) = Magnification(Ind + 1)
                Magnification(Ind + 1) = ""
                IndLoc = 1
            End If
        Next
        If IndLoc = 1 Then GoTo L0

        ' These two strings are the forbidden characters for the site and antibody checks. MsgLoc1
        ' must still hold "-" when the antibody loop runs, and is reused for paths only after
        ' that.
        CManuale = "."
        MsgLoc1 = "-"

        Dim SediCampionamentoLoc(4) As String ' inizio assegnazione siti di campionamento

        SediCampionamentoLoc(1) = Trim(TextBox15.Text)
        SediCampionamentoLoc(2) = Trim(TextBox16.Text)
        SediCampionamentoLoc(3) = Trim(TextBox17.Text)
        SediCampionamentoLoc(4) = Trim(TextBox18.Text)

        ' Each filled site label must be exactly two characters, must not be rejected by
        ' VerificaPresenzaSoliNumeri, and must contain neither "." nor "-". The first failure
        ' exits.
        For Ind = 1 To 4 ' verifica lunghezza 2 caratteri e caratteri permessi
            If SediCampionamentoLoc(Ind) <> "" Then
                If Len(SediCampionamentoLoc(Ind)) <> 2 Then
                    Beep()
                    MsgFormMessage = "WARNING: SITE OF CAPTURE LABEL MUST BE TWO CHARACTERS LONG"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    Exit Sub
                End If
                If VerificaPresenzaSoliNumeri(SediCampionamentoLoc(Ind)) Then
                    Beep()
                    MsgFormMessage = "WARNING: SITE OF CAPTURE LABEL MUST INCLUDE ALPHANUMERIC CHARACTERS"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    Exit Sub
                End If
                If InStr(SediCampionamentoLoc(Ind), CManuale, CompareMethod.Text) <> 0 Then
                    Beep()
                    MsgFormMessage = "WARNING: SITE OF CAPTURE LABEL CANNOT INCLUDE '.' CHARACTER"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    Exit Sub
                End If
                If InStr(SediCampionamentoLoc(Ind), MsgLoc1, CompareMethod.Text) <> 0 Then
                    Beep()
                    MsgFormMessage = "WARNING: SITE OF CAPTURE LABEL CANNOT INCLUDE '-' CHARACTER"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    Exit Sub
                End If
            End If
        Next

        ' Under Option Compare Text this equality ignores case, so "ab" and "AB" count as the same
        ' site.
        For Ind = 1 To 3 ' verifica stringhe uguali
            If SediCampionamentoLoc(Ind) <> "" Then
                For Ind1 = Ind + 1 To 4
                    If SediCampionamentoLoc(Ind1) <> "" Then
                        If SediCampionamentoLoc(Ind) = SediCampionamentoLoc(Ind1) Then
                            Beep()
                            MsgFormMessage = "WARNING: SITE OF CAPTURE LABELS HAVE THE SAME NAME"
                            ButtonsFormMessage = 1
                            ApriFormMessage(1)
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Next

        ' The first site may not stay empty. Accepting the prompt puts in "NS", and that value
        ' skips the checks above.
        If Trim(UCase(SediCampionamentoLoc(1))) = "" Then
            Beep()
            MsgLoc1 = "WARNING: FIRST CAPTURE SITE LABEL CAN NOT BE EMPTY (SEE TIPS)"
            MsgLoc2 = "DO YOU WANT TO FILL THE FIRST CAPTURE SITE LABEL WITH THE <NS> STRING?"
            MsgFormMessage = MsgLoc1 + A13Loc + A13Loc + MsgLoc2
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage = 2 Then Exit Sub
            SediCampionamentoLoc(1) = "NS"
            MsgLoc1 = "-"
        End If
        ' The site globals are written in upper case here, before the antibody checks, so an exit
        ' further down leaves them changed.
        StringaSedeCampionamento1 = Trim(UCase(SediCampionamentoLoc(1)))
        StringaSedeCampionamento2 = Trim(UCase(SediCampionamentoLoc(2)))
        StringaSedeCampionamento3 = Trim(UCase(SediCampionamentoLoc(3)))
        StringaSedeCampionamento4 = Trim(UCase(SediCampionamentoLoc(4)))

        ' Three fixed moves are enough to pack sites 2 to 4 to the front. Site 1 is always filled
        ' by now. Example: "AB", "", "CD", "EF" becomes "AB", "CD", "EF", "".
        If StringaSedeCampionamento4 <> "" And StringaSedeCampionamento3 = "" Then
            StringaSedeCampionamento3 = StringaSedeCampionamento4
            StringaSedeCampionamento4 = ""
        End If
        If StringaSedeCampionamento3 <> "" And StringaSedeCampionamento2 = "" Then
            StringaSedeCampionamento2 = StringaSedeCampionamento3
            StringaSedeCampionamento3 = ""
        End If
        If StringaSedeCampionamento4 <> "" And StringaSedeCampionamento3 = "" Then
            StringaSedeCampionamento3 = StringaSedeCampionamento4
            StringaSedeCampionamento4 = ""
        End If

        'inizio verifiche antybodies

        Dim AntibodyLoc(6), AreaCell0Loc As String

        AntibodyLoc(1) = Trim(TextBoxA1.Text)
        AntibodyLoc(2) = Trim(TextBoxA2.Text)
        AntibodyLoc(3) = Trim(TextBoxA3.Text)
        AntibodyLoc(4) = Trim(TextBoxA4.Text)
        AntibodyLoc(5) = Trim(TextBoxA5.Text)
        AntibodyLoc(6) = Trim(TextBoxA6.Text)

        ' Same pairwise, case-insensitive duplicate test as for magnifications, with empty
        ' left-hand entries skipped.
        IndLoc = 0 ' verifica anticorpi distinti
        For Ind = 1 To 5
            For Ind1 = Ind + 1 To 6
                If AntibodyLoc(Ind) <> "" Then
                    If UCase(Trim(AntibodyLoc(Ind))) = UCase(Trim(AntibodyLoc(Ind1))) Then IndLoc = 1
                End If
            Next Ind1
        Next Ind
        If IndLoc = 1 Then
            Beep()
            MsgFormMessage = "WARNING: TWO ANTIBODIES HAVE THE SAME LABEL"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If


        ' verifica minima e massima lunghezza antibody
        IndLoc = 0
        ' A filled label must be 2 to 6 characters long. IndLoc keeps the code of the last
        ' offending entry, so only that message is shown.
        For Ind = 1 To 6
            AreaCell0Loc = AntibodyLoc(Ind)
            If AreaCell0Loc <> "" Then
                If Len(AreaCell0Loc) < 2 Then IndLoc = 1
                If Len(AreaCell0Loc) > 6 Then IndLoc = 2
            End If
        Next Ind
        If IndLoc = 1 Then
            Beep()
            MsgFormMessage = "WARNING: ANTIBODY LABEL IS TOO SHORT (MIN. 2 CHARACTERS)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        If IndLoc = 2 Then
            Beep()
            MsgFormMessage = "WARNING: ANTIBODY LABEL IS TOO LONG (MAX. 6 CHARACTERS)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        IndLoc = 0
        ' Empty entries pass, because InStr on "" returns 0.
        For Ind = 1 To 6
            If InStr(AntibodyLoc(Ind), CManuale, CompareMethod.Text) <> 0 Then
                Beep()
                MsgFormMessage = "WARNING: ANTIBODY LABEL CANNOT INCLUDE '.' CHARACTER"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Exit Sub
            End If
            If InStr(AntibodyLoc(Ind), MsgLoc1, CompareMethod.Text) <> 0 Then
                Beep()
                MsgFormMessage = "WARNING: ANTIBODY LABEL CANNOT INCLUDE '-' CHARACTER"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Exit Sub
            End If
        Next

        StringaSedeCampionamentoLoc1 = StringaSedeCampionamento1
        StringaSedeCampionamentoLoc2 = StringaSedeCampionamento2
        StringaSedeCampionamentoLoc3 = StringaSedeCampionamento3
        StringaSedeCampionamentoLoc4 = StringaSedeCampionamento4

        ' Any antibody that contains a site label as a substring is rejected. For example, site
        ' "CD" rejects antibody "CD45". Site 1 is always tested because it is never empty here. If
        ' several sites match, the message names the one found last.
        IndLoc = 0 ' verifica sedi di campionamento presenti in antibodies
        For Ind = 1 To 6
            If InStr(UCase(AntibodyLoc(Ind)), UCase(StringaSedeCampionamentoLoc1), CompareMethod.Text) <> 0 Then IndLoc = 3
            If StringaSedeCampionamentoLoc2 <> "" Then
                If InStr(UCase(AntibodyLoc(Ind)), UCase(StringaSedeCampionamentoLoc2), CompareMethod.Text) <> 0 Then IndLoc = 4
            End If
            If StringaSedeCampionamentoLoc3 <> "" Then
                If InStr(UCase(AntibodyLoc(Ind)), UCase(StringaSedeCampionamentoLoc3), CompareMethod.Text) <> 0 Then IndLoc = 5
            End If
            If StringaSedeCampionamentoLoc4 <> "" Then
                If InStr(UCase(AntibodyLoc(Ind)), UCase(StringaSedeCampionamentoLoc4), CompareMethod.Text) <> 0 Then IndLoc = 6
            End If
        Next Ind
        If IndLoc <> 0 Then
            Select Case IndLoc
                Case 3 : StringaProvvLoc = StringaSedeCampionamentoLoc1
                Case 4 : StringaProvvLoc = StringaSedeCampionamentoLoc2
                Case 5 : StringaProvvLoc = StringaSedeCampionamentoLoc3
                Case 6 : StringaProvvLoc = StringaSedeCampionamentoLoc4
            End Select
            Beep()
            MsgFormMessage = "WARNING: '" + StringaProvvLoc + "' STRING IS NOT ALLOWED  (ANTIBODY--> = <--SITE)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        ' Runs last among the antibody checks, so a label that fails here has already passed the
        ' length and character tests.
        For Ind = 1 To 6
            AreaCell0Loc = AntibodyLoc(Ind)
            If AreaCell0Loc <> "" Then
                If VerificaPresenzaSoliNumeri(AreaCell0Loc) Then
                    Beep()
                    MsgFormMessage = "WARNING: ANTIBODY LABEL MUST INCLUDE ALPHANUMERIC CHARACTERS"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    Exit Sub
                End If
            End If
        Next Ind

        ' Antibody is written only after every antibody check has passed.
        For Ind = 1 To 6
            Antibody(Ind) = AntibodyLoc(Ind)
        Next Ind

        ' Val reads the leading number. "35.5" gives 35.5, while "abc" or "" gives 0.
        CellMeanArea(1) = Val(TextBoxC1.Text)
        CellMeanArea(2) = Val(TextBoxC2.Text)
        CellMeanArea(3) = Val(TextBoxC3.Text)
        CellMeanArea(4) = Val(TextBoxC4.Text)
        CellMeanArea(5) = Val(TextBoxC5.Text)
        CellMeanArea(6) = Val(TextBoxC6.Text)

        ModificataLoc = 0
        ' Every filled antibody slot whose area is 0 gets AreaDefaultCellule, and the user is told
        ' once.
        For Ind = 1 To 6
            If Antibody(Ind) <> "" And CellMeanArea(Ind) = 0 Then
                CellMeanArea(Ind) = AreaDefaultCellule
                ModificataLoc = 1
            End If
        Next Ind
        If ModificataLoc = 1 Then
            MsgFormMessage = "INFO: LYMPHOCYTE MEAN AREA VALUES HAVE BEEN SET TO DEFAULT"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If

' Same repeated left-packing as the magnification loop, except that each area moves with its
' antibody and the emptied slot's area is set to 0.
L1:     IndLoc = 0
        For Ind = 1 To 5 ' sposta antyibody senza vuoti tutti a sinistra
            If Antibody(Ind) = "" And Antibody(Ind + 1) <> "" Then
                Antibody(Ind) = Antibody(Ind + 1)
                CellMeanArea(Ind) = CellMeanArea(Ind + 1)
                Antibody(Ind + 1) = ""
                CellMeanArea(Ind + 1) = 0
                IndLoc = 1
            End If
        Next
        If IndLoc = 1 Then GoTo L1

        ' Each of the four folder boxes is handled the same way. A blank stays blank. A missing
        ' path whose characters 2 and 3 match CommonDrive's is offered for creation, and a no
        ' blanks it. Trailing backslashes are then trimmed.
        MsgLoc1 = Trim(TextBox1.Text)
        If Trim(MsgLoc1) <> "" Then
            If Not MyDirExists(MsgLoc1) Then
                ' A missing path without CommonDrive's 2nd-3rd characters is blanked with a warning.
                If Mid(MsgLoc1, 2, 2) <> Mid(CommonDrive, 2, 2) Then
                    MsgLoc1 = ""
                    MsgFormMessage = "WARNING: PATH ERROR"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                Else
                    MsgFormMessage = "PATH <" + MsgLoc1 + "> DOESN'T EXIST!" + vbLf + vbLf + "DO YOU WANT TO MAKE IT?"
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    If ResponseFormMessage = 1 Then
                        ' The flag marks this MkDir. If it fails, ErrLabel warns, blanks MsgLoc1
                        ' and resumes at the reset line, so the text box ends up empty.
                        FlagScritturaLoc = 1
                        MkDir(MsgLoc1)
                        FlagScritturaLoc = 0
                    Else
                        MsgLoc1 = ""
                    End If
                End If
            End If
        End If
        ' The loop cuts trailing "\" characters one by one until the last character is something
        ' else. "C:\Data\\" becomes "C:\Data".
        For Ind = Len(MsgLoc1) To 1 Step -1
            MsgLoc1 = MyLeft(MsgLoc1, Ind)
            If MyRight(MsgLoc1, 1) <> "\" Then Exit For
        Next
        TextBox1.Text = MsgLoc1

        MsgLoc1 = Trim(TextBox3.Text)
        If Trim(MsgLoc1) <> "" Then
            If Not MyDirExists(MsgLoc1) Then
                If Mid(MsgLoc1, 2, 2) <> Mid(CommonDrive, 2, 2) Then
                    MsgLoc1 = ""
                    MsgFormMessage = "WARNING: PATH ERROR"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                Else
                    MsgFormMessage = "PATH <" + MsgLoc1 + "> DOESN'T EXIST!" + vbLf + vbLf + "DO YOU WANT TO MAKE IT?"
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    If ResponseFormMessage = 1 Then
                        FlagScritturaLoc = 1
                        MkDir(MsgLoc1)
                        FlagScritturaLoc = 0
                    Else
                        MsgLoc1 = ""
                    End If
                End If
            End If
        End If
        For Ind = Len(MsgLoc1) To 1 Step -1
            MsgLoc1 = MyLeft(MsgLoc1, Ind)
            If MyRight(MsgLoc1, 1) <> "\" Then Exit For
        Next
        TextBox3.Text = MsgLoc1

        MsgLoc1 = Trim(TextBox5.Text)
        If Trim(MsgLoc1) <> "" Then
            If Not MyDirExists(MsgLoc1) Then
                If Mid(MsgLoc1, 2, 2) <> Mid(CommonDrive, 2, 2) Then
                    MsgLoc1 = ""
                    MsgFormMessage = "WARNING: PATH ERROR"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                Else
                    MsgFormMessage = "PATH <" + MsgLoc1 + "> DOESN'T EXIST!" + vbLf + vbLf + "DO YOU WANT TO MAKE IT?"
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    If ResponseFormMessage = 1 Then
                        FlagScritturaLoc = 1
                        MkDir(MsgLoc1)
                        FlagScritturaLoc = 0
                    Else
                        MsgLoc1 = ""
                    End If
                End If
            End If
        End If
        For Ind = Len(MsgLoc1) To 1 Step -1
            MsgLoc1 = MyLeft(MsgLoc1, Ind)
            If MyRight(MsgLoc1, 1) <> "\" Then Exit For
        Next
        TextBox5.Text = MsgLoc1

        MsgLoc1 = Trim(TextBox7.Text)
        If Trim(MsgLoc1) <> "" Then
            If Not MyDirExists(MsgLoc1) Then
                If Mid(MsgLoc1, 2, 2) <> Mid(CommonDrive, 2, 2) Then
                    MsgLoc1 = ""
                    MsgFormMessage = "WARNING: PATH ERROR"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                Else
                    MsgFormMessage = "PATH <" + MsgLoc1 + "> DOESN'T EXIST!" + vbLf + vbLf + "DO YOU WANT TO MAKE IT?"
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    If ResponseFormMessage = 1 Then
                        FlagScritturaLoc = 1
                        MkDir(MsgLoc1)
                        FlagScritturaLoc = 0
                    Else
                        MsgLoc1 = ""
                    End If
                End If
            End If
        End If
        For Ind = Len(MsgLoc1) To 1 Step -1
            MsgLoc1 = MyLeft(MsgLoc1, Ind)
            If MyRight(MsgLoc1, 1) <> "\" Then Exit For
        Next
        TextBox7.Text = MsgLoc1

        ' The globals take the text box values before RiassegnaValoriCampiFolders checks them, so
        ' they keep these values even when the folders are not saved.
        PathImmaginiInAcquisizione = Trim(TextBox1.Text)
        PathImmaginiAcquisite = Trim(TextBox3.Text)
        PathFilesImmagini = Trim(TextBox5.Text)
        PathFilesRisultati = Trim(TextBox7.Text)

        ' These four globals all get the three-character Drive that Load worked out.
        PathFilesNuclei = Drive
        PathGeneraleArchivi = Drive
        PathFilesTmp = Drive
        PathRicomposizioneProfili = Drive
        MsgLoc1 = Magnification(1)
        ' The file is saved before the AutoMorf menus are refreshed from the new values.
        SalvaAbMagnificationFile()
        AutoMorf.UpdateMagnificationMenusFormAutomorf()

        ValoreProvvLoc = RiassegnaValoriCampiFolders()

        ' SalvaPathFile runs only when the folder checks return 0. The form closes in both cases.
        If ValoreProvvLoc = 0 Then
            SalvaPathFile()
        Else
            MsgFormMessage = "WARNING: FOLDERS ARE NOT SAVED"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If

        Me.Close()
        Exit Sub
' Only an error raised while FlagScritturaLoc is 1, during one of the MkDir calls, is recovered
' with Resume Next. Any other error shows its text and ends the application.
ErrLabel:
        If FlagScritturaLoc = 1 Then
            MsgFormMessage = "WARNING: PATH IS WRONG"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            MsgLoc1 = ""
            Resume Next
        End If
        Beep()
        MsgBox(UCase(ErrorToString(Err.Number)) + " (FormUniLabelOK)", vbSystemModal)
        End
    End Sub
    ''' <summary>
    ''' Reassigns the four path globals from the text boxes and returns 1 with a warning if any of
    ''' them is empty. Otherwise it returns 1 if any two are equal ignoring case, so "C:\A" equals
    ''' "c:\a", and 0 if all four are distinct.
    ''' </summary>
    Private Function RiassegnaValoriCampiFolders() As Byte
        Dim ValoreLoc1 As Byte = 0

        PathImmaginiInAcquisizione = Trim(TextBox1.Text)
        PathImmaginiAcquisite = Trim(TextBox3.Text)
        PathFilesImmagini = Trim(TextBox5.Text)
        PathFilesRisultati = Trim(TextBox7.Text)

        If PathImmaginiInAcquisizione = "" Then ValoreLoc1 = 1
        If PathImmaginiAcquisite = "" Then ValoreLoc1 = 1
        If PathFilesImmagini = "" Then ValoreLoc1 = 1
        If PathFilesRisultati = "" Then ValoreLoc1 = 1

        If ValoreLoc1 = 1 Then
            MsgFormMessage = "WARNING: ONE OR MORE FOLDER LABELS ARE EMPTY"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Return ValoreLoc1
        End If

        ' Reset, because only the empty-folder branch above returns early with 1.
        ValoreLoc1 = 0
        If UCase(PathImmaginiInAcquisizione) = UCase(PathImmaginiAcquisite) Then ValoreLoc1 = 1
        If UCase(PathImmaginiInAcquisizione) = UCase(PathFilesImmagini) Then ValoreLoc1 = 1
        If UCase(PathImmaginiInAcquisizione) = UCase(PathFilesRisultati) Then ValoreLoc1 = 1
        If UCase(PathImmaginiAcquisite) = UCase(PathFilesImmagini) Then ValoreLoc1 = 1
        If UCase(PathImmaginiAcquisite) = UCase(PathFilesRisultati) Then ValoreLoc1 = 1
        If UCase(PathFilesImmagini) = UCase(PathFilesRisultati) Then ValoreLoc1 = 1

        If ValoreLoc1 = 1 Then
            MsgFormMessage = "WARNING: TWO FOLDERS HAVE THE SAME NAME"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If

        Return ValoreLoc1

    End Function
    ''' <summary>
    ''' Puts AreaDefaultCellule into the matching area box only when that slot's antibody text is
    ''' filled, and beeps otherwise. Buttons 10 to 14 do the same for slots 2 to 6.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If Trim(TextBoxA1.Text) <> "" Then
            TextBoxC1.Text = Trim(Str(AreaDefaultCellule))
        Else
            Beep()
        End If

    End Sub
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If Trim(TextBoxA2.Text) <> "" Then
            TextBoxC2.Text = Trim(Str(AreaDefaultCellule))
        Else
            Beep()
        End If

    End Sub
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If Trim(TextBoxA3.Text) <> "" Then
            TextBoxC3.Text = Trim(Str(AreaDefaultCellule))
        Else
            Beep()
        End If

    End Sub
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        If Trim(TextBoxA4.Text) <> "" Then
            TextBoxC4.Text = Trim(Str(AreaDefaultCellule))
        Else
            Beep()
        End If
    End Sub
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If Trim(TextBoxA5.Text) <> "" Then
            TextBoxC5.Text = Trim(Str(AreaDefaultCellule))
        Else
            Beep()
        End If
    End Sub
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        If Trim(TextBoxA6.Text) <> "" Then
            TextBoxC6.Text = Trim(Str(AreaDefaultCellule))
        Else
            Beep()
        End If
    End Sub
    ''' <summary>
    ''' The help lines are justified in place, then joined with CR LF starting from index 1, so
    ''' element 0 is left out. ButtonsFormMessage 255 is the help display mode, and the form stays
    ''' hidden until the message form returns.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dim A13Loc As String = Chr(13) + Chr(10)
        Dim HelpLoc() As String = FORMUNILABELS_TIPS_HELP()
        Dim IndLoc As Integer

        MyCommonJustifyHelpText(HelpLoc)

        Me.Visible = False

        MsgFormMessage = ""
        For IndLoc = 1 To UBound(HelpLoc)
            MsgFormMessage += HelpLoc(IndLoc) + A13Loc
        Next
        ButtonsFormMessage = 255
        ApriFormMessage(1)
        Me.Visible = True

    End Sub
    ''' <summary>
    ''' Same display steps as Button17, but with the text from FOLDERS_AND_LABELS_HELP.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Dim A13Loc As String = Chr(13) + Chr(10)
        Dim HelpLoc() As String = FOLDERS_AND_LABELS_HELP()
        Dim IndLoc As Integer

        MyCommonJustifyHelpText(HelpLoc)

        Me.Visible = False
        MsgFormMessage = ""
        For IndLoc = 1 To UBound(HelpLoc)
            MsgFormMessage += HelpLoc(IndLoc) + A13Loc
        Next
        ButtonsFormMessage = 255
        ApriFormMessage(1)
        Me.Visible = True

    End Sub
End Class
