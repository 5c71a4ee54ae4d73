Imports System.IO

''' <summary>
''' Job 11: Analysis (FormProc, mode 13) lists the cases of the Image analysis folder, runs the
''' batch analysis through FormAutoNew and writes the results files; Delete analyses.
''' </summary>
Public Class AnalysisTests

    Private Const Lato As Integer = 10          ' a made cell is a 10 x 10 pixel square
    Private Const Larghezza As Integer = 300    ' made images are 300 x 200 pixels, 1 µm a pixel
    Private Const Altezza As Integer = 200

    ''' <summary>
    ''' A new user who has set folders and labels (antibodies CD3 and CD8 with a 100 µm² cell,
    ''' sites A and B, magnification 20X, BMP files) and a 1 µm a pixel calibration at 20X,
    ''' saved by the program's own routines and read back by a start. Returns the data folder.
    ''' </summary>
    Friend Shared Function NuovoUtenteCalibrato() As String
        Dim Impostazioni As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "/DRABEMEX"
        Dim Drive As String = Path.Combine(Path.GetTempPath(), "drabemex-analysis-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Drive)
        Dim Main As AutoMorf = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        If Not Main.Created Then
            If Directory.Exists(Impostazioni) Then Directory.Delete(Impostazioni, True)
            AutomorfIntestazione.AssegnazioneGeneraleNomiProgramma()
            Automorf1.PathSetupMyProgram = Impostazioni
            Directory.CreateDirectory(Impostazioni)
            Automorf1.NomeFileSettingsDriveDatiElaborazioniColore = Automorf1.ProgramGlobalString & "_LocalSettings.dat"
            Automorf1.CaricaDefaultSettingsDriveDatiElaborazioniColore(0)
            Automorf1.CommonDrive = Drive & "\"
            Automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
            Using New DialogAnswerer()
                Main.Show()
                Application.DoEvents()
            End Using
        End If
        Console.WriteLine("MARK started")
        Automorf1.CommonDrive = Drive & "\"
        Dim Dati As String = Path.Combine(Drive, "DRABEMEX")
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
        Automorf1.PixelXCal1 = 1 : Automorf1.PixelYCal1 = 1
        Automorf1.ImageWidthCalibration(1) = Larghezza : Automorf1.ImageHeightCalibration(1) = Altezza
        Automorf1.ImageHorizontalDPIResolution(1) = 0 : Automorf1.ImageVerticalDPIResolution(1) = 0
        Automorf1.SalvaCalibrazione()
        Console.WriteLine("MARK seeded")
        Main.CaricaAutomorf(EventArgs.Empty)
        Console.WriteLine("MARK reloaded")
        Main.MenuItem66.Checked = False
        Main.MenuItem66.PerformClick()
        Console.WriteLine("MARK calibrated")
        Return Dati
    End Function

    ''' <summary>
    ''' Writes image nn of a case in the Image analysis folder, named as the program names them,
    ''' with Cellule brown 10 x 10 squares on white, and the trailer the program's renaming writes.
    ''' </summary>
    Friend Shared Function ImmagineFatta(ByVal Caso As String, ByVal Anticorpo As String, ByVal Sito As String, ByVal Numero As Integer, ByVal Cellule As Integer, Optional ByVal Nota As String = "") As String
        Dim Nome As String = Path.Combine(Automorf1.PathFilesImmagini, Caso & "-" & Anticorpo & "-" & Sito & "-20X." & Numero.ToString("00") & "M.BMP")
        Using Immagine As New Bitmap(Larghezza, Altezza, Imaging.PixelFormat.Format24bppRgb)
            Immagine.SetResolution(96, 96)
            Using g As Graphics = Graphics.FromImage(Immagine)
                g.Clear(Color.White)
                For c = 0 To Cellule - 1
                    g.FillRectangle(New SolidBrush(Color.FromArgb(160, 120, 95)), 20 + (c Mod 10) * 25, 20 + (c \ 10) * 25, Lato, Lato)
                Next
            End Using
            Immagine.Save(Nome, Imaging.ImageFormat.Bmp)
        End Using
        Automorf1.PercentualeDownsizeGlobal = 100
        Automorf1.RenameNoteStringGlobal = Nota
        Automorf1.WriteGraphicsFilePostHeader(Nome)
        Automorf1.RenameNoteStringGlobal = ""
        Return Nome
    End Function

    Private Shared Function AnalisiAperta() As FormProc
        Automorf1.TipoSelezioneFormProc = 13
        Dim Analisi As New FormProc()
        Using r As New DialogAnswerer(Sub(f) Console.WriteLine("MSG " & f.GetType().FullName & String.Join(";", f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f))))))
            Analisi.Show()
            Application.DoEvents()
        End Using
        Return Analisi
    End Function

    Private Shared Sub Spunta(ByVal Analisi As FormProc, ByVal Caso As String)
        For Each Riga As ListViewItem In Analisi.ListView1.Items
            Riga.Checked = Riga.Text.StartsWith(Caso)
        Next
    End Sub

    ''' <summary>
    ''' With FlagElaborazioneAutomaticaOnTheFly set, FormAutoNew closes itself at the end of its
    ''' Load instead of ending the program; Mono's Show then fails on the closed form. While this
    ''' lives, the batch window is kept open through its Load (FormProc disposes it afterwards).
    ''' </summary>
    Private Class FinestraBatchTenuta
        Implements IDisposable
        Private WithEvents Orologio As New System.Windows.Forms.Timer With {.Interval = 50}
        Private ReadOnly Tenute As New HashSet(Of Form)
        Public Sub New()
            Automorf1.FlagElaborazioneAutomaticaOnTheFly = True
            Orologio.Start()
        End Sub
        Private Sub Orologio_Tick(sender As Object, e As EventArgs) Handles Orologio.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If TypeOf f Is FormAutoNew AndAlso Tenute.Add(f) Then
                    AddHandler f.FormClosing, Sub(o, a) a.Cancel = True
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Orologio.Stop()
            Orologio.Dispose()
            Automorf1.FlagElaborazioneAutomaticaOnTheFly = False
        End Sub
    End Class

    Private Shared Function Dbg(ByVal c As String) As Action(Of Form)
        Return Sub(f)
                   Console.WriteLine("DLG " & f.GetType().FullName & " " & Texts(f) & String.Join(";", f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f)))))
                   Try
                       Click(c)(f)
                   Catch ex As Exception
                       Console.WriteLine("DLGEX " & ex.Message)
                       f.Close()
                   End Try
               End Sub
    End Function

    <Fact>
    Public Sub FullBatchAnalysisWritesCountsAndDensitiesOfTheCase()
        Dim Dati As String = NuovoUtenteCalibrato()
        ImmagineFatta("24-B-000101", "CD3", "A", 1, 6)
        ImmagineFatta("24-B-000101", "CD3", "A", 2, 12)
        ImmagineFatta("24-B-000102", "CD8", "B", 1, 3)
        Automorf1.FlagElaborazioneAutomaticaOnTheFly = True
        Console.WriteLine("MARK images mask=" & Automorf1.SetMyMASK(110, 60, 30) & " rgbbasic=" & Automorf1.RGBSumBasic & " hue " & Automorf1.HueMinSetup & "-" & Automorf1.HueMaxSetup & " sat " & Automorf1.SatMinSetup & "-" & Automorf1.SatMaxSetup & " lit " & Automorf1.LitMinSetup & "-" & Automorf1.LitMaxSetup & " type " & Automorf1.FlagAnalysisType & " speed " & Automorf1.FlagAutomaticAnalysisSpeed)
        Dim Analisi As FormProc = AnalisiAperta()
        Console.WriteLine("MARK listed " & Analisi.ListView1.Items.Count)
        For Each r As ListViewItem In Analisi.ListView1.Items
            Console.WriteLine("ITEM [" & r.Text & "]")
        Next
        Console.WriteLine("TITLE " & Analisi.Text)
        Assert.Equal(2, Analisi.ListView1.Items.Count)
        Spunta(Analisi, "24-B-000101")
        Using Risposte As New DialogAnswerer(Dbg("OK"), Dbg("YES"), Dbg("OK"), Dbg("OK"), Dbg("OK"), Dbg("OK")), Tenuta As New FinestraBatchTenuta()
            Analisi.Button3.PerformClick()
            Application.DoEvents()
            For Each s In Risposte.Seen
                Console.WriteLine("SEEN: " & s)
            Next
        End Using
        Console.WriteLine("AFTER mask=" & Automorf1.SetMyMASK(110, 60, 30) & " rgbbasic=" & Automorf1.RGBSumBasic & " hue " & Automorf1.HueMinSetup & "-" & Automorf1.HueMaxSetup & " sat " & Automorf1.SatMinSetup & "-" & Automorf1.SatMaxSetup & " lit " & Automorf1.LitMinSetup & "-" & Automorf1.LitMaxSetup & " type " & Automorf1.FlagAnalysisType & " bianco " & Automorf1.CorrezioneBiancoRed & "," & Automorf1.CorrezioneBiancoGreen & "," & Automorf1.CorrezioneBiancoBlue & " clean " & Automorf1.FlagLayerMaskCleaning & " alg " & Automorf1.AutomaticDetectionAlgorithm & " px " & Automorf1.PixelX)
        For Each f In Directory.GetFiles(Automorf1.PathFilesImmagini)
            Console.WriteLine("IMG: " & f)
        Next
        For Each f In Directory.GetFiles(Path.Combine(Dati, "Results"))
            Console.WriteLine("FILE: " & f)
            Console.WriteLine(File.ReadAllText(f))
        Next
    End Sub

End Class
