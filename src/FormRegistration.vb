' Displays the program's installation and activation keys, which are held in shared globals, and
' lets the user activate the program, back up, reload or export the keys. On load the form checks
' the stored pair through ModKey, puts the installation key in one box and the activation key in
' four three-character boxes, and snapshots that text so that later actions can tell whether it
' was edited. Most buttons call ButtonClick with an index; the activating branches then have
' ModKey write the activation file and judge it with CheckCodes, and on success they end the whole
' process. An administrator menu, unlocked by a password form, builds activation files from saved
' hardware codes and sets a flag that VerificaChiusuraForm turns into a forced restart. Option
' Compare Text makes every = and <> between strings in this file case-insensitive.
Option Compare Text

Public Class FormRegistration

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Only the administrator generation menu sets this; once it is True, VerificaChiusuraForm
    ''' restarts and ends the program instead of letting the form just close.
    ''' </summary>
    Private FlagResetForzatoMyProgram As Boolean = False

    ''' <summary>
    ''' Upper-cased snapshots of the five boxes, taken by SetDisplayKeys; case 1 of ButtonClick
    ''' compares the edited boxes against InitialTextBoxText, their concatenation, to decide whether
    ''' anything changed.
    ''' </summary>
    Private InitialTextBoxText, TextBox1Memory, TextBox3Memory, TextBox4Memory, TextBox5Memory, TextBox6Memory As String
    ''' <summary>
    ''' The filled slots line up with the index each button's handler passes to ButtonClick, for
    ''' example Button4 in slot 3 and ButtonClick(3).
    ''' </summary>
    Private LocalButton(7) As Button

    Private Sub SetControlArray()
        LocalButton(0) = Button1
        LocalButton(1) = Button2
        LocalButton(2) = Button3
        LocalButton(3) = Button4
        LocalButton(5) = Button6
        LocalButton(6) = Button7
        LocalButton(7) = Button8
    End Sub

    ''' <summary>
    ''' Runs once when the form opens: colours and sizing first, then key validation, then an
    ''' activated or unactivated layout.
    ''' </summary>
    Private Sub FormRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Layout is suspended so the size, colour and enabling changes below are applied in one
        ' pass at the ResumeLayout at the end.
        Me.SuspendLayout()
        SettaColoriForm()
        Me.Text = TitoloSinteticoProgramma & " activation"

        Me.Width = 320
        Me.Height = 445
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.TopMost = True

        If FlagNoDisplayAdministrator = True Then
            MenuItem8.Enabled = False
            MenuItem8.Visible = False
        End If

        SetControlArray()

        Panel1.BorderStyle = BorderStyle.None
        Panel2.BorderStyle = BorderStyle.None
        Panel4.BorderStyle = BorderStyle.None

        ' This form only ever raises FlagRegistration; if the stored pair fails the check, the
        ' flag keeps whatever value it already had.
        If ModKey.CheckActivationKey(InstallationKey, ActivationKey) = True Then
            FlagRegistration = True
        End If

        ' Must follow the check above: with a malformed installation key, SetDisplayKeys replaces
        ' the key and closes the form.
        SetDisplayKeys()

        ' Once activated, the key boxes are locked and the load, copy and hardware-export buttons
        ' are hidden, and ButtonRegister is disabled so activation cannot be submitted again.
        If FlagRegistration = True Then
            TextBox1.Enabled = False
            TextBox3.Enabled = False
            TextBox4.Enabled = False
            TextBox5.Enabled = False
            TextBox6.Enabled = False
            Button4.Visible = False
            Button7.Visible = False
            Button8.Visible = False
            Label2.Text = "Software code:"
            ButtonRegister.Enabled = False
            ButtonRegister.Text = "ACTIVATED"
            ButtonRegister.BackColor = Color.Yellow
        Else
            Label2.Text = "Enter software code:"
            ButtonRegister.Enabled = True
            ButtonRegister.Text = "ACTIVATE"
        End If
        ButtonRegister.Focus()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Checks the shape of the installation key, fills the boxes and takes the edit snapshot; every
    ''' check is recorded in FlagError instead of exiting early, so TextBox1 is always filled before
    ''' the error path runs.
    ''' </summary>
    Private Sub SetDisplayKeys()
        Dim WW As String
        Dim XX As String
        Dim FlagError As Boolean

        FlagError = False

        WW = MyLeft(InstallationKey, 1)
        If ModKey.VerifyText(1, WW) = False Then
            FlagError = True
        End If
        WW = MyRight(InstallationKey, 1)
        If ModKey.VerifyText(1, WW) = False Then
            FlagError = True
        End If
        ' Mid$ with start 2 and length 10 takes positions 2 to 11, which for a 12-character key is
        ' everything between the first and last character checked above.
        XX = Trim(Mid$(InstallationKey, 2, 10))
        If ModKey.VerifyNumber(XX) = False Then
            FlagError = True
        End If
        TextBox1.Text = UCase$(InstallationKey)

        ' On a malformed key the activation boxes and the snapshot fields are left untouched, and
        ' DeleteCreateExit regenerates the key and closes the form.
        If FlagError = True Then
            MsgFormMessage = "ERROR:  INSTALLATION KEY IS INVALID!"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            DeleteCreateExit()
        Else
            ' The activation key is cut at positions 1, 4, 7 and 10: "ABCDEFGHIJKL" gives ABC,
            ' DEF, GHI and JKL. A shorter key leaves the later boxes short or empty, and
            ' characters past the twelfth are not shown.
            WW = Mid$(ActivationKey, 1, 3)
            TextBox3.Text = UCase$(WW)
            WW = Mid$(ActivationKey, 4, 3)
            TextBox4.Text = UCase$(WW)
            WW = Mid$(ActivationKey, 7, 3)
            TextBox5.Text = UCase$(WW)
            WW = Mid$(ActivationKey, 10, 3)
            TextBox6.Text = UCase$(WW)

            TextBox1Memory = UCase$(TextBox1.Text)
            TextBox3Memory = UCase$(TextBox3.Text)
            TextBox4Memory = UCase$(TextBox4.Text)
            TextBox5Memory = UCase$(TextBox5.Text)
            TextBox6Memory = UCase$(TextBox6.Text)
            InitialTextBoxText = TextBox1Memory & TextBox3Memory & TextBox4Memory & TextBox5Memory & TextBox6Memory
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for the buttons and for MenuItem1: index 0 exits, 1 applies edited keys, 2
    ''' backs up the activation file, 3 loads one, 6 copies the installation key and 7 exports it.
    ''' Branches that do not exit fall through to the final focus call.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> Private Sub ButtonClick(ByVal Index As Integer)
        ' Used only by the clipboard branch.
        Dim data As New DataObject()
        Dim CodeCheck As Byte
        Dim Val1 As String
        Dim Val3 As String
        Dim KaricaNomeFileHost As String
        Dim NumeroFile As Integer
        Dim KK As Integer
        Dim OpenHostFile As System.IO.Stream

        Select Case Index
            Case 0
                ManageExit()
                Exit Sub

            Case 1
                ' If the five boxes, upper-cased and joined, equal the load-time snapshot, nothing
                ' was edited and the form closes without writing.
                Val1 = UCase$(TextBox1.Text & TextBox3.Text & TextBox4.Text & TextBox5.Text & TextBox6.Text)
                If Val1 = InitialTextBoxText Then
                    Me.Close()
                    Exit Sub
                End If
                Val1 = UCase$(TextBox1.Text)
                Val3 = UCase$(TextBox3.Text & TextBox4.Text & TextBox5.Text & TextBox6.Text)
                ' Each changed key is confirmed with a two-button message (ButtonsFormMessage 11);
                ' a ResponseFormMessage of 2 is treated as the refusal and closes the form without
                ' writing.
                If Val1 <> InstallationKey Then
                    MsgFormMessage = "ARE YOU SURE TO UPDATE HARDWARE CODE?"
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    If ResponseFormMessage = 2 Then
                        Me.Close()
                        Exit Sub
                    End If

                    ' A new installation key is only adopted if CheckInstallationKey accepts it; a
                    ' rejected one goes through DeleteCreateExit, which deletes the activation
                    ' file and creates a fresh key.
                    If ModKey.CheckInstallationKey(Val1) = True Then
                        InstallationKey = Val1
                        TextBox1.Text = InstallationKey
                    Else
                        MsgFormMessage = "ERROR:  HARDWARE CODE IS INVALID!"
                        ButtonsFormMessage = 1
                        ApriFormMessage(1)
                        DeleteCreateExit()
                        Exit Sub
                    End If
                End If
                ' This runs after the installation-key block, so the activation code is checked
                ' against any newly accepted hardware code rather than the old one.
                If Val3 <> ActivationKey Then
                    MsgFormMessage = "ARE YOU SURE TO UPDATE ACTIVATION CODE ?"
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    If ResponseFormMessage = 2 Then
                        Me.Close()
                        Exit Sub
                    End If

                    If ModKey.CheckActivationKey(InstallationKey, Val3) = False Then
                        MsgFormMessage = "ERROR:  ACTIVATION CODE IS INVALID!"
                        ButtonsFormMessage = 1
                        ApriFormMessage(1)
                        Me.Close()
                        Exit Sub
                    Else
                        ActivationKey = Val3
                    End If
                End If

                ' WriteACT is called with an empty argument here and after every key change; only
                ' the backup branch passes it a file name. CheckCodes returning 1 is the only
                ' result treated as a successful activation.
                ModKey.WriteACT("")

                CodeCheck = ModKey.CheckCodes()
                ' On success the process ends: VerificaChiusuraForm may end it first if the
                ' administrator flag is set; otherwise the restart message runs and End terminates
                ' everything after Me.Close.
                If CodeCheck = 1 Then
                    MsgFormMessage = ProgramGlobalString & " HAS BEEN ACTIVATED!"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)

                    'Puo' contenere un RESET
                    VerificaChiusuraForm()

                    'Puo' contenere un RESET
                    MsgRestartMyProgramBasic("")

                    Me.Close()
                    End 'This eliminates all other forms open in the program and acts as an end statement.
                Else
                    MsgFormMessage = "WARNING: CODE IS WRONG"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                End If

                ' Only a failed CheckCodes reaches this point.
                VerificaChiusuraForm()
                Me.Close()
                Exit Sub

            ' The globals are overwritten from the boxes before any dialog, so cancelling the file
            ' dialog below still leaves them holding the edited text.
            Case 2 'SAVE
                InstallationKey = UCase$(TextBox1.Text)
                ActivationKey = UCase$(TextBox3.Text & TextBox4.Text & TextBox5.Text & TextBox6.Text)

                ' Only the four activation boxes are checked; a blank installation key does not
                ' block the backup.
                If ActivationKey = "" Then
                    MsgFormMessage = "WARNING: " & ProgramGlobalString & " CANNOT SAVE FILE" & vbLf &
                                            "BECAUSE ACTIVATION KEY FIELD Is EMPTY!"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    ButtonRegister.Focus()
                    Exit Sub
                Else
                    ' The form is hidden and DoEvents is called so the hide is painted before the
                    ' modal dialog takes over the message loop.
                    Me.Visible = False
                    Application.DoEvents()

                    Dim MySaveFile As New SaveFileDialog
                    MySaveFile.InitialDirectory = PathSetupMyProgram
                    MySaveFile.Title = "BACKUP " & ProgramGlobalString & " ACTIVATION FILE"

                    MySaveFile.Filter = "TXT files (*.TXT)|*.TXT"
                    MySaveFile.FilterIndex = 2
                    MySaveFile.RestoreDirectory = True

                    If MySaveFile.ShowDialog() = DialogResult.OK Then
                        KaricaNomeFileHost = MySaveFile.FileName
                    Else
                        Exit Sub
                    End If

                    ' An empty file name skips the write. Otherwise ".TXT" is appended unless the
                    ' name already ends in TXT in any case, and OnlyKill runs on the name both
                    ' before and after any appending, so the file that gets written has been
                    ' cleared first.
                    If KaricaNomeFileHost <> "" Then
                        KaricaNomeFileHost = PathFileOutput & KaricaNomeFileHost
                        OnlyKill(1, KaricaNomeFileHost)
                        If Len(KaricaNomeFileHost) > 4 Then
                            KK = 3
                            If UCase(MyRight(KaricaNomeFileHost, KK)) <> "TXT" Then
                                KaricaNomeFileHost = KaricaNomeFileHost & ".TXT"
                                OnlyKill(1, KaricaNomeFileHost)
                            End If
                        Else
                            KaricaNomeFileHost = KaricaNomeFileHost & ".TXT"
                            OnlyKill(1, KaricaNomeFileHost)
                        End If

                        ' Writes the chosen backup file, then again through the empty-argument
                        ' call, before CheckCodes runs; the saved message is shown whatever
                        ' CheckCodes returns.
                        ModKey.WriteACT(KaricaNomeFileHost)
                        ModKey.WriteACT("")

                        CodeCheck = ModKey.CheckCodes()

                        MsgFormMessage = ProgramGlobalString & " ACTIVATION FILE HAS BEEN SAVED!"
                        ButtonsFormMessage = 1
                        ApriFormMessage(1)

                        Me.Visible = True

                        VerificaChiusuraForm()
                        Me.Close()
                        Exit Sub
                    Else
                        Me.Visible = True
                        Application.DoEvents()
                    End If
                End If

            Case 3 'Load
                Me.Visible = False
                Application.DoEvents()

                MsgFormMessage = "LOAD ACTIVATION '.TXT' FILE"
                ButtonsFormMessage = 1
                ApriFormMessage(1)

                Dim MyOpenFile As New OpenFileDialog
                MyOpenFile.InitialDirectory = PathSetupMyProgram
                MyOpenFile.Title = "LOAD " & ProgramGlobalString & " ACTIVATION FILE"

                MyOpenFile.Filter = "TXT files (*.TXT)|*.TXT"
                MyOpenFile.FilterIndex = 2
                MyOpenFile.RestoreDirectory = True

                ' The stream is opened only to confirm the chosen file can be opened, then closed
                ' at once; only the file name is kept.
                If MyOpenFile.ShowDialog() = DialogResult.OK Then
                    OpenHostFile = MyOpenFile.OpenFile()
                    If Not (OpenHostFile Is Nothing) Then
                        KaricaNomeFileHost = MyOpenFile.FileName
                        OpenHostFile.Close()
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

                If KaricaNomeFileHost <> "" Then
                    MsgFormMessage = "ARE YOU SURE TO UPDATE CODES ?"
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    If ResponseFormMessage = 2 Then
                        Me.Visible = True
                        Application.DoEvents()
                        Exit Sub
                    End If

                    ' A False from LoadACT is treated as corruption and the chosen file is deleted
                    ' before the form reappears.
                    If ModKey.LoadACT(PathFileOutput & KaricaNomeFileHost) = False Then
                        OnlyKill(1, PathFileOutput & KaricaNomeFileHost)
                        MsgFormMessage = "Error: " & ProgramGlobalString & ".TXT FILE IS CORRUPT!"
                        ButtonsFormMessage = 1
                        ApriFormMessage(1)

                        Me.Visible = True
                        Application.DoEvents()

                        Exit Sub
                    Else
                        ' An activation key of 32 null characters is reported as empty, but
                        ' processing still continues to the redisplay and check below.
                        If ActivationKey = New String(vbNullChar, 32) Then
                            MsgFormMessage = "WARNING:  ACTIVATION CODE FIELD IS EMPTY!"
                            ButtonsFormMessage = 1
                            ApriFormMessage(1)
                        End If

                        ' Redisplays and re-snapshots the keys; a malformed installation key here
                        ' takes the same delete-and-regenerate path as on load.
                        SetDisplayKeys()

                        ModKey.WriteACT("")

                        CodeCheck = ModKey.CheckCodes()
                        ' Only a CheckCodes result of 1 ends the program; any other result falls
                        ' through to show the form again.
                        If CodeCheck = 1 Then
                            MsgFormMessage = ProgramGlobalString & " ACTIVATION FILE HAS BEEN LOADED!"
                            ButtonsFormMessage = 1
                            ApriFormMessage(1)

                            'Puo' contenere un RESET
                            MsgRestartMyProgramBasic("")

                            VerificaChiusuraForm()
                            Me.Close()
                            End 'This eliminates all other forms open in the program and acts as an end statement.
                            Exit Sub
                        End If
                    End If
                End If
                Me.Visible = True
                Application.DoEvents()

            ' Only the installation key from TextBox1 is copied, upper-cased, as plain text.
            Case 6 'Copy to clipboard
                Val1 = UCase$(TextBox1.Text)
                data.SetData(DataFormats.Text, Val1)
                System.Windows.Forms.Clipboard.SetDataObject(data)

                MsgFormMessage = "COPY TO CLIPBOARD:  OK!"
                Me.Visible = False
                Application.DoEvents()
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Me.Visible = True
                Application.DoEvents()

            Case 7 'Save
                Val1 = UCase$(TextBox1.Text)

                Me.Visible = False
                Application.DoEvents()

                Dim MySaveFile As New SaveFileDialog
                MySaveFile.InitialDirectory = PathSetupMyProgram
                MySaveFile.Title = "SAVE " & ProgramGlobalString & " HARDWARE CODE"
                MySaveFile.Filter = "TXT files (*.TXT)|*.TXT"
                MySaveFile.FileName = "HardwareCode"
                MySaveFile.FilterIndex = 2
                MySaveFile.RestoreDirectory = True
                If MySaveFile.ShowDialog() = DialogResult.OK Then
                    KaricaNomeFileHost = MySaveFile.FileName
                Else
                    Exit Sub
                End If

                ' An empty file name skips the export. Otherwise, for example,
                ' "C:\Keys\HardwareCode" becomes "C:\Keys\HardwareCode.TXT", "C:\Keys\code.txt" is
                ' kept, and any name of four characters or fewer always gets ".TXT".
                If KaricaNomeFileHost <> "" Then
                    OnlyKill(1, KaricaNomeFileHost)
                    If Len(KaricaNomeFileHost) > 4 Then
                        KK = 3
                        If UCase(MyRight(KaricaNomeFileHost, KK)) <> "TXT" Then
                            KaricaNomeFileHost = KaricaNomeFileHost & ".TXT"
                            OnlyKill(1, KaricaNomeFileHost)
                        End If
                    Else
                        KaricaNomeFileHost = KaricaNomeFileHost & ".TXT"
                        OnlyKill(1, KaricaNomeFileHost)
                    End If

                    ' In Binary mode with StringIsFixedLength set to True, FilePut writes the
                    ' characters with no length prefix, so the file holds only the upper-cased key
                    ' with no line terminator; the administrator menu reads it back with
                    ' LineInput.
                    NumeroFile = FileSystem.FreeFile()
                    FileSystem.FileOpen(NumeroFile, KaricaNomeFileHost, OpenMode.Binary, OpenAccess.Write)
                    FileSystem.FilePut(NumeroFile, Val1, -1, True)
                    FileSystem.FileClose(NumeroFile)

                    MsgFormMessage = ProgramGlobalString & " HARDWARE CODE HAS BEEN SAVED!"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)

                    Me.Visible = True
                    VerificaChiusuraForm()
                    Me.Close() 'CODICE PER USCIRE
                    Exit Sub
                Else
                    Me.Visible = True
                    Application.DoEvents()
                End If
        End Select

        ' Reached only by branches that did not exit: clipboard copy, a load that did not end the
        ' program, and a backup with an empty file name.
        ButtonRegister.Focus()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ButtonClick(0)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ButtonClick(1)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ButtonClick(3)
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ButtonClick(5)
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ButtonClick(6)
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ButtonClick(7)
    End Sub

    ''' <summary>
    ''' An unactivated program asks for confirmation first; a ResponseFormMessage of 1 closes the
    ''' form, and any other answer shows it again. An activated program closes directly. Both paths
    ''' call VerificaChiusuraForm, which ends the process if a forced restart is pending.
    ''' </summary>
    Private Sub ManageExit()
        If FlagRegistration = False Then
            Me.Visible = False
            MsgFormMessage = "ARE YOU SURE TO EXIT WITHOUT UPDATING ACTIVATION CODE ?"
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage = 1 Then
                Me.Close() 'CODICE PER USCIRE
            Else
                Me.Visible = True

                VerificaChiusuraForm()
            End If
        Else
            VerificaChiusuraForm()
            Me.Close() 'CODICE PER USCIRE
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ButtonClick(2)
    End Sub

    ''' <summary>
    ''' Builds the activation key from the four boxes and writes it without checking it against the
    ''' installation key; it is checked next time the form loads. Any runtime error jumps to
    ''' EventoFinale, which beeps and ends the process.
    ''' </summary>
    Private Sub ButtonRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRegister.Click
        Dim WW, XX, YY, ZZ As String

        On Error GoTo EventoFinale

        WW = UCase$(TextBox3.Text)
        XX = UCase$(TextBox4.Text)
        YY = UCase$(TextBox5.Text)
        ZZ = UCase$(TextBox6.Text)

        ' For example, "abc", "def", "ghi" and "jkl" become "ABCDEFGHIJKL". The global is assigned
        ' before the blank check, so a rejected entry still replaces ActivationKey in memory.
        ActivationKey = WW & XX & YY & ZZ

        ' Blank or whitespace-only input, or twelve zeros, is rejected and the form stays open.
        If Trim(ActivationKey) = "" Or ActivationKey = "000000000000" Then
            Beep()
            MsgFormMessage = "WARNING:  SOFTWARE CODE IS WRONG."
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            Exit Sub
        End If

        ModKey.WriteACT("")

        MsgFormMessage = ProgramGlobalString _
             & " ACTIVATION FILE HAS BEEN ASSEMBLED." & vbLf _
            & "RESTART PROGRAM TO VERIFY IT"
        ButtonsFormMessage = 1
        ApriFormMessage(1)

        ' End follows Me.Close, so the process stops here and the user must restart the program,
        ' as the message says.
        Me.Close()
        End
        Exit Sub

EventoFinale:
        Beep()
        End

    End Sub

    ''' <summary>
    ''' Deletes the activation file in the setup folder, replaces InstallationKey with a newly
    ''' created key, writes the files again and closes the form; ActivationKey is left as it was.
    ''' </summary>
    Private Sub DeleteCreateExit()
        Dim AA As String

        AA = PathSetupMyProgram & "\" & NomeFileAttivazione
        OnlyKill(1, AA)

        InstallationKey = ModKey.CreateInstallationKey()

        ModKey.WriteACT("")

        Me.Close()

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ButtonClick(0)
    End Sub

    ''' <summary>
    ''' Shows the password form modally and compares EnteredPassword with GG; a mismatch beeps and
    ''' restores the form. A match reveals menu items 2 to 4 and switches the shared colour globals
    ''' to a different scheme, which SettaColoriForm then applies.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Visible = False
        Dim ClockDisplayPassw As New FormPassw
        ClockDisplayPassw.ShowDialog()

        If EnteredPassword <> GG Then
            Beep()
            Me.Visible = True
            Exit Sub
        End If

        Me.Visible = True
        MenuItem2.Visible = True
        MenuItem3.Visible = True
        MenuItem4.Visible = True
        MenuItem2.Enabled = True
        MenuItem3.Enabled = True
        MenuItem4.Enabled = True

        ColoreComuneSfondoForms = RGB(205, 205, 108)
        ColoreSfondoComandi = ColoreComuneSfondoForms
        ColoreCaratteriComandi = RGB(0, 0, 128)
        ColoreSfondoLabels = ColoreComuneSfondoForms
        ColoreCaratteriLabels = ColoreCaratteriComandi

        SettaColoriForm()

    End Sub

    ''' <summary>
    ''' Administrator generator loop: load a hardware-code file, take its first line, build an
    ''' activation key for its first 12 characters, save installation and activation keys as one
    ''' line to a chosen file, then offer to repeat from NewReg. It overwrites this program's own
    ''' InstallationKey and ActivationKey globals, and on success it sets the forced-restart flag.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim WW As Integer
        Dim sdata As String = ""
        Dim KaricaNomeFileHost As String = ""
        Dim InitialPath As String = ""
        Dim LL As String = ""
        Dim MM As String = ""
        Dim NumeroFile As Integer
        Dim OpenHostFile As System.IO.Stream
        Dim LenMyString As Integer

        Me.Visible = False

NewReg:
        MsgFormMessage = "LOAD HARDWARE '.TXT' FILE"
        ButtonsFormMessage = 1
        ApriFormMessage(1)

        Dim MyOpenFile As New OpenFileDialog
        MyOpenFile.InitialDirectory = PathSetupMyProgram
        MyOpenFile.Title = "LOAD " & ProgramGlobalString & " HARDWARE CODE FILE"

        MyOpenFile.Filter = "TXT files (*.TXT)|*.TXT"
        MyOpenFile.FilterIndex = 2
        MyOpenFile.RestoreDirectory = True

        If MyOpenFile.ShowDialog() = DialogResult.OK Then
            OpenHostFile = MyOpenFile.OpenFile()
            If Not (OpenHostFile Is Nothing) Then
                KaricaNomeFileHost = MyOpenFile.FileName
                ' The folder part of the chosen path becomes the start folder for the save dialog;
                ' for "C:\Keys\HardwareCode.TXT", removing the 16-character SafeFileName leaves
                ' "C:\Keys\".
                LenMyString = Len(KaricaNomeFileHost) - Len(MyOpenFile.SafeFileName)
                InitialPath = MyLeft(KaricaNomeFileHost, LenMyString)
                OpenHostFile.Close()
            Else
                Me.Visible = True
                Exit Sub
            End If
        Else
            Me.Visible = True
            Exit Sub
        End If

        If FileExists(KaricaNomeFileHost) = True Then
            NumeroFile = FreeFile()
            FileSystem.FileOpen(NumeroFile, KaricaNomeFileHost, OpenMode.Input)
            InstallationKey = LineInput(NumeroFile)
            FileSystem.FileClose(NumeroFile)

            WW = Len(InstallationKey)
            ' Only lines of exactly 12 or 24 characters are accepted, and only the first 12
            ' characters are used to create the activation key.
            If WW <> 12 And WW <> 24 Then
                MsgFormMessage = ProgramGlobalString & " CODE LENGTH IS INCORRECT!"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Exit Sub
            End If

            MsgFormMessage = "OK: DO YOU WANT TO SAVE ACTIVATION CODE?"
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage = 2 Then
                Exit Sub
            End If

            InstallationKey = MyLeft(InstallationKey, 12)

            ActivationKey = ModKey.CreateActivationKey(InstallationKey)

            LL = UCase$(InstallationKey) & UCase$(ActivationKey)

            'PER SALVATAGGIO
            Dim MySaveFile As New SaveFileDialog
            MySaveFile.InitialDirectory = InitialPath
            MySaveFile.Title = "SAVE " & ProgramGlobalString & " ACTIVATION FILE"

            MySaveFile.Filter = "TXT files (*.TXT)|*.TXT"
            MySaveFile.FilterIndex = 2
            MySaveFile.RestoreDirectory = True
            If MySaveFile.ShowDialog() = DialogResult.OK Then
                MM = MySaveFile.FileName
            Else
                Me.Visible = True
                Exit Sub
            End If

            ' Same extension handling as the other save branches: ".TXT" is appended unless the
            ' name already ends in TXT, and the target is deleted before writing.
            OnlyKill(1, MM)

            If Len(MM) > 4 Then
                WW = 3
                If UCase(MyRight(MM, WW)) <> "TXT" Then
                    MM = MM & ".TXT"
                    OnlyKill(1, MM)
                End If
            Else
                MM = MM & ".TXT"
                OnlyKill(1, MM)
            End If

            LL = UCase$(InstallationKey) & UCase$(ActivationKey)

            'Scrive su HOST
            NumeroFile = FreeFile()
            ' Output mode with PrintLine writes the line followed by a line terminator, unlike the
            ' binary export in ButtonClick case 7.
            FileOpen(NumeroFile, MM, OpenMode.Output)
            PrintLine(NumeroFile, LL)
            FileClose(NumeroFile)

            MsgFormMessage = ProgramGlobalString & " CODES HAVE BEEN SAVED!"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            'Puo' contenere un RESET

            FlagResetForzatoMyProgram = True
        End If

        ' Also reached when the chosen file no longer exists; answering 1 repeats the whole load,
        ' generate and save cycle while the form stays hidden.
        MsgFormMessage = "DO YOU WANT TO REPEAT REGISTRATION?"
        ButtonsFormMessage = 11
        ApriFormMessage(1)
        If ResponseFormMessage = 1 Then GoTo NewReg
        Me.Visible = True
        VerificaChiusuraForm()
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        My.Forms.AutoMorf.FullMenuDisplay()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The colour globals hold OLE colour integers, and ColorTranslator.FromOle turns each one into
    ''' a Color for the form, buttons and labels.
    ''' </summary>
    Private Sub SettaColoriForm()
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)

        ButtonRegister.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button1.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button2.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button3.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button4.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button6.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button7.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button8.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)

        ButtonRegister.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button4.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button6.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button7.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button8.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)

        Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)

        Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)

    End Sub

    ''' <summary>
    ''' Runs on every close of this form, including the Me.Close that comes before each End, and
    ''' resets the shared colours and the main form's colours.
    ''' </summary>
    Private Sub FormRegistration_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ImpostaColoriAttivi(1)
        My.Forms.AutoMorf.SettaColoriFormAutomorf()
    End Sub

    ''' <summary>
    ''' A no-op unless the generator menu has set the forced-restart flag; in that case it hides the
    ''' form, shows the restart message and ends the process, so callers never reach their own
    ''' Me.Close.
    ''' </summary>
    Private Sub VerificaChiusuraForm()
        If FlagResetForzatoMyProgram = True Then
            Me.Visible = False

            'Puo' contenere un RESET
            MsgRestartMyProgramBasic("")

            End
        End If
    End Sub

    ''' <summary>
    ''' Together with MenuItem6 this works as a two-way choice: each clicked item sets
    ''' FlagAdministratorEnabled_2 and checks itself while unchecking the other.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        FlagAdministratorEnabled_2 = False
        MenuItem5.Checked = True
        MenuItem6.Checked = False
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        FlagAdministratorEnabled_2 = True
        MenuItem5.Checked = False
        MenuItem6.Checked = True
    End Sub

    ''' <summary>
    ''' The help lines are justified by MyCommonJustifyHelpText, then joined with CRLF starting from
    ''' index 1, so element 0 of the array is never shown; the text is displayed with
    ''' ButtonsFormMessage 255.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim TimerHelpLabels As String() = AutomorfHelpLabels.ACTIVATION_HELP()
        Dim Carrige As String = vbCrLf
        Dim Counter As Integer

        'COMMON
        MyCommonJustifyHelpText(TimerHelpLabels)

        Me.Visible = False

        MsgFormMessage = ""
        For Counter = 1 To UBound(TimerHelpLabels)
            MsgFormMessage = MsgFormMessage & TimerHelpLabels(Counter) & Carrige
        Next

        ButtonsFormMessage = 255
        ApriFormMessage(1)

        Me.Visible = True

    End Sub

End Class
