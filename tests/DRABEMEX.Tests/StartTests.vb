Imports System.IO

''' <summary>Job 1: the start writes the settings folder, and a second start reads it back.</summary>
Public Class StartTests

    Private Shared Function StartProgram(ByVal Answers As DialogAnswerer) As Form
        Dim Main As Form = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        ' Show runs the window's Load, and DoEvents lets the messages it queues be handled before
        ' the caller checks the result.
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    <Fact>
    Public Sub FirstStartCreatesSettingsAndSecondStartReadsThemBack()
        ' A visible earlier window is closed and disposed so that My.Forms builds a new one and
        ' its start runs again.
        Dim Earlier As Form = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        If Earlier.Visible Then
            Earlier.Close()
            Earlier.Dispose()
        End If
        If Directory.Exists(SettingsFolder()) Then Directory.Delete(SettingsFolder(), True)
        Dim Drive As String = Path.Combine(Path.GetTempPath(), "drabemex-drive-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Drive)
        SeedDataDrive(Drive)

        Dim Main As Form
        Using Answers As New DialogAnswerer()
            Main = StartProgram(Answers)
            ' A new user's start shows the initialization prompt.
            Assert.Contains(Answers.Seen, Function(s) s.Contains("YOU NEED TO INITIALIZE"))
        End Using
        ' "Onco-Immuno-Quantifier (DRABEMEX)" has 33 characters; Substring throws if the title is
        ' shorter.
        Assert.Equal("Onco-Immuno-Quantifier (DRABEMEX)", Main.Text.Substring(0, 33))
        For Each Name In {"DRABEMEXStartup.log", "DRABEMEX_LocalSettings.dat", "DRABEMEX_ActivationCodes.txt", "DRABEMEX_Labels.dat", "DRABEMEX_Files.dat", "DRABEMEX_Paths.dat", "DRABEMEX_Setup.dat"}
            Assert.True(File.Exists(Path.Combine(SettingsFolder(), Name)), Name)
        Next
        Assert.Contains("STEP 18", File.ReadAllText(Path.Combine(SettingsFolder(), "DRABEMEXStartup.log")))
        Assert.True(Directory.Exists(Path.Combine(Drive, "DRABEMEX")))

        Main.Close()
        Main.Dispose()
        Using Answers As New DialogAnswerer()
            Main = StartProgram(Answers)
            ' With the settings written by the first start, the second start opens no modal window
            ' at all.
            Assert.Empty(Answers.Seen)
        End Using
        Assert.True(Main.Visible)
    End Sub

End Class
