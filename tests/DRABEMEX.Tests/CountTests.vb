Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Jobs 8 and 9: File > Test of graphics files counts the chromogen-positive cells of an image in
''' the counting window, and the rules the count rests on.
''' </summary>
Public Class CountTests
    Implements IDisposable

    Private Shared ReadOnly Fondo As Color = Color.FromArgb(236, 232, 226)
    Private Shared ReadOnly Marrone As Color = Color.FromArgb(110, 62, 32)
    Private StartedHere As Boolean
    ''' <summary>Size of the image the counting window counted in the last test of a file.</summary>
    Private Contata As Size

    ''' <summary>
    ''' The main window started as a user starts it (a data drive answered, the first start's
    ''' message closed), unless a previous test left it open.
    ''' </summary>
    Private Function MainForm() As Form
        Dim Main As Form = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        If Not Main.Visible Then
            If Directory.Exists(SettingsFolder()) Then Directory.Delete(SettingsFolder(), True)
            SeedDataDrive(Path.Combine(NewUserFolders(), "Drive"))
            Using New DialogAnswerer()
                Main.Show()
                Application.DoEvents()
            End Using
            StartedHere = True
        End If
        Return Main
    End Function

    ''' <summary>
    ''' Closes a main window this test started, so the next start is a new one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If StartedHere Then
            Global.DRABEMEX.My.MyProject.Forms.AutoMorf.Close()
            ' Mono still delivers the messages queued for the closed window (they raise
            ' ObjectDisposedException); they are let through here.
            DoEventsForASecond()
        End If
    End Sub

    ''' <summary>
    ''' A light picture with brown discs of radius R at the given centres, saved as a 24-bit BMP;
    ''' returns its path and the pixel area of one disc.
    ''' </summary>
    Private Shared Function DiscImage(ByVal W As Integer, ByVal H As Integer, ByVal R As Integer, ByVal Centres As Point(), ByRef AreaDisco As Double) As String
        Dim Bmp As New Bitmap(W, H, PixelFormat.Format24bppRgb)
        Using g As Graphics = Graphics.FromImage(Bmp), b As New SolidBrush(Marrone)
            g.Clear(Fondo)
            For Each c In Centres
                g.FillEllipse(b, c.X - R, c.Y - R, 2 * R, 2 * R)
            Next
        End Using
        Dim Bruni As Integer = 0
        For x = 0 To W - 1
            For y = 0 To H - 1
                If Bmp.GetPixel(x, y).ToArgb() = Marrone.ToArgb() Then Bruni += 1
            Next
        Next
        AreaDisco = Bruni / Centres.Length
        Dim FilePath As String = Path.Combine(Path.GetTempPath(), "drabemex-tests", "discs" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".bmp")
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
        Bmp.Save(FilePath, ImageFormat.Bmp)
        Bmp.Dispose()
        Return FilePath
    End Function

    Private Shared Function Griglia(ByVal W As Integer, ByVal H As Integer, ByVal Colonne As Integer, ByVal Righe As Integer) As Point()
        Dim Centres As New List(Of Point)
        For i = 1 To Righe
            For j = 1 To Colonne
                Centres.Add(New Point(j * W \ (Colonne + 1), i * H \ (Righe + 1)))
            Next
        Next
        Return Centres.ToArray()
    End Function

    ''' <summary>Picks the file in the program's open dialog.</summary>
    Private Shared Function ChooseFile(ByVal FilePath As String) As Action(Of Form)
        Return Sub(f)
                   FindAll(Of ComboBox)(f).First(Function(c) c.Visible AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = FilePath
                   FindAll(Of Button)(f).First(Function(b) b.Visible AndAlso b.Text.Replace("&", "").StartsWith("Open")).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Runs File > Test of graphics files on the image: the counting window's title is kept, then
    ''' its File > Exit is answered YES and the question to go on with the test NO (or YES, and
    ''' the next file dialog cancelled). Returns the window's title; Contata is the size of the
    ''' image the window counted.
    ''' </summary>
    Private Function TestOfGraphicsFile(ByVal FilePath As String, Optional ByVal GoOnThenCancel As Boolean = False) As String
        Dim Titolo As String = ""
        Dim Main = MainForm()
        ' The window is shown before its count ends; the count is read once the title has it.
        Dim Conta As Action(Of Form) = Sub(f)
                                           Dim Attesa As New Timer With {.Interval = 200}
                                           AddHandler Attesa.Tick, Sub()
                                                                       If Not f.Text.Contains("Percentage of positive pixels") Then Exit Sub
                                                                       Attesa.Dispose()
                                                                       Titolo = f.Text
                                                                       Contata = Automorf1.OriginalBitmap.Size
                                                                       DirectCast(f, FormAutoCount).MenuItem1.PerformClick()
                                                                   End Sub
                                           Attesa.Start()
                                       End Sub
        Dim Seguito As Action(Of Form)() = If(GoOnThenCancel, {Click("YES"), Click("Cancel")}, {Click("NO")})
        Using Answers As New DialogAnswerer({ChooseFile(FilePath), Conta, Click("YES")}.Concat(Seguito).ToArray())
            DirectCast(Main, AutoMorf).MenuItem52.PerformClick()
            Assert.Contains(Answers.Seen, Function(s) s.Contains("DO YOU WANT TO CONTINUE WITH THE TEST?"))
        End Using
        Return Titolo
    End Function

    ''' <summary>Positive pixels found, from the percentage the window shows in its title.</summary>
    Private Shared Function PixelPositivi(ByVal Titolo As String, ByVal PixelContati As Double) As Double
        Dim m = Regex.Match(Titolo, "Percentage of positive pixels = *([0-9.]+) %")
        Assert.True(m.Success, Titolo)
        Return Double.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture) * PixelContati / 100
    End Function

    ''' <summary>
    ''' The user goes on with the test and cancels the next file dialog: the file type and the
    ''' magnification flag that the test changed are put back.
    ''' </summary>
    <Fact>
    Public Sub TestOfGraphicsFileCountsTheBrownDiscs()
        Dim AreaDisco As Double
        Dim Dischi = Griglia(640, 480, 4, 3)
        Dim FilePath = DiscImage(640, 480, 12, Dischi, AreaDisco)
        MainForm()
        Automorf1.ActiveFileExt = "TIF" : Automorf1.FlagIngrandimentoMinoreDiDieci = False
        Dim Titolo = TestOfGraphicsFile(FilePath, GoOnThenCancel:=True)
        Assert.Equal(New Size(640, 480), Contata)
        Assert.Equal(Dischi.Length, CInt(Math.Round(PixelPositivi(Titolo, 640 * 480) / AreaDisco)))
        Assert.Contains(Path.GetFileName(FilePath) & " -  Positive pixels = ", Automorf1.ArrayHistoryImageFile(Automorf1.ContaPassaggiTestImageFile))
        Assert.Equal("TIF", Automorf1.ActiveFileExt)
        Assert.False(Automorf1.FlagIngrandimentoMinoreDiDieci)
    End Sub

    <Fact>
    Public Sub WideImageIsShrunkToTheCutOffAndCountedTheSame()
        Dim AreaDisco As Double
        Dim Dischi = Griglia(1200, 400, 4, 2)
        Dim FilePath = DiscImage(1200, 400, 24, Dischi, AreaDisco)
        MainForm()
        Automorf1.CutOffLarghezzaRidimensionamento = 600
        Automorf1.SalvaSetup()
        Try
            Dim Titolo = TestOfGraphicsFile(FilePath)
            Assert.Equal(New Size(600, 200), Contata)
            Assert.Equal(Dischi.Length, CInt(Math.Round(PixelPositivi(Titolo, 600 * 200) / (AreaDisco / 4))))
        Finally
            Automorf1.CutOffLarghezzaRidimensionamento = 2048
            Automorf1.SalvaSetup()
        End Try
    End Sub

    ''' <summary>
    ''' The rectangle drawn on a test image (kept in thousandths of the image) leaves its cells and
    ''' its pixels out of the count: the left half holds half the discs.
    ''' </summary>
    <Fact>
    Public Sub RemovedRectangleLeavesItsCellsOutOfTheCount()
        Dim AreaDisco As Double
        Dim Dischi = Griglia(640, 480, 4, 3)
        Dim FilePath = DiscImage(640, 480, 12, Dischi, AreaDisco)
        MainForm()
        Automorf1.BlankTopX = 0 : Automorf1.BlankTopY = 0 : Automorf1.BlankBottomX = 500 : Automorf1.BlankBottomY = 1000
        Automorf1.SalvaSetup()
        Try
            Dim Titolo = TestOfGraphicsFile(FilePath)
            ' Columns 0 to 320 are removed, all rows included.
            Assert.Equal(Dischi.Length \ 2, CInt(Math.Round(PixelPositivi(Titolo, (640 - 321) * 480) / AreaDisco)))
        Finally
            Automorf1.BlankBottomX = 0 : Automorf1.BlankBottomY = 0
            Automorf1.SalvaSetup()
        End Try
    End Sub

    ''' <summary>
    ''' Automatic analysis (type 0) takes a pixel by RGB sum, hue, saturation and lightness; manual
    ''' analysis (type 1) by nearness to a selected colour, unless an exclusion mask covers it.
    ''' </summary>
    <Fact>
    Public Sub ColourThresholdsDecideThePositivePixels()
        MainForm()
        Automorf1.HueMinSetup = 22 : Automorf1.HueMaxSetup = 196 : Automorf1.SatMinSetup = 1 : Automorf1.SatMaxSetup = 170
        Automorf1.LitMinSetup = 1 : Automorf1.LitMaxSetup = 170 : Automorf1.RGBSumBasic = 325
        Automorf1.FlagAnalysisType = 0
        Assert.Equal(1, CInt(Automorf1.SetMyMASK(110, 62, 32)))
        Assert.Equal(0, CInt(Automorf1.SetMyMASK(236, 232, 226)))
        Assert.Equal(0, CInt(Automorf1.SetMyMASK(40, 60, 150)))
        Assert.Equal(0, CInt(Automorf1.SetMyMASK(200, 20, 20)))

        Automorf1.FlagAnalysisType = 1
        Automorf1.FlagElaborazioneSingolaSoglia = 0
        Automorf1.RangeSelezionePositivaRed = 20 : Automorf1.RangeSelezionePositivaGreen = 20 : Automorf1.RangeSelezionePositivaBlue = 20
        Automorf1.ColorFineTuningAA = 8 : Automorf1.ColorFineTuningBB = 5
        ReDim Automorf1.RedColoreSelezionato(2), Automorf1.GreenColoreSelezionato(2), Automorf1.BlueColoreSelezionato(2)
        Automorf1.ContaSelezioniColori = 1
        Automorf1.RedColoreSelezionato(1) = 110 : Automorf1.GreenColoreSelezionato(1) = 62 : Automorf1.BlueColoreSelezionato(1) = 32
        Try
            Assert.Equal(1, CInt(Automorf1.SetMyMASK(115, 66, 36)))
            Assert.Equal(0, CInt(Automorf1.SetMyMASK(60, 120, 60)))
            ' The same brown as an exclusion mask (negative red) wins over the selection.
            Automorf1.ContaSelezioniColori = 2
            Automorf1.RedColoreSelezionato(2) = -110 : Automorf1.GreenColoreSelezionato(2) = 62 : Automorf1.BlueColoreSelezionato(2) = 32
            Assert.Equal(0, CInt(Automorf1.SetMyMASK(115, 66, 36)))
        Finally
            Automorf1.ContaSelezioniColori = 0
            Automorf1.FlagAnalysisType = 0
        End Try
    End Sub

    ''' <summary>
    ''' The .LMA an image keeps: the window's AOIs, colour selections, white balance and mask
    ''' settings are written and read back as they were.
    ''' </summary>
    <Fact>
    Public Sub ImageDataFileIsWrittenAndReadBack()
        MainForm()
        Automorf1.NomeFileImageData = Path.Combine(NewUserFolders(), "CASO-AB-1.01M.LMA")
        Automorf1.SaveImageData(1)
        Automorf1.FlagAnalysisType = 1
        Automorf1.ContaAOI = 1 : Automorf1.FlagTipoAOIAttiva = 1
        ReDim Automorf1.NumeroPuntiAOI(2), Automorf1.MemoXAOI(2, 4), Automorf1.MemoYAOI(2, 4)
        Automorf1.NumeroPuntiAOI(1) = 3
        Automorf1.MemoXAOI(1, 1) = 10 : Automorf1.MemoYAOI(1, 1) = 20
        Automorf1.MemoXAOI(1, 2) = 300 : Automorf1.MemoYAOI(1, 2) = 20
        Automorf1.MemoXAOI(1, 3) = 150 : Automorf1.MemoYAOI(1, 3) = 400
        Automorf1.ContaSelezioniColori = 2
        ReDim Automorf1.RedColoreSelezionato(2), Automorf1.GreenColoreSelezionato(2), Automorf1.BlueColoreSelezionato(2)
        Automorf1.RedColoreSelezionato(1) = 110 : Automorf1.GreenColoreSelezionato(1) = 62 : Automorf1.BlueColoreSelezionato(1) = 32
        Automorf1.RedColoreSelezionato(2) = -90 : Automorf1.GreenColoreSelezionato(2) = 80 : Automorf1.BlueColoreSelezionato(2) = 70
        Automorf1.CorrezioneBiancoRed = 12 : Automorf1.CorrezioneBiancoGreen = 7 : Automorf1.CorrezioneBiancoBlue = 3
        Automorf1.RangeSelezionePositivaRed = 25 : Automorf1.ColorFineTuningAA = 9 : Automorf1.ColorFineTuningBB = 4
        Automorf1.SaveImageData(0)
        Automorf1.SaveImageData(1)

        Automorf1.ContaAOI = 0 : Automorf1.ContaSelezioniColori = 0 : Automorf1.CorrezioneBiancoRed = -1
        Automorf1.RangeSelezionePositivaRed = 20 : Automorf1.ColorFineTuningAA = 8 : Automorf1.ColorFineTuningBB = 5
        ReDim Automorf1.MemoXAOI(2, 4), Automorf1.MemoYAOI(2, 4)
        Automorf1.LoadImageData(0)
        Automorf1.LoadImageData(1)
        Try
            Assert.Equal(1, CInt(Automorf1.ContaAOI))
            Assert.Equal({10, 300, 150}, {Automorf1.MemoXAOI(1, 1), Automorf1.MemoXAOI(1, 2), Automorf1.MemoXAOI(1, 3)}.Select(Function(v) CInt(v)).ToArray())
            Assert.Equal(400, CInt(Automorf1.MemoYAOI(1, 3)))
            Assert.Equal(2, Automorf1.ContaSelezioniColori)
            Assert.Equal(-90, Automorf1.RedColoreSelezionato(2))
            Assert.Equal({12, 7, 3}, {Automorf1.CorrezioneBiancoRed, Automorf1.CorrezioneBiancoGreen, Automorf1.CorrezioneBiancoBlue})
            Assert.Equal({25, 9, 4}, {Automorf1.RangeSelezionePositivaRed, CInt(Automorf1.ColorFineTuningAA), CInt(Automorf1.ColorFineTuningBB)})
        Finally
            Automorf1.ContaAOI = 0 : Automorf1.ContaSelezioniColori = 0 : Automorf1.FlagAnalysisType = 0
        End Try
    End Sub

    ''' <summary>
    ''' Setup > Set active lymphocyte area: the area clicked in FormChooseReferenceArea becomes the
    ''' active one and is saved; Exit changes nothing.
    ''' </summary>
    <Fact>
    Public Sub ReferenceAreaChosenIsActiveAndSaved()
        Dim Main = DirectCast(MainForm(), AutoMorf)
        Automorf1.FlagReferenceLymphocyteAreaSelection = 1
        Using New DialogAnswerer(Sub(f) FindAll(Of Button)(f).First(Function(b) b.Text = Automorf1.LabelChooseAreaReference(3)).PerformClick())
            Main.MenuItem54.PerformClick()
        End Using
        Using New DialogAnswerer(Click("Exit"))
            Main.MenuItem54.PerformClick()
        End Using
        Automorf1.FlagReferenceLymphocyteAreaSelection = 0
        Automorf1.CaricaSetup()
        Assert.Equal(3, CInt(Automorf1.FlagReferenceLymphocyteAreaSelection))
    End Sub

    ''' <summary>
    ''' Setup > Layer mask settings > Manual analysis: the colour range typed in
    ''' FormSceltaModificaColori is kept and saved; Set defaults brings back the default range.
    ''' </summary>
    <Fact>
    Public Sub LayerMaskSettingsAreKeptAndSaved()
        Dim Main = DirectCast(MainForm(), AutoMorf)
        Automorf1.RangeSelezionePositivaRed = 20 : Automorf1.ColorFineTuningBB = 5
        Using New DialogAnswerer(Sub(f)
                                     Assert.Contains("manual analysis", f.Text)
                                     FindAll(Of TextBox)(f).First(Function(t) t.Name = "TextBox11").Text = "35"
                                     FindAll(Of TextBox)(f).First(Function(t) t.Name = "TextBox55").Text = "7"
                                     Click("Ok")(f)
                                 End Sub)
            Main.MenuItem236.PerformClick()
        End Using
        Automorf1.RangeSelezionePositivaRed = 0 : Automorf1.ColorFineTuningBB = 0
        Automorf1.CaricaSetup()
        Assert.Equal({35, 7}, {Automorf1.RangeSelezionePositivaRed, CInt(Automorf1.ColorFineTuningBB)})
        Using New DialogAnswerer(Click("Set defaults"))
            Main.MenuItem236.PerformClick()
        End Using
        Assert.Equal(Automorf1.DefaultRangeSelezionePositivaRed, Automorf1.RangeSelezionePositivaRed)
    End Sub

End Class
