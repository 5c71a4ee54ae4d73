Imports System.Reflection

''' <summary>
''' Job 9, areas of interest in the counting window: the window that draws them (FormAOI, opened
''' by a double click on the image in manual mode) keeps the image's manual colour masks.
''' </summary>
Public Class AoiTests

    ''' <summary>
    ''' Analysis > Visual analysis of a made case; once its count has ended, Switch to Manual Mode,
    ''' a colour mask and three AOIs (the second and third clearing) as the window stores them, a
    ''' double click on the image, AOI 2 deleted and Exit in FormAOI, AOI 1 deleted by the counting
    ''' window's own delete, then File > Exit. The image's .LMA must still hold the mask, and each
    ''' delete keeps the one clearing AOI left under its new number.
    ''' </summary>
    <Fact>
    Public Sub AoiWindowKeepsTheMasksAndTheClearingAoisOfTheImage()
        AnalysisTests.NuovoUtenteCalibrato()
        AnalysisTests.ImmagineFatta("24-B-000001", "CD3", "A", 1, 3)
        Automorf1.TipoSelezioneFormProc = 13
        Dim Analisi As New FormProc()
        Analisi.Show()
        Application.DoEvents()
        Analisi.ListView1.Items(0).Checked = True
        Dim Maschere As Integer = -1
        Dim Azzeranti As New List(Of Integer)
        Dim Cancellate As Integer = 0
        Dim Conta As Action(Of FormAutoCount) =
            Sub(Finestra)
                Finestra.ButtonSwitchAutoManual.PerformClick()
                Automorf1.ContaSelezioniColori = 1
                Automorf1.RedColoreSelezionato(1) = 160 : Automorf1.GreenColoreSelezionato(1) = 120 : Automorf1.BlueColoreSelezionato(1) = 95
                Automorf1.ContaAOI = 3 : Automorf1.NumeroAOIAzzeranti = 2 : Automorf1.PosizioneAOIAzzerante(1) = 2 : Automorf1.PosizioneAOIAzzerante(2) = 3
                For a = 1 To 3
                    Automorf1.NumeroPuntiAOI(a) = 3
                    Automorf1.MemoXAOI(a, 1) = 80 * a : Automorf1.MemoYAOI(a, 1) = 20
                    Automorf1.MemoXAOI(a, 2) = 80 * a + 60 : Automorf1.MemoYAOI(a, 2) = 20
                    Automorf1.MemoXAOI(a, 3) = 80 * a : Automorf1.MemoYAOI(a, 3) = 180
                Next
                Automorf1.FlagJumpLetturaParteInizialeFile = True
                Automorf1.SaveImageData(0)
                Automorf1.FlagJumpLetturaParteInizialeFile = False
                Automorf1.SaveImageData(1)
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Finestra.ImmagineFormAutoCount, {EventArgs.Empty})
                Azzeranti.AddRange({Automorf1.NumeroAOIAzzeranti, Automorf1.PosizioneAOIAzzerante(1)})
                Finestra.Button9.PerformClick()
                Azzeranti.AddRange({Automorf1.NumeroAOIAzzeranti, Automorf1.PosizioneAOIAzzerante(1)})
                Automorf1.ContaSelezioniColori = 0
                Automorf1.LoadImageData(1)
                Maschere = Automorf1.ContaSelezioniColori
                Finestra.MenuItem1.PerformClick()
            End Sub
        Dim Risposta As Action(Of Form) = Sub(f)
                                              If TypeOf f Is FormAutoCount Then
                                                  WhenFree(f, Sub() Conta(DirectCast(f, FormAutoCount)))
                                              ElseIf TypeOf f Is FormAOI Then
                                                  WhenFree(f, Sub()
                                                                  DirectCast(f, FormAOI).Button9.PerformClick()
                                                                  Click("Exit")(f)
                                                              End Sub)
                                              ElseIf Texts(f).Contains("A.O.I. to delete") Then
                                                  Cancellate += 1
                                                  Type(If(Cancellate = 1, "2", "1"))(f)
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
        Assert.Equal({1, 2, 1, 1}, Azzeranti)
    End Sub

    ''' <summary>
    ''' An image wider, in proportion, than the free area of FormAOI and larger than it both ways
    ''' is shown whole beside the button column.
    ''' </summary>
    <Fact>
    Public Sub AoiWindowFitsAWideImageBesideItsButtons()
        AnalysisTests.NuovoUtenteCalibrato()
        Automorf1.NomeImmagineContatoreAutomatico = IO.Path.Combine(Automorf1.PathFilesImmagini, "LARGA.BMP")
        Using Larga As New Bitmap(4000, 1200)
            Larga.Save(Automorf1.NomeImmagineContatoreAutomatico, Imaging.ImageFormat.Bmp)
        End Using
        Automorf1.ContaAOI = 0
        Dim Immagine, Pulsanti As Rectangle
        Using New DialogAnswerer(Click("Exit"))
            Dim Finestra As New FormAOI()
            ' As its Load has laid the window out.
            AddHandler Finestra.Load, Sub()
                                          Immagine = Finestra.ImmagineAOI.Bounds
                                          Pulsanti = Finestra.GroupBoxAOI.Bounds
                                      End Sub
            Finestra.ShowDialog()
            Finestra.Dispose()
        End Using
        Assert.True(Immagine.Right <= Pulsanti.Left, Immagine.ToString() & " " & Pulsanti.ToString())
        Assert.Equal(4000 / 1200, Immagine.Width / Immagine.Height, 1)
    End Sub

End Class
