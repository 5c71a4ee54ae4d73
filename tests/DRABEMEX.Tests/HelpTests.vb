Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Jobs 15 and 16: a Help menu page, Help > Copy help to Windows clipboard, FormRegistration
''' refusing a wrong activation key and FormPassw's empty entry. No key is made here.
''' </summary>
Public Class HelpTests

    Public Sub New()
        Cursor.Position = New Point(0, 0)
        Application.DoEvents()
    End Sub

    ''' <summary>The help windows justify their lines with extra spaces: compare with single ones.</summary>
    Private Shared Function OneSpace(ByVal Text As String) As String
        Return Regex.Replace(Text, "\s+", " ")
    End Function

    ''' <summary>
    ''' The main form as the user sees it. The help items hide and show it again, and the first show
    ''' runs the start, so a data drive is seeded first as the first start's drive prompt would.
    ''' </summary>
    Private Shared Function StartedMain() As AutoMorf
        Dim Main As AutoMorf = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        If Not Main.Visible Then
            SeedDataDrive(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "drabemex-drive-" & Guid.NewGuid().ToString("N"))).FullName)
            Using Answers As New DialogAnswerer()
                Main.Show()
                Application.DoEvents()
            End Using
        End If
        Return Main
    End Function

    <Fact>
    Public Sub HelpPageShowsItsText()
        Dim Main As AutoMorf = StartedMain()
        Using Answers As New DialogAnswerer(Click("OK"))
            Main.MenuItem280.PerformClick()
            Assert.Contains(Answers.Seen, Function(s) OneSpace(s).Contains("DRABEMEX works by analyzing the graphics files captured by your system."))
        End Using
        Assert.True(Main.Visible)
    End Sub

    ''' <summary>The activation section is left out while the activation check is skipped.</summary>
    <Fact>
    Public Sub CopyHelpPutsEveryPageOnTheClipboard()
        Dim Main As AutoMorf = StartedMain()
        Automorf1.FlagJumpCheckActivation = True
        Using Answers As New DialogAnswerer()
            Main.MenuItem190.PerformClick()
        End Using
        Dim Text As String = Clipboard.GetText()
        Assert.StartsWith("PRELIMINARY TEST OF GRAPHICS FILES" & vbCrLf & "DRABEMEX works by analyzing", Text)
        For Each Title In {"FIRST STEPS", "IMAGE CAPTURE: CAPTURE WIZARD", "A.O.I.", "LEGAL STATEMENT"}
            Assert.Contains(vbCrLf & vbCrLf & Title & vbCrLf, Text)
        Next
        Assert.DoesNotContain("ENABLE ANALYSIS", Text)
    End Sub

    ''' <summary>
    ''' After the start, a new installation key and an empty activation key in a new settings folder,
    ''' as a first start stores them.
    ''' </summary>
    Private Shared Function NewActivationFile() As String
        StartedMain()
        NewUserFolders()
        Automorf1.InstallationKey = ModKey.CreateInstallationKey()
        Automorf1.ActivationKey = ""
        ModKey.WriteACT("")
        Dim FileName As String = Automorf1.PathSetupMyProgram & "\" & Automorf1.NomeFileAttivazione
        ModKey.LoadACT(FileName)
        Automorf1.FlagRegistration = False
        Return FileName
    End Function

    ''' <summary>
    ''' The code of zeros that a new activation file holds activates no installation: the code
    ''' drawn from an installation key always keeps its own digits and letters.
    ''' </summary>
    <Fact>
    Public Sub ZeroActivationCodeActivatesNoInstallation()
        Automorf1.GA = "DRABEMEX" ' as the main window's Load sets it
        Dim Caso As New Random(1)
        For i = 1 To 500
            Dim Chiave As String = New String(Enumerable.Range(1, 12).Select(Function(c) "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"(Caso.Next(36))).ToArray())
            Assert.False(ModKey.CheckActivationKey(Chiave, New String("0"c, 12)), Chiave)
        Next
    End Sub

    <Fact>
    Public Sub RegistrationRefusesAWrongActivationKey()
        Dim FileName As String = NewActivationFile()
        Dim Stored As String = File.ReadAllText(FileName)
        Dim Reg As New FormRegistration
        Using Answers As New DialogAnswerer(Sub(f)
                                                Reg.TextBox3.Text = "ABC" : Reg.TextBox4.Text = "DEF"
                                                Reg.TextBox5.Text = "GHI" : Reg.TextBox6.Text = "JKL"
                                                Reg.BeginInvoke(Sub() Reg.Button2.PerformClick())
                                            End Sub, Click("YES"), Click("OK"))
            Reg.ShowDialog()
            Assert.Contains(Answers.Seen, Function(s) s.Contains("ERROR:  ACTIVATION CODE IS INVALID!"))
        End Using
        ' ACTIVATE with no code is refused before anything is written.
        Reg = New FormRegistration
        Using Answers As New DialogAnswerer(Sub(f) Reg.BeginInvoke(Sub()
                                                                       Reg.ButtonRegister.PerformClick()
                                                                       Reg.Close()
                                                                   End Sub), Click("OK"))
            Reg.ShowDialog()
            Assert.Contains(Answers.Seen, Function(s) s.Contains("WARNING:  SOFTWARE CODE IS WRONG."))
        End Using
        Assert.Equal(New String("0"c, 12), Automorf1.ActivationKey)
        Assert.Equal(Stored, File.ReadAllText(FileName))
        Assert.False(Automorf1.FlagRegistration)
    End Sub

    ''' <summary>Setup > Enable analysis in the start that first writes the activation file.</summary>
    <Fact>
    Public Sub EnableAnalysisOpensInTheStartThatWritesTheActivationFile()
        Global.DRABEMEX.My.MyProject.Forms.AutoMorf.Close()
        Global.DRABEMEX.My.MyProject.Forms.AutoMorf.Dispose()
        File.Delete(Path.Combine(SettingsFolder(), "DRABEMEX_ActivationCodes.txt"))
        Dim Main As AutoMorf = StartedMain()
        Using Answers As New DialogAnswerer()
            Main.MenuItem167.PerformClick()
            Assert.Contains(Answers.Seen, Function(s) s.Contains(" activation | Enter software code:"))
        End Using
        Assert.False(Automorf1.FlagRegistration)
    End Sub

    ''' <summary>
    ''' The administrator item asks for the password in FormPassw: OK on an empty entry and Cancel
    ''' both give an empty EnteredPassword, and the administrator items stay hidden.
    ''' </summary>
    <Fact>
    Public Sub EmptyOrCancelledPasswordGivesEmptyEnteredPassword()
        NewActivationFile()
        Dim Reg As New FormRegistration
        For Each Answer In {Type("", "OK"), Type("typed", "Cancel")}
            Automorf1.EnteredPassword = "stale"
            Using Answers As New DialogAnswerer(Answer)
                Reg.MenuItem8.PerformClick()
                Assert.Contains(Answers.Seen, Function(s) s.Contains("Enter password:"))
            End Using
            Assert.Equal("", Automorf1.EnteredPassword)
            Assert.False(Reg.MenuItem3.Visible)
        Next
        Reg.Close()
    End Sub

End Class
