Imports System.Reflection

''' <summary>
''' Job 9, areas of interest in the counting window: the window that draws them (FormAOI, opened
''' by a double click on the image in manual mode) keeps the image's manual colour masks.
''' </summary>
Public Class AoiTests

    ''' <summary>
    ''' Analysis > Visual analysis of a made case; once its count has ended, Switch to Manual Mode,
    ''' a colour mask as the magnifier stores it, a double click on the image and Exit in FormAOI,
    ''' then File > Exit. The image's .LMA must still hold the mask.
    ''' </summary>
    <Fact>
    Public Sub AoiWindowKeepsTheManualMasksOfTheImage()
        AnalysisTests.NuovoUtenteCalibrato()
        AnalysisTests.ImmagineFatta("24-B-000001", "CD3", "A", 1, 3)
        Automorf1.TipoSelezioneFormProc = 13
        Dim Analisi As New FormProc()
        Analisi.Show()
        Application.DoEvents()
        Analisi.ListView1.Items(0).Checked = True
        Dim Maschere As Integer = -1
        Dim Conta As Action(Of FormAutoCount) =
            Sub(Finestra)
                Finestra.ButtonSwitchAutoManual.PerformClick()
                Automorf1.ContaSelezioniColori = 1
                Automorf1.RedColoreSelezionato(1) = 160 : Automorf1.GreenColoreSelezionato(1) = 120 : Automorf1.BlueColoreSelezionato(1) = 95
                Automorf1.SaveImageData(1)
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Finestra.ImmagineFormAutoCount, {EventArgs.Empty})
                Automorf1.ContaSelezioniColori = 0
                Automorf1.LoadImageData(1)
                Maschere = Automorf1.ContaSelezioniColori
                Finestra.MenuItem1.PerformClick()
            End Sub
        Dim Risposta As Action(Of Form) = Sub(f)
                                              If TypeOf f Is FormAutoCount Then
                                                  WhenFree(f, Sub() Conta(DirectCast(f, FormAutoCount)))
                                              ElseIf TypeOf f Is FormAOI Then
                                                  Click("Exit")(f)
                                              ElseIf Texts(f).Contains("DO YOU WANT TO EXIT?") Then
                                                  Click("YES")(f)
                                              Else
                                                  f.Close()
                                              End If
                                          End Sub
        Using New DialogAnswerer(Enumerable.Repeat(Risposta, 10).ToArray())
            Analisi.TastoOK.PerformClick()
        End Using
        Analisi.Close()
        Assert.Equal(1, Maschere)
    End Sub

End Class
