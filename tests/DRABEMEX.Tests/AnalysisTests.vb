Imports System.IO

''' <summary>
''' Job 11: Analysis (FormProc, mode 13) lists the cases of the Image analysis folder, runs the
''' batch analysis through FormAutoNew and writes the results files; Delete analyses.
''' </summary>
Public Class AnalysisTests

    ''' <summary>
    ''' A made cell is 10 x 10 pixels, which is 100 µm² at the 1 µm a pixel calibration below. That
    ''' equals the CellMeanArea of both antibodies, so each square should count as one cell.
    ''' </summary>
    Private Const Lato As Integer = 10          ' a made cell is a 10 x 10 pixel square
    ''' <summary>
    ''' A made image is 300 x 200 pixels, or 60000 µm², so each analysed image covers 0.06 mm². One
    ''' cell in one image therefore gives 1 / 0.06 = 16.67 cells per mm².
    ''' </summary>
    Private Const Larghezza As Integer = 300    ' made images are 300 x 200 pixels, 1 µm a pixel
    Private Const Altezza As Integer = 200

    ''' <summary>
    ''' A new user who has set folders and labels (antibodies CD3 and CD8 with a 100 µm² cell,
    ''' sites A and B, magnification 20X, BMP files) and a 1 µm a pixel calibration at 20X,
    ''' saved by the program's own routines and read back by a start. Returns the data folder.
    ''' </summary>
    Friend Shared Function NuovoUtenteCalibrato() As String
        ' A fresh folder with a unique name on every call, so cases and results from one test
        ' never show up in another test's listing or Results folder.
        Dim Drive As String = Path.Combine(Path.GetTempPath(), "drabemex-analysis-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Drive)
        Dim Main As AutoMorf = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        ' The main form is the project's single default instance, so only the first call clears
        ' the settings folder, seeds the data drive and shows the form. Later calls reuse the
        ' running form and only rewrite the settings below. The DialogAnswerer stays in scope
        ' while Show and DoEvents run, so any dialog the start raises is met by it.
        If Not Main.Created Then
            If Directory.Exists(SettingsFolder()) Then Directory.Delete(SettingsFolder(), True)
            SeedDataDrive(Drive)
            Using New DialogAnswerer()
                Main.Show()
                Application.DoEvents()
            End Using
        End If
        ' CommonDrive is given a trailing backslash, while the four paths below are built with
        ' Path.Combine and end without one.
        Automorf1.CommonDrive = Drive & "\"
        Dim Dati As String = Path.Combine(Drive, "DRABEMEX")
        ' All four data folders must exist before the paths are saved, and later steps read and
        ' write in them.
        For Each Cartella In {"Capture in progress", "Captured images", "Image analysis", "Results"}
            Directory.CreateDirectory(Path.Combine(Dati, Cartella))
        Next
        Automorf1.PathImmaginiInAcquisizione = Path.Combine(Dati, "Capture in progress")
        Automorf1.PathImmaginiAcquisite = Path.Combine(Dati, "Captured images")
        Automorf1.PathFilesImmagini = Path.Combine(Dati, "Image analysis")
        Automorf1.PathFilesRisultati = Path.Combine(Dati, "Results")
        Automorf1.SalvaPathFile()
        Automorf1.StringaSedeCampionamento1 = "A"
        Automorf1.StringaSedeCampionamento2 = "B"
        Automorf1.Antibody(1) = "CD3" : Automorf1.CellMeanArea(1) = 100
        Automorf1.Antibody(2) = "CD8" : Automorf1.CellMeanArea(2) = 100
        Automorf1.Magnification(1) = "20X"
        Automorf1.SalvaAbMagnificationFile()
        Automorf1.ActiveFileExt = "BMP"
        Automorf1.SalvaFileConversione()
        ' Calibration slot 1 goes with the single magnification 20X. Its width, height and 96 DPI
        ' match what ImmagineFatta writes, so 1 pixel is 1 µm.
        Automorf1.PixelXCal1 = 1 : Automorf1.PixelYCal1 = 1
        Automorf1.ImageWidthCalibration(1) = Larghezza : Automorf1.ImageHeightCalibration(1) = Altezza
        Automorf1.ImageHorizontalDPIResolution(1) = 96 : Automorf1.ImageVerticalDPIResolution(1) = 96
        Automorf1.SalvaCalibrazione()
        ' The start routine is run again, so the settings just saved are read back as a fresh
        ' start would read them.
        Main.CaricaAutomorf(EventArgs.Empty)
        ' The item is set unchecked before the click, so the click starts from the same state on
        ' every call, whatever an earlier test left.
        Main.MenuItem66.Checked = False
        Main.MenuItem66.PerformClick()
        Return Dati
    End Function

    ''' <summary>
    ''' Writes image nn of a case in the Image analysis folder, named as the program names them,
    ''' with Cellule brown 10 x 10 squares on white (and a dark brown band FondoScuro pixels wide
    ''' along the left edge), and the trailer the program's renaming writes.
    ''' </summary>
    Friend Shared Function ImmagineFatta(ByVal Caso As String, ByVal Anticorpo As String, ByVal Sito As String, ByVal Numero As Integer, ByVal Cellule As Integer, Optional ByVal Nota As String = "", Optional ByVal FondoScuro As Integer = 0) As String
        ' Built from the arguments, for example ("24-B-000101", "CD3", "A", 1) gives
        ' 24-B-000101-CD3-A-20X.01M.BMP. Numbers below 10 get a leading zero.
        Dim Nome As String = Path.Combine(Automorf1.PathFilesImmagini, Caso & "-" & Anticorpo & "-" & Sito & "-20X." & Numero.ToString("00") & "M.BMP")
        Using Immagine As New Bitmap(Larghezza, Altezza, Imaging.PixelFormat.Format24bppRgb)
            Immagine.SetResolution(96, 96)
            Using g As Graphics = Graphics.FromImage(Immagine)
                g.Clear(Color.White)
                ' The band is painted before the cells, so any cell that falls within its width is
                ' drawn over it. With the default of 0 the band has no width.
                g.FillRectangle(New SolidBrush(Color.FromArgb(90, 55, 35)), 0, 0, FondoScuro, Altezza)
                For c = 0 To Cellule - 1
                    ' Ten cells to a row, 25 pixels apart from (20, 20). For example, c = 12 is
                    ' column 2, row 1, a square at (70, 45).
                    g.FillRectangle(New SolidBrush(Color.FromArgb(160, 120, 95)), 20 + (c Mod 10) * 25, 20 + (c \ 10) * 25, Lato, Lato)
                Next
            End Using
            Immagine.Save(Nome, Imaging.ImageFormat.Bmp)
        End Using
        ' Both globals are read by the header writer. The note is cleared straight after, so the
        ' next image written does not carry it.
        Automorf1.PercentualeDownsizeGlobal = 100
        Automorf1.RenameNoteStringGlobal = Nota
        Automorf1.WriteGraphicsFilePostHeader(Nome)
        Automorf1.RenameNoteStringGlobal = ""
        Return Nome
    End Function

    ''' <summary>Opens Analysis as the menu does.</summary>
    Private Shared Function AnalisiAperta() As FormProc
        ' Mode 13 is set before the form is shown, because that is when the form reads it and
        ' builds the Analysis listing.
        Automorf1.TipoSelezioneFormProc = 13
        Dim Analisi As New FormProc()
        Using New DialogAnswerer()
            Analisi.Show()
            Application.DoEvents()
        End Using
        Return Analisi
    End Function

    Private Shared Sub Spunta(ByVal Analisi As FormProc, ByVal ParamArray Casi() As String)
        For Each Riga As ListViewItem In Analisi.ListView1.Items
            ' Each row is checked when its text starts with any of the given prefixes, and
            ' unchecked otherwise. With no prefixes every row is unchecked.
            Riga.Checked = Casi.Any(Function(c) Riga.Text.StartsWith(c))
        Next
    End Sub

    ''' <summary>
    ''' With FlagElaborazioneAutomaticaOnTheFly set, FormAutoNew closes itself at the end of its
    ''' Load instead of ending the program, and Mono's Show then fails on the closed form. While
    ''' this lives, that window is kept open through its Load (FormProc disposes it afterwards).
    ''' </summary>
    Private Class BatchSenzaFine
        Implements IDisposable
        ''' <summary>
        ''' Polls the open forms every 50 ms while the batch runs, since FormAutoNew is created
        ''' inside the button's handler.
        ''' </summary>
        Private WithEvents Orologio As New System.Windows.Forms.Timer With {.Interval = 50}
        ''' <summary>
        ''' Remembers the forms already handled, so no form gets the cancelling handler twice.
        ''' </summary>
        Private ReadOnly Tenute As New HashSet(Of Form)
        Public Sub New()
            ' The flag is set before the timer starts and before the caller's click, so the batch
            ' runs in its automatic mode from its first step.
            Automorf1.FlagElaborazioneAutomaticaOnTheFly = True
            Orologio.Start()
        End Sub
        Private Sub Orologio_Tick(sender As Object, e As EventArgs) Handles Orologio.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                ' HashSet.Add returns False for a form already seen, so each FormAutoNew gets one
                ' handler. That handler cancels every close request.
                If TypeOf f Is FormAutoNew AndAlso Tenute.Add(f) Then AddHandler f.FormClosing, Sub(o, a) a.Cancel = True
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Orologio.Stop()
            Orologio.Dispose()
            ' The flag is cleared so later code and tests run outside the automatic mode.
            Automorf1.FlagElaborazioneAutomaticaOnTheFly = False
        End Sub
    End Class

    ''' <summary>Runs the batch of the checked cases through the button and answers its questions.</summary>
    Private Shared Function Batch(ByVal Pulsante As Button, ByVal ParamArray Risposte() As Action(Of Form)) As List(Of String)
        ' Both objects live for the whole click. On leaving, the holder is disposed first, then
        ' the answerer, and Seen is read before either is disposed.
        Using Risposta As New DialogAnswerer(Risposte), Tenuta As New BatchSenzaFine()
            Pulsante.PerformClick()
            ' Pending window messages are processed before the dialogs seen are returned.
            Application.DoEvents()
            Return Risposta.Seen
        End Using
    End Function

    Private Shared Function Risultato(ByVal Dati As String, ByVal Inizio As String) As String
        ' Single throws when no file, or more than one file, starts with the prefix. So each call
        ' also checks that exactly one matching result was written.
        Return File.ReadAllText(Directory.GetFiles(Path.Combine(Dati, "Results"), Inizio & "*").Single())
    End Function

    <Fact>
    Public Sub FullBatchAnalysisWritesTheCasesDensitiesAndTheirStatistics()
        ' Each case holds one image with 1 to 10 cells. The CD8 case adds a case with two images,
        ' which gives 11 cases in 12 files. The a.db file is not listed as a case.
        Dim Dati As String = NuovoUtenteCalibrato()
        Automorf1.FlagPresenzaInstallazioneExcel = False
        Automorf1.SeparatoreNumerico = 0
        For Caso As Integer = 1 To 10
            ImmagineFatta("24-B-0001" & Caso.ToString("00"), "CD3", "A", 1, Caso)
        Next
        ImmagineFatta("24-B-000111", "CD8", "B", 1, 5)
        ImmagineFatta("24-B-000111", "CD8", "B", 2, 5)
        File.WriteAllText(Path.Combine(Automorf1.PathFilesImmagini, "a.db"), "")
        Dim Analisi As FormProc = AnalisiAperta()
        Assert.Equal(11, Analisi.ListView1.Items.Count)
        Assert.Contains("11 cases (No. 12 files)", Analisi.Text)
        Assert.True(Analisi.GroupBox1.Enabled AndAlso Analisi.Button3.Enabled AndAlso Analisi.Button7.Enabled)
        ' Button5 selects the cases matching the text box, which leaves the ten CD3 cases checked
        ' and the CD8 case out.
        Analisi.TextBox1.Text = "CD3"
        Analisi.Button5.PerformClick()
        Assert.Contains("(10 cases - 10 files selected)", Analisi.Text)

        Dim Visti = Batch(Analisi.Button3, Click("OK"), Click("YES"), Click("YES"), Click("OK"))
        Assert.Contains(Visti, Function(v) v.Contains("AUTOMATIC ANALYSIS WILL BE PERFORMED IN 10 GRAPHICS FILES"))
        Assert.Contains(Visti, Function(v) v.Contains("MEAN, MEDIAN, TERTILES, AND QUARTILES"))
        Assert.Contains(Visti, Function(v) v.Contains("RESULTS WILL BE SAVED IN TXT FILE FORMAT"))

        ' 1 to 10 cells of 100 µm² in 0.06 mm²: 16.67 to 166.67 cells per mm². The text file
        ' holds one column of the sheet a line.
        Dim Colonne() As String = Risultato(Dati, "Overall CD3-A ").Split({vbLf & vbCrLf}, StringSplitOptions.None)
        Assert.StartsWith("Sample" & vbTab & "24-B-000101-CD3-A-20X" & vbTab & "24-B-000102-CD3-A-20X", Colonne(0))
        Assert.Equal("Overall analyzed" & vbLf & "area (mm²)" & vbTab & String.Join(vbTab, Enumerable.Repeat(".06", 10)) & vbTab, Colonne(2))
        ' Density is cells / 0.06 mm², so 1 cell gives 16.67, 3 cells give 50, and 10 cells give
        ' 166.67, rounded to two decimals with trailing zeros dropped.
        Assert.Equal("Overall cellular" & vbLf & "density per mm²" & vbTab & "16.67" & vbTab & "33.33" & vbTab & "50" & vbTab & "66.67" & vbTab & "83.33" & vbTab & "100" & vbTab & "116.67" & vbTab & "133.33" & vbTab & "150" & vbTab & "166.67" & vbTab, Colonne(3))
        Assert.Empty(Directory.GetFiles(Path.Combine(Dati, "Results"), "Overall CD8*"))

        ' Densities 1 to 10 (x 16.67): mean and median 91.67, internal tertiles 61.11 and 122.22,
        ' quartiles 45.83 and 137.5.
        Dim Righe() As String = Risultato(Dati, "Stats_CD3-A_Overall_").Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        ' One header line plus one line for each of the ten cases.
        Assert.Equal(11, Righe.Length)
        ' Case 3 has density 50. This is below mean 91.67 (code 1), below median 91.67 (code 1)
        ' and below tertile 61.11 (code 1), but above quartile 45.83 (code 2).
        Assert.Equal("24-B-000103-CD3-A-20X" & vbTab & "50" & vbTab & "1" & vbTab & "1" & vbTab & "1" & vbTab & "2", Righe(3))
        ' Case 6 has density 100. This is above mean and median (code 2), between 61.11 and 122.22
        ' (tertile 2), and between 91.67 and 137.5 (quartile 3).
        Assert.Equal("24-B-000106-CD3-A-20X" & vbTab & "100" & vbTab & "2" & vbTab & "2" & vbTab & "2" & vbTab & "3", Righe(6))
        Assert.Equal("24-B-000108-CD3-A-20X" & vbTab & "133.33" & vbTab & "2" & vbTab & "2" & vbTab & "3" & vbTab & "3", Righe(8))
        Assert.Single(Directory.GetFiles(Path.Combine(Dati, "Results"), "Stats_CD3-A_No. 6 tiles_*"))
    End Sub

    <Fact>
    Public Sub BatchAnalysisThroughExcelWritesTheCountsOfEveryImage()
        Dim Dati As String = NuovoUtenteCalibrato()
        ' With this flag set, results are written as workbooks and the batch also asks whether to
        ' save each case.
        Automorf1.FlagPresenzaInstallazioneExcel = True
        ImmagineFatta("24-B-000101", "CD3", "A", 1, 6)
        ImmagineFatta("24-B-000101", "CD3", "A", 2, 12)
        ImmagineFatta("24-B-000102", "CD8", "B", 1, 3)
        Dim Analisi As FormProc = AnalisiAperta()
        Spunta(Analisi, "24-B-000101")
        Dim Visti = Batch(Analisi.Button3, Click("OK"), Click("YES"), Click("YES"), Click("OK"))
        Assert.Contains(Visti, Function(v) v.Contains("DO YOU ALSO WANT TO SAVE THE RESULTS OF EVERY CASE?"))
        Assert.Contains(Visti, Function(v) v.Contains("RESULTS WILL BE SAVED IN EXCEL FILE FORMAT"))
        ' The flag is cleared before the assertions, so a failing assertion cannot leave it set
        ' for the next test.
        Automorf1.FlagPresenzaInstallazioneExcel = False

        ' The workbooks of the stand-in: one line a row. 6 and 12 cells in two images of 0.06 mm².
        Dim Caso As String = Risultato(Dati, "24-B-000101-CD3-A-20X ")
        Assert.Contains("IMAGE no. 01: Overall no. of positive cells" & vbTab & "6" & vbCrLf, Caso)
        ' 6 cells / 0.06 mm² = 100. The total is 18 cells in 0.12 mm², which gives 150.
        Assert.Contains("IMAGE no. 01: Overall no. of positive cells per mm²" & vbTab & "100" & vbCrLf, Caso)
        Assert.Contains("IMAGE no. 02: Overall no. of positive cells" & vbTab & "12" & vbCrLf, Caso)
        Assert.Contains("TOTAL: Overall no. of positive cells" & vbTab & "18" & vbCrLf, Caso)
        Assert.Contains("TOTAL: Overall no. of positive cells per mm²" & vbTab & "150" & vbCrLf, Caso)
        Dim Totale() As String = Risultato(Dati, "Overall CD3-A ").Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(2, Totale.Length)
        Assert.StartsWith("24-B-000101-CD3-A-20X" & vbTab & "2" & vbTab & ".12" & vbTab & "150" & vbTab, Totale(1))
    End Sub

    ''' <summary>
    ''' Setup > Advanced > Options > Remove peripheral black background, on a case whose image has
    ''' a dark brown band of 120 pixels along its left edge: the background-OFF columns keep the band
    ''' (24000 µm², 240 cells in 0.06 mm²), the background-ON columns leave most of it out.
    ''' </summary>
    <Fact>
    Public Sub BatchWithBlackBackgroundRemovalKeepsTheBackgroundOffDensity()
        Dim Dati As String = NuovoUtenteCalibrato()
        Automorf1.FlagPresenzaInstallazioneExcel = False
        Automorf1.SeparatoreNumerico = 0
        ' A band 120 pixels wide and 200 high is 24000 µm², which is 240 cells of 100 µm². In 0.06
        ' mm² that gives 4000 per mm², with no made cells at all.
        ImmagineFatta("24-B-000101", "CD3", "A", 1, 0, FondoScuro:=120)
        Dim Main As AutoMorf = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        ' The menu item is clicked once to turn the removal on for the batch, and once more
        ' afterwards to turn it off.
        Main.MenuPeripheralBlackBackground.PerformClick()
        Dim Analisi As FormProc = AnalisiAperta()
        Spunta(Analisi, "24-B-000101")
        ' One answer fewer than the other batches, matching the dialogs this run raises.
        Batch(Analisi.Button3, Click("OK"), Click("YES"), Click("OK"))
        Main.MenuPeripheralBlackBackground.PerformClick()

        Dim Colonne() As String = Risultato(Dati, "Overall CD3-A ").Split({vbLf & vbCrLf}, StringSplitOptions.None)
        Assert.Equal("Overall cellular" & vbLf & "density per mm²" & vbLf & "(removal of  black" & vbLf & "background: OFF)" & vbTab & "4000" & vbTab, Colonne(3))
        Assert.StartsWith("Overall cellular" & vbLf & "density per mm²" & vbLf & "(removal of  black" & vbLf & "background: ON)", Colonne(7))
        Assert.DoesNotContain(vbTab & "4000" & vbTab, Colonne(7))
    End Sub

    ''' <summary>
    ''' The density scores of ten cases by both routes: the internal percentiles take rank p (n + 1),
    ''' the spreadsheet's PERCENTILE rank 1 + p (n - 1): second tertile 7.33 or 7.00, quartiles
    ''' 2.75/8.25 or 3.25/7.75. Codes follow the cases' order.
    ''' </summary>
    <Theory>
    <InlineData(False, "2131231322", "3241241332")>
    <InlineData(True, "3131231322", "3141241432")>
    Public Sub DensityScoresByMeanMedianTertilesAndQuartiles(ByVal ConExcel As Boolean, ByVal Terzili As String, ByVal Quartili As String)
        ' Index 0 is not a case. Cases 1 to 10 hold the densities 1 to 10 out of order, so the
        ' codes come out in this scrambled order.
        Dim Densità() As Double = {0, 7, 3, 10, 1, 5, 9, 2, 8, 6, 4}
        Automorf1.ArraySortDensitàGeneraleBackgroundOFF = Densità
        ReDim Automorf1.ArrayMediaCodificata(10)
        ReDim Automorf1.ArrayMedianaCodificata(10)
        ReDim Automorf1.ArrayTerziliCodificati(10)
        ReDim Automorf1.ArrayQuartiliCodificati(10)
        Automorf1.FlagPresenzaInstallazioneExcel = ConExcel
        ' Mean and median are both 5.5, so densities 1 to 5 get code 1 and 6 to 10 get code 2
        ' (2121121221). Case 2 (density 3) is quartile 2 by the internal cut 2.75, and quartile 1
        ' by the spreadsheet's 3.25. Case 2 (density 7) is tertile 3 by the spreadsheet cut 7.00,
        ' so the expected codes put a value equal to a cut in the upper group.
        Automorf1.SubSortMediana(10, 1, 0)
        ' The routine must leave the flag as it found it.
        Assert.Equal(ConExcel, Automorf1.FlagPresenzaInstallazioneExcel)
        Automorf1.FlagPresenzaInstallazioneExcel = False
        ' Skips index 0 and joins the codes of cases 1 to 10 into one string.
        Dim Codici = Function(a As Object) String.Join("", CType(a, IEnumerable).Cast(Of Object)().Skip(1).Select(Function(c) CStr(c)))
        Assert.Equal("2121121221", Codici(Automorf1.ArrayMediaCodificata))
        Assert.Equal("2121121221", Codici(Automorf1.ArrayMedianaCodificata))
        Assert.Equal(Terzili, Codici(Automorf1.ArrayTerziliCodificati))
        Assert.Equal(Quartili, Codici(Automorf1.ArrayQuartiliCodificati))
    End Sub

    <Fact>
    Public Sub ResultsTakeTheDecimalSeparatorOfTheSetup()
        NuovoUtenteCalibrato()
        Automorf1.FlagPresenzaInstallazioneExcel = False
        Dim Nome As String = Path.Combine(Automorf1.PathFilesRisultati, "Separatore.xlsx")
        For Each Separatore In {1, 0}
            Automorf1.SeparatoreNumerico = Separatore
            ' The output is started again for each separator, so the file written holds only these
            ' four cells.
            Automorf1.InizializzaOutputExcel()
            Automorf1.InserisciCellaExcel(1, 1, "Density", 0)
            Automorf1.InserisciCellaExcel(1, 2, "12.5", 1)
            Automorf1.InserisciCellaExcel(2, 1, "Change", 0)
            ' -2.678 rounds to -2.68 before the separator is applied.
            Automorf1.InserisciCellaExcel(2, 2, Automorf1.ArrotondaADueCifre("-2.678"), 1)
            Automorf1.SalvaFileExcel(Nome)
            ' SeparatoreNumerico = 1 writes a comma as decimal mark, and 0 writes a point. The
            ' text file takes the workbook's name with a .txt extension.
            Assert.Equal("Density" & vbTab & If(Separatore = 1, "12,5", "12.5") & vbTab & vbLf & vbCrLf & "Change" & vbTab & If(Separatore = 1, "-2,68", "-2.68") & vbTab & vbLf & vbCrLf, File.ReadAllText(Path.ChangeExtension(Nome, "txt")))
        Next
        Assert.Equal("3.123", Automorf1.ArrotondaATreCifre("3.123"))
        ' Three decimals are kept as they are, and a fourth is rounded half up, so 3.1236 becomes
        ' 3.124.
        Assert.Equal("3.124", Automorf1.ArrotondaATreCifre("3.1236"))
    End Sub

    <Fact>
    Public Sub DeleteAnalysesRemovesTheDataFilesOfTheCheckedCases()
        NuovoUtenteCalibrato()
        Dim Originale As String = ImmagineFatta("24-B-000101", "CD3", "A", 1, 2)
        ImmagineFatta("24-B-000102", "CD3", "A", 1, 2)
        ' Two data files belong to the case that will be checked and one to the other case, which
        ' must be left alone.
        For Each NomeDato As String In {"24-B-000101-CD3-A-20X.01M.LMA", "24-B-000101-CD3-A-20X.01M.ARE", "24-B-000102-CD3-A-20X.01M.LMA"}
            File.WriteAllText(Path.Combine(Automorf1.PathFilesImmagini, NomeDato), "data")
        Next
        Dim Analisi As FormProc = AnalisiAperta()
        Assert.True(Analisi.Button2.Visible)
        Assert.Equal("Delete analyses", Analisi.Button2.Text)
        Spunta(Analisi, "24-B-000101")
        Using Risposta As New DialogAnswerer(Click("YES"))
            Analisi.Button2.PerformClick()
            Assert.Contains(Risposta.Seen, Function(v) v.Contains("DO YOU WANT TO DELETE SELECTED PREVIOUS ANALYSES?"))
        End Using
        Assert.False(File.Exists(Path.Combine(Automorf1.PathFilesImmagini, "24-B-000101-CD3-A-20X.01M.LMA")))
        Assert.False(File.Exists(Path.Combine(Automorf1.PathFilesImmagini, "24-B-000101-CD3-A-20X.01M.ARE")))
        Assert.True(File.Exists(Path.Combine(Automorf1.PathFilesImmagini, "24-B-000102-CD3-A-20X.01M.LMA")))
        ' Only the analysis data files are removed, and the case's image stays.
        Assert.True(File.Exists(Originale))
    End Sub

    <Fact>
    Public Sub ViewNoteSelectionsAndCopyOfTheList()
        NuovoUtenteCalibrato()
        For Caso As Integer = 1 To 4
            ' Case 2 gets 11 images carrying a note, and the other three cases one image each
            ' without a note.
            For Numero As Integer = 1 To If(Caso = 2, 11, 1)
                ImmagineFatta("24-B-00010" & Caso, "CD3", "A", Numero, 1, If(Caso = 2, "Slide stained twice", ""))
            Next
        Next
        Dim Analisi As FormProc = AnalisiAperta()
        ' Rows follow the cases' order, so row 1 is case 2, the only case with a note.
        Assert.EndsWith("(Note +)", Analisi.ListView1.Items(1).Text)
        Spunta(Analisi, "24-B-000102")
        Assert.True(Analisi.Button4.Visible)
        Assert.Equal("View note", Analisi.Button4.Text)
        Dim Nota As String = ""
        Using Risposta As New DialogAnswerer(Sub(f)
                                                 Nota = Texts(f) & FindAll(Of RichTextBox)(f).Single().Text
                                                 f.Close()
                                             End Sub)
            Analisi.Button4.PerformClick()
        End Using
        Assert.Contains("Note: 24-B-000102-CD3-A-20X.01M.BMP", Nota)
        Assert.EndsWith("Slide stained twice", Nota)

        Spunta(Analisi, "24-B-000101", "24-B-000103")
        Analisi.Button6.PerformClick()
        ' Checking cases 1 and 3 and pressing Button6 also checks case 2, which lies between them.
        ' That gives 1 + 11 + 1 = 13 files in 3 cases, and case 4 stays unchecked.
        Assert.Equal({True, True, True, False}, Analisi.ListView1.Items.Cast(Of ListViewItem).Select(Function(r) r.Checked).ToArray())
        Assert.Contains("(3 cases - 13 files selected)", Analisi.Text)
        Analisi.DeselezioneGlobale.PerformClick()
        Assert.DoesNotContain(Analisi.ListView1.Items.Cast(Of ListViewItem), Function(r) r.Checked)
        Analisi.SelezioneGlobale.PerformClick()
        Assert.True(Analisi.ListView1.Items.Cast(Of ListViewItem).All(Function(r) r.Checked))

        Using Risposta As New DialogAnswerer()
            Analisi.Button1.PerformClick()
        End Using
        ' The clipboard holds every row's text, each followed by vbCrLf, in list order.
        Assert.Equal(String.Join("", Analisi.ListView1.Items.Cast(Of ListViewItem).Select(Function(r) r.Text & vbCrLf)), Clipboard.GetText())
        Analisi.TastoCan.PerformClick()
        ' Cancel closes and disposes the form.
        Assert.True(Analisi.IsDisposed)
    End Sub

End Class
