Imports System.Reflection

''' <summary>
''' Under Mono a modal window that disposes itself before it closes leaves its caller disabled
''' or its loop waiting, and a cursor message for a closed window must not end the program.
''' </summary>
Public Class WindowTests

    ''' <summary>
    ''' Analysis > Visual analysis of a made case, File > Exit > YES of the counting window: the
    ''' main window comes back enabled; Analysis again and Cancel return to it as well.
    ''' </summary>
    <Fact>
    Public Sub VisualAnalysisExitAndCancelGiveTheMainWindowBack()
        AnalysisTests.NuovoUtenteCalibrato()
        AnalysisTests.ImmagineFatta("24-B-000001", "CD3", "A", 1, 3)
        Dim Main As AutoMorf = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        Dim Risposta As Action(Of Form) = Sub(f)
                                              If TypeOf f Is FormProc Then
                                                  WhenFree(f, Sub()
                                                                  DirectCast(f, FormProc).ListView1.Items(0).Checked = True
                                                                  DirectCast(f, FormProc).TastoOK.PerformClick()
                                                              End Sub)
                                              ElseIf TypeOf f Is FormAutoCount Then
                                                  WhenFree(f, Sub() DirectCast(f, FormAutoCount).MenuItem1.PerformClick())
                                              Else
                                                  Click("YES")(f)
                                              End If
                                          End Sub
        Using New DialogAnswerer(Risposta, Risposta, Risposta)
            Main.MenuItem231.PerformClick()
        End Using
        Assert.True(Main.Visible And Main.Enabled)
        Using New DialogAnswerer(Sub(f) WhenFree(f, Sub() DirectCast(f, FormProc).TastoCan.PerformClick()))
            Main.MenuItem231.PerformClick()
        End Using
        Assert.True(Main.Visible And Main.Enabled)
    End Sub

    ''' <summary>
    ''' The capture wizard's History, then EXIT: the wizard answers again and closes (a wizard
    ''' left disabled refuses to close, and is hidden so that the test ends).
    ''' </summary>
    <Fact>
    Public Sub HistoryExitGivesTheWizardBack()
        AnalysisTests.NuovoUtenteCalibrato()
        Automorf1.HistoryNumeroFilesRinominati = 1
        Automorf1.HistoryNomeFile = {"", "24-B-000001"} : Automorf1.HistoryAb = {"", "CD3"} : Automorf1.HistorySite = {"", "A"}
        Automorf1.HistoryMagnification = {"", "20X"} : Automorf1.HistoryNumber = {"", "01"}
        Dim Wizard As New FormWizard1
        Dim Abilitato As Boolean = False
        Using New DialogAnswerer(Sub(f) f.BeginInvoke(Sub()
                                                           Wizard.ButtonHistory.PerformClick()
                                                           Abilitato = Wizard.Visible And Wizard.Enabled
                                                           If Abilitato Then Wizard.Close() Else Wizard.Hide()
                                                       End Sub), Click("EXIT"))
            Wizard.ShowDialog()
        End Using
        Assert.True(Abilitato)
    End Sub

    ''' <summary>
    ''' A cursor set, in a window's message, for a window that no longer exists: Mono's X11 driver
    ''' throws in XplatUIX11.SetCursor, and the program does not exit (that would close the main
    ''' window, which is kept open here).
    ''' </summary>
    <Fact>
    Public Sub CursorOfAClosedWindowDoesNotEndTheProgram()
        AnalysisTests.NuovoUtenteCalibrato()
        Dim Main As AutoMorf = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        Dim SetCursor As MethodInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("SetCursor", BindingFlags.Static Or BindingFlags.NonPublic)
        Dim Lanciata, Uscita As Boolean
        Dim Dipinta As PaintEventHandler = Sub(o, e)
                                               If Lanciata Then Exit Sub
                                               Lanciata = True
                                               DirectCast([Delegate].CreateDelegate(GetType(Action(Of IntPtr, IntPtr)), SetCursor), Action(Of IntPtr, IntPtr))(New IntPtr(&H7FFFFFF), Cursors.Hand.Handle)
                                           End Sub
        AddHandler Main.Paint, Dipinta
        Main.Invalidate()
        Dim Tieni As FormClosingEventHandler = Sub(o, e)
                                                   Uscita = True
                                                   e.Cancel = True
                                               End Sub
        AddHandler Main.FormClosing, Tieni
        DoEventsForASecond()
        RemoveHandler Main.FormClosing, Tieni
        RemoveHandler Main.Paint, Dipinta
        Assert.True(Lanciata)
        Assert.False(Uscita)
    End Sub

End Class
