Imports System.IO
Imports System.Drawing.Imaging
Imports System.Reflection

''' <summary>
''' Job 10: the area window FormStabilo. Cells framed in its magnified view and confirmed in
''' FormNumeroLinfociti go to the image's .ARE file, from which the reference mean area is read.
''' </summary>
Public Class StabiloTests

    Private Const Diametro As Integer = 16
    Private Shared ReadOnly Marrone As Color = Color.FromArgb(150, 90, 40)
    ' Three discs inside the frame that the tests draw (image 20..120 x 20..180), one outside.
    Private Shared ReadOnly Centri() As Point = {New Point(50, 50), New Point(90, 100), New Point(60, 150), New Point(170, 170)}

    ''' <summary>
    ''' A new user's start on a data drive of its own (the main form's Load routine, its window
    ''' not shown, so that a full start later in this test process still works), then what
    ''' Start &gt; #1 and #2 set: Image analysis folder, antibody CD3, site CT, magnification 40X,
    ''' active, 0.5 micron per pixel.
    ''' </summary>
    Private Shared Sub StartProgram()
        If Directory.Exists(SettingsFolder()) Then Directory.Delete(SettingsFolder(), True)
        Dim Drive As String = Path.Combine(Path.GetTempPath(), "drabemex-drive-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Drive)
        SeedDataDrive(Drive)
        Using Answers As New DialogAnswerer()
            Global.DRABEMEX.My.MyProject.Forms.AutoMorf.AutoMorf_Load(Nothing, EventArgs.Empty)
        End Using
        Automorf1.PathFilesImmagini = Automorf1.PathRadiceDatiMyProgram & "\" & Automorf1.NamePathFilesImmagini
        Directory.CreateDirectory(Automorf1.PathFilesImmagini)
        Automorf1.Antibody(1) = "CD3"
        Automorf1.CellMeanArea(1) = 50
        ReDim Automorf1.GlobalSiteString(4)
        Automorf1.GlobalSiteString(1) = "CT"
        Automorf1.Magnification(1) = "40X"
        Automorf1.FlagCalibrazioneAttiva = 1
        Automorf1.TextIngrandimento = "40X"
        Automorf1.PixelXCal1 = 0.5
        Automorf1.PixelYCal1 = 0.5
    End Sub

    ''' <summary>
    ''' Image 1 of case 1, as FormAutoCount leaves it under the area window: a white picture with
    ''' brown discs, named by the program's scheme, the brown as its layer mask, no A.O.I., the
    ''' region arrays sized. Returns the number of brown pixels of one disc.
    ''' </summary>
    Private Shared Function MakeImage() As Integer
        Dim Nome As String = Automorf1.PathFilesImmagini & "\24-B-000123-CD3-CT-40X.01M.TIF"
        Using Bmp As New Bitmap(200, 200, PixelFormat.Format24bppRgb)
            Using g As Graphics = Graphics.FromImage(Bmp)
                g.Clear(Color.White)
                For Each c In Centri
                    g.FillEllipse(New SolidBrush(Marrone), c.X - Diametro \ 2, c.Y - Diametro \ 2, Diametro, Diametro)
                Next
            End Using
            Bmp.Save(Path.GetFullPath(Nome), ImageFormat.Tiff)
        End Using
        ReDim Automorf1.NomeFileSequenzaDiElaborazione(Automorf1.NumeroMassimoFilesFolder, 99)
        ReDim Automorf1.NomeFileImageDataContatoreAutomatico(Automorf1.NumeroMassimoFilesFolder, 99)
        Automorf1.NumeroCasoInEsame = 1
        Automorf1.NumeroPaginaAttiva = 1
        Automorf1.ContaVideateMisurate = 1
        Automorf1.TitoloCaso = "24-B-000123"
        Automorf1.NomeFileSequenzaDiElaborazione(1, 1) = Nome
        Automorf1.NomeFileImageDataContatoreAutomatico(1, 1) = Automorf1.MyLeft(Nome, Len(Nome) - 3) & Automorf1.Ext1GlobalString
        Automorf1.NomeFileImageData = Automorf1.NomeFileImageDataContatoreAutomatico(1, 1)
        Automorf1.SaveImageData(1)
        Automorf1.FlagAnalysisType = 1
        ReDim Automorf1.RedColoreSelezionato(100), Automorf1.GreenColoreSelezionato(100), Automorf1.BlueColoreSelezionato(100)
        Automorf1.ContaSelezioniColori = 1
        Automorf1.RedColoreSelezionato(1) = Marrone.R
        Automorf1.GreenColoreSelezionato(1) = Marrone.G
        Automorf1.BlueColoreSelezionato(1) = Marrone.B
        Automorf1.SaveImageData(1)
        ReDim Automorf1.ArrayMaskAOIGlobal(200, 200)
        Automorf1.DimXMatriceImSoglia = 200
        Automorf1.DimYMatriceImSoglia = 200
        Automorf1.RidimensionaArraysContaRegioni()
        Using Bmp As New Bitmap(Path.GetFullPath(Nome))
            Dim n As Integer = 0
            For x = 0 To 69
                For y = 0 To 69
                    If Bmp.GetPixel(x, y).ToArgb() = Marrone.ToArgb() Then n += 1
                Next
            Next
            Return n
        End Using
    End Function

    Private Shared Sub Mouse(ByVal c As Control, ByVal Evento As String, ByVal Tasto As MouseButtons, ByVal X As Integer, ByVal Y As Integer)
        GetType(Control).GetMethod("OnMouse" & Evento, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {New MouseEventArgs(Tasto, 1, X, Y, 0)})
    End Sub

    ''' <summary>
    ''' Opens the area window as FormAutoCount's Area window button does. Once it is shown, the
    ''' user opens the magnified view (right click), frames the three discs, answers
    ''' FormNumeroLinfociti with Answer, closes the view and goes back to the masks window.
    ''' Returns what the modal windows said: the area window's, then FormNumeroLinfociti's.
    ''' </summary>
    Private Shared Function FrameThreeCells(ByVal Answer As Action(Of Form)) As List(Of String)
        Return AreaWindow(Sub(Area)
                              Mouse(Area.ImmagineFormStabilo, "Down", MouseButtons.Right, 100, 100)
                              ' The view shows 200 x 200 image pixels at 400 x 400: frame 20..120, 20..180.
                              Mouse(Area.IngrandimentoBase, "Down", MouseButtons.Left, 40, 40)
                              Mouse(Area.IngrandimentoBase, "Move", MouseButtons.Left, 240, 360)
                              Mouse(Area.IngrandimentoBase, "Up", MouseButtons.Left, 240, 360)
                              Area.ButtonCloseWindow.PerformClick()
                          End Sub, Answer)
    End Function

    ''' <summary>
    ''' Opens the area window as FormAutoCount's Area window button does, takes the user's Steps
    ''' once it is shown, then goes back to the masks window. Returns what the modal windows said.
    ''' </summary>
    Private Shared Function AreaWindow(ByVal Steps As Action(Of FormStabilo), ByVal Answer As Action(Of Form)) As List(Of String)
        Automorf1.NumeroPaginaAttivaGlob = Automorf1.NumeroPaginaAttiva
        Automorf1.FlagStabiloIsCalledByAutomorf = True
        Automorf1.FlagAnalysisType = 1
        Automorf1.FormAttivo = 3
        Dim Area As New FormStabilo
        AddHandler Area.Shown,
            Sub() Area.BeginInvoke(New MethodInvoker(
                Sub()
                    Steps(Area)
                    Area.Button6.PerformClick()
                End Sub))
        Using Answers As New DialogAnswerer(Sub(f)
                                            End Sub, Answer)
            Area.ShowDialog()
            Return Answers.Seen
        End Using
    End Function

    ''' <summary>
    ''' Earlier measures saved in the .ARE file: the disc outside the frame (one cell), then, with
    ''' Frame, the frame of the three discs.
    ''' </summary>
    Private Shared Sub EarlierMeasures(ByVal PixelDisco As Integer, ByVal Frame As Boolean)
        Dim n As Integer = If(Frame, 2, 1)
        Automorf1.NomeFileAreaLinfocitaria = FileAree()
        ReDim Automorf1.ArrayNumeroLinfocitiRettangoloGlob(n), Automorf1.ArrayCentroideXGlob(n), Automorf1.ArrayCentroideYGlob(n), Automorf1.TotalAreaGlob(n)
        ReDim Automorf1.ArrayX1Glob(n), Automorf1.ArrayY1Glob(n), Automorf1.ArrayX2Glob(n), Automorf1.ArrayY2Glob(n)
        Automorf1.NumeroRettangoliMisuratiGlob = n
        Automorf1.ArrayNumeroLinfocitiRettangoloGlob(1) = 1
        Automorf1.ArrayX1Glob(1) = 155 : Automorf1.ArrayY1Glob(1) = 155
        Automorf1.ArrayX2Glob(1) = 185 : Automorf1.ArrayY2Glob(1) = 185
        Automorf1.TotalAreaGlob(1) = PixelDisco * 0.25
        If Frame Then
            Automorf1.ArrayNumeroLinfocitiRettangoloGlob(2) = 3
            Automorf1.ArrayX1Glob(2) = 20 : Automorf1.ArrayY1Glob(2) = 20
            Automorf1.ArrayX2Glob(2) = 120 : Automorf1.ArrayY2Glob(2) = 180
            Automorf1.TotalAreaGlob(2) = 3 * PixelDisco * 0.25
        End If
        Automorf1.OttieniTotaliRettangoliVideataAttiva()
        Automorf1.SalvaFileAreeLinfocitarie(1)
    End Sub

    Private Shared Function FileAree() As String
        Return Automorf1.PathFilesImmagini & "\24-B-000123-CD3-CT-40X.01M." & Automorf1.Ext2GlobalString
    End Function

    <Fact>
    Public Sub FramedCellsGoToTheAreFileWithTheirMeanArea()
        StartProgram()
        Dim PixelDisco As Integer = MakeImage()

        Dim Seen As List(Of String) = FrameThreeCells(Click("OK"))
        Assert.Equal(2, Seen.Count)
        Assert.Contains("automatic count = 3", Seen(1))

        ' What the reference area reads, and the entry itself.
        Dim n As Integer
        Dim Totale As Double
        Automorf1.LeggiFileAreeLinfocitarie(FileAree(), n, Totale)
        Assert.Equal(3, n)
        Assert.Equal(PixelDisco * 0.25, Totale / n, 3)
        Automorf1.NomeFileAreaLinfocitaria = FileAree()
        Automorf1.CaricaFileAreeLinfocitarie(1)
        Assert.Equal(1, Automorf1.NumeroRettangoliMisuratiGlob)
        Assert.Equal(3, Automorf1.ArrayNumeroLinfocitiRettangoloGlob(1))
        Assert.Equal({20, 20, 120, 180}, {Automorf1.ArrayX1Glob(1), Automorf1.ArrayY1Glob(1), Automorf1.ArrayX2Glob(1), Automorf1.ArrayY2Glob(1)})
    End Sub

    <Fact>
    Public Sub CancelInFormNumeroLinfocitiLeavesTheAreFileAsItWas()
        StartProgram()
        Dim PixelDisco As Integer = MakeImage()
        ' An earlier measure: the disc outside the frame, one cell.
        EarlierMeasures(PixelDisco, False)
        Dim Prima() As Byte = File.ReadAllBytes(FileAree())

        Dim Seen As List(Of String) = FrameThreeCells(Click("Cancel"))
        Assert.Equal(2, Seen.Count)
        Assert.Equal(Prima, File.ReadAllBytes(FileAree()))
    End Sub

    ''' <summary>
    ''' Two measures, the disc outside the frame (one cell) and the frame (three cells); a click on
    ''' the first in the area window and YES erase it. The .ARE file, as the erase leaves it,
    ''' keeps the totals of the frame alone.
    ''' </summary>
    <Fact>
    Public Sub ErasingAMeasureSavesTheTotalsOfTheOthers()
        StartProgram()
        Dim PixelDisco As Integer = MakeImage()
        EarlierMeasures(PixelDisco, True)
        Dim Seen As List(Of String) = AreaWindow(Sub(Area)
                                                     Mouse(Area.ImmagineFormStabilo, "Down", MouseButtons.Left, 170, 170)
                                                     File.Copy(FileAree(), FileAree() & ".erased")
                                                 End Sub, Click("YES"))
        Assert.Contains("ERASE SELECTED RECTANGLE", Seen(1))

        Automorf1.NomeFileAreaLinfocitaria = FileAree() & ".erased"
        Automorf1.CaricaFileAreeLinfocitarie(1)
        Assert.Equal(1, Automorf1.NumeroRettangoliMisuratiGlob)
        Assert.Equal(3, Automorf1.NumeroLinfocitiMisuratiVideataAttiva)
        Assert.Equal(3 * PixelDisco * 0.25, Automorf1.AreaLinfocitariaTotaleVideataAttiva, 3)
    End Sub

End Class
