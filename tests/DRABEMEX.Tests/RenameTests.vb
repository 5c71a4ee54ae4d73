Imports System.IO

''' <summary>
''' Jobs 12 and 13: Image capture > Manual / Automated processing (RenameFiles) and the capture
''' wizard's last step (FormWizard4) rename the files of Capture in progress into Image analysis.
''' </summary>
Public Class RenameTests

    ''' <summary>
    ''' A new user with folders, labels (CD3; sites TUMOR, STROMA; 20X) and an active calibration
    ''' saved through the program's routines, and Count made JPEGs in Capture in progress: the
    ''' oldest is the narrowest (60, 70, 80... pixels) and sorts last by name.
    ''' </summary>
    Private Shared Sub NewCapture(ByVal Count As Integer)
        ' The pointer goes to a corner, away from windows that earlier tests left on the screen.
        Cursor.Position = Point.Empty
        Dim Root As String = NewUserFolders()
        AutomorfIntestazione.AssegnazioneGeneraleNomiProgramma()
        ' The version string goes through the program's own MyVal, and the result is stored as a
        ' Single.
        Automorf1.MagicNumber = CSng(Automorf1.MyVal(Automorf1.CurrentProgramVersion))
        Automorf1.NomeFileAbMagnify = "DRABEMEX_Labels.dat"
        Automorf1.NomeFileCalibrazione = "DRABEMEX_Calibration.dat"
        Automorf1.NomeFileMyProgramRenameSequence = "DRABEMEX_FileRenameSequence.dat"
        ' Both folders sit under a Drive folder inside the new user's root, so every test that
        ' calls this method starts from empty capture and analysis folders.
        Automorf1.PathImmaginiInAcquisizione = Path.Combine(Root, "Drive", "Capture in progress")
        Automorf1.PathFilesImmagini = Path.Combine(Root, "Drive", "Image analysis")
        Automorf1.NamePathImmaginiInAcquisizione = "Capture in progress"
        Automorf1.NamePathFilesImmagini = "Image analysis"
        Directory.CreateDirectory(Automorf1.PathImmaginiInAcquisizione)
        Directory.CreateDirectory(Automorf1.PathFilesImmagini)
        Automorf1.ActiveFileExt = "JPG"
        Automorf1.IdentificativoProgramma = "M"
        ' The test bitmaps are at most 80 pixels wide, far under this width, so a rename never
        ' resizes them; the manual test checks this as a 100 percent downsize.
        Automorf1.CutOffLarghezzaRidimensionamento = 2048
        Automorf1.FlagEnabledFileCheck = 1
        Automorf1.FlagAdministratorEnabled_1 = False
        Automorf1.HistoryNumeroFilesRinominati = 0
        Automorf1.AntibodyIndex = 0
        Automorf1.NumImagesSeq = 0

        ' ReDim clears any labels left by earlier tests and gives elements 0 to 6, of which only
        ' entry 1 is filled.
        ReDim Automorf1.Antibody(6), Automorf1.CellMeanArea(6), Automorf1.Magnification(6)
        Automorf1.Antibody(1) = "CD3"
        Automorf1.StringaSedeCampionamento1 = "TUMOR"
        Automorf1.StringaSedeCampionamento2 = "STROMA"
        Automorf1.Magnification(1) = "20X"
        ' The labels are saved only after the file names and paths above are set.
        Automorf1.SalvaAbMagnificationFile()

        For i As Integer = 1 To Count
            ' The names run against age: i = 1 gives img9.jpg, the oldest, so sorting by name
            ' would pick the wrong files first.
            Dim Name As String = Path.Combine(Automorf1.PathImmaginiInAcquisizione, "img" & (10 - i) & ".jpg")
            ' Width is 50 + 10 * i, so img9 is 60, img8 is 70 and img7 is 80 pixels wide; later
            ' asserts use the width to tell which capture a renamed file came from.
            Using b As New Bitmap(50 + 10 * i, 40)
                b.Save(Name, Imaging.ImageFormat.Jpeg)
            End Using
            ' A 96 dpi JFIF density, as cameras write it (libgdiplus writes none).
            Dim Bytes() As Byte = File.ReadAllBytes(Name)
            Bytes(13) = 1 : Bytes(15) = 96 : Bytes(17) = 96
            File.WriteAllBytes(Name, Bytes)
            ' Times are one minute apart (10:01, 10:02, 10:03), so img9 is oldest and img7 newest.
            File.SetLastWriteTime(Name, New DateTime(2024, 1, 1, 10, i, 0))
        Next
        ' The calibration resolution of 96 dpi in slot 1 matches the density written into each
        ' JPEG above.
        ReDim Automorf1.ImageWidthCalibration(6), Automorf1.ImageHeightCalibration(6)
        ReDim Automorf1.ImageHorizontalDPIResolution(6), Automorf1.ImageVerticalDPIResolution(6)
        Automorf1.ImageHorizontalDPIResolution(1) = 96
        Automorf1.ImageVerticalDPIResolution(1) = 96
        ' The refusal test sets PixelYCal1 to 0 to get the incomplete-calibration message, so
        ' these values must stay nonzero here.
        Automorf1.PixelXCal1 = 0.5
        Automorf1.PixelYCal1 = 0.5
        Automorf1.FlagCalibrazioneAttiva = 1
        Automorf1.SalvaCalibrazione()
    End Sub

    ''' <summary>
    ''' Runs the clicks after the answerer's turn, so that the windows they open get answered too.
    ''' </summary>
    Private Shared Sub Later(ByVal f As Form, ByVal ParamArray Clicks() As Action(Of Form))
        ' BeginInvoke posts the clicks to the message loop, so they run only after the current
        ' answerer callback has returned.
        f.BeginInvoke(Sub()
                          For Each c In Clicks
                              c(f)
                          Next
                      End Sub)
    End Sub

    ''' <summary>
    ''' YES of a FormMessageNew question, closed without its button: the button disposes the window in
    ''' its own click, which under Mono leaves the calling dialog disabled and unable to close.
    ''' </summary>
    Private Shared Sub Yes(ByVal f As Form)
        ' The value 1 is what the caller reads as YES; it must be set before Close, which ends the
        ' modal wait.
        Automorf1.ResponseFormMessage = 1
        f.Close()
    End Sub

    Private Shared Function Analysis(ByVal Name As String) As String
        Return Path.Combine(Automorf1.PathFilesImmagini, Name)
    End Function

    ''' <summary>
    ''' The expected names show how these fields end up: flag "b" becomes B and number 123 becomes
    ''' 000123, giving 24-B-000123.
    ''' </summary>
    Private Shared Sub SetData(ByVal f As RenameFiles)
        f.TextAnno.Text = "24"
        f.TextFlag.Text = "b"
        f.TextNumero.Text = "123"
        f.RadioButton1.Checked = True
    End Sub

    <Fact>
    Public Sub ManualProcessingRenamesTheOldestFilesIntoImageAnalysisContinuingTheSequence()
        NewCapture(3)
        ' A file already numbered 01 makes 02 the first free number, so the rename must continue
        ' the sequence instead of starting over.
        File.WriteAllBytes(Analysis("24-B-000123-CD3-TUMOR-20X.01M.JPG"), {0})
        ' Type 2 opens the manual layout; the automated test uses 1.
        Automorf1.RenameFilesFormType = 2
        Using Answers As New DialogAnswerer(Sub(f)
                                                Dim r = DirectCast(f, RenameFiles)
                                                SetData(r)
                                                ' With 2 images requested out of 3 captures, the two
                                                ' oldest (60 and 70 pixels) are renamed and img7,
                                                ' the newest, stays behind.
                                                r.RadioButton7.Checked = True
                                                r.TextImmagini.Text = "2"
                                                r.TextNota.Text = "slide note"
                                                ' The clicks are posted with Later so that the OK
                                                ' answer is still queued for the message they raise.
                                                Later(f, Click("RENAME FILES"), Click("Exit"))
                                            End Sub, Click("OK"))
            ' Call is needed to invoke a method directly on a New expression.
            Call New RenameFiles().ShowDialog()
            Assert.Contains(Answers.Seen, Function(s) s.Contains("2 FILES RENAMED IN <IMAGE ANALYSIS> FOLDER"))
        End Using

        ' The oldest file (60 pixels wide) takes the first free number, 02.
        Dim Renamed As String = Analysis("24-B-000123-CD3-TUMOR-20X.02M.JPG")
        ' The image is disposed at once so that the file is not held open.
        Using b As Image = Image.FromFile(Renamed)
            Assert.Equal(60, b.Width)
        End Using
        Assert.True(File.Exists(Analysis("24-B-000123-CD3-TUMOR-20X.03M.JPG")))
        Assert.Equal({"img7.jpg"}, Directory.GetFiles(Automorf1.PathImmaginiInAcquisizione).Select(Function(x) Path.GetFileName(x)))

        ' The trailer carries the calibration and the note, as Analysis reads it back, and the
        ' renamed file keeps the resolution of the calibration.
        Assert.Equal(0, CInt(Automorf1.ReadGraphicsFilePostHeaderAndResolution(Renamed)))
        Assert.Equal("slide note", Automorf1.RenameNoteStringGlobal)
        Assert.Equal(100.0!, Automorf1.PercentualeDownsizeGlobal)
    End Sub

    <Fact>
    Public Sub AutomatedProcessingFollowsTheAutomationSetupSiteAfterSite()
        NewCapture(3)
        Automorf1.RenameFilesFormType = 1
        Using Answers As New DialogAnswerer(Sub(f)
                                                Dim r = DirectCast(f, RenameFiles)
                                                SetData(r)
                                                ' The setup asks for 2 TUMOR images and then 1
                                                ' STROMA, so the oldest two become TUMOR 01 and 02
                                                ' and the newest becomes STROMA 01; no earlier files
                                                ' exist, so both sites start at 01.
                                                Click("Automation setup")(f)
                                                r.TextBox1.Text = "2"
                                                r.TextBox2.Text = "1"
                                                Click("Save setup")(f)
                                                Later(f, Click("RENAME FILES"), Click("Exit"))
                                            End Sub, Click("OK"))
            Call New RenameFiles().ShowDialog()
        End Using

        ' Save setup writes the sequence file under the name set in NewCapture.
        Assert.True(File.Exists(Path.Combine(Automorf1.PathSetupMyProgram, "DRABEMEX_FileRenameSequence.dat")))
        Dim Names = Directory.GetFiles(Automorf1.PathFilesImmagini).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x)
        Assert.Equal({"24-B-000123-CD3-STROMA-20X.01M.JPG", "24-B-000123-CD3-TUMOR-20X.01M.JPG", "24-B-000123-CD3-TUMOR-20X.02M.JPG"}, Names)
        Using b As Image = Image.FromFile(Analysis("24-B-000123-CD3-STROMA-20X.01M.JPG"))
            ' 80 pixels is img7, the newest capture, which confirms that the second site takes the
            ' last file.
            Assert.Equal(80, b.Width)
        End Using
    End Sub

    <Fact>
    Public Sub ImageCaptureItemsRefuseWithoutLabelsOrActiveCalibration()
        Dim Main = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        ' Each case breaks one prerequisite of an otherwise complete capture and gives the refusal
        ' text it must produce.
        Dim Cases As New List(Of KeyValuePair(Of Action, String)) From {
            New KeyValuePair(Of Action, String)(Sub() Automorf1.Magnification(1) = "", "YOU MUST SET LABELS OF MAGNIFICATIONS"),
            New KeyValuePair(Of Action, String)(Sub() Automorf1.FlagCalibrazioneAttiva = 0, "YOU MUST ACTIVATE AN EXISTING CALIBRATION"),
            New KeyValuePair(Of Action, String)(Sub() Automorf1.PixelYCal1 = 0, "YOU MUST COMPLETE CALIBRATION")}
        For Each c In Cases
            ' NewCapture runs again for each case, so each case breaks only one prerequisite.
            NewCapture(1)
            c.Key.Invoke()
            Using Answers As New DialogAnswerer()
                Main.MenuItem35.PerformClick()
                ' Exactly one message means the refusal comes before any other window opens.
                Assert.Equal(1, Answers.Seen.Count)
                Assert.Contains(c.Value, Answers.Seen(0))
            End Using
        Next
        Assert.Empty(Directory.GetFiles(Automorf1.PathFilesImmagini))
    End Sub

    ''' <summary>Steps 1-3 of the wizard: case 24-B-000123, CD3, 2 TUMOR images from n° 5, 1 STROMA.</summary>
    Private Shared Sub WizardSteps1To3()
        Automorf1.NumeroAnnoWizard = "24"
        Automorf1.FlagCasoWizard = "B"
        Automorf1.NumeroEsameWizard = "000123"
        Automorf1.NumeroAnticorpoSceltoWizard = 1
        Automorf1.AnticorpoWizard = "CD3"
        Automorf1.NumeroImmaginiSito1Wizard = 2
        ' The offset is one less than the first number: 4 gives TUMOR 05 and 06, while offset 0
        ' gives STROMA 01.
        Automorf1.OffsetNumeroImmaginiSito1Wizard = 4
        Automorf1.NumeroImmaginiSito2Wizard = 1
        Automorf1.OffsetNumeroImmaginiSito2Wizard = 0
        ' Sites 3 and 4 take no images, so the step expects 2 + 1 = 3 files.
        Automorf1.NumeroImmaginiSito3Wizard = 0
        Automorf1.NumeroImmaginiSito4Wizard = 0
    End Sub

    <Fact>
    Public Sub WizardStep4RenamesTheSavedFieldsWithTheNumbersOfStep3AndKeepsTheHistory()
        NewCapture(3)
        WizardSteps1To3()
        ' The step renames by itself once the three files are there.
        Using Answers As New DialogAnswerer(Sub(f)
                                            End Sub, Click("OK"))
            Call New FormWizard4().ShowDialog()
        End Using

        Dim Names = Directory.GetFiles(Automorf1.PathFilesImmagini).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x)
        Assert.Equal({"24-B-000123-CD3-STROMA-20X.01M.JPG", "24-B-000123-CD3-TUMOR-20X.05M.JPG", "24-B-000123-CD3-TUMOR-20X.06M.JPG"}, Names)
        Assert.Empty(Directory.GetFiles(Automorf1.PathImmaginiInAcquisizione))

        ' The first history row is TUMOR 05 and the last is STROMA 01, in rename order; blank rows
        ' are filtered out first.
        Automorf1.TipoFormHistory = 0
        Using History As New FormHistory()
            History.Show()
            Dim Rows = History.ListBox1.Items.Cast(Of Object)().Select(Function(x) CStr(x)).Where(Function(x) x <> "").ToList()
            Assert.Equal(3, Rows.Count)
            Assert.Contains("Data: 24-B-000123 - Antibody: CD3 - Site: TUMOR - Magnification: 20X - n°: 05", Rows(0))
            Assert.Contains("Site: STROMA - Magnification: 20X - n°: 01", Rows(2))
        End Using
    End Sub

    <Fact>
    Public Sub WizardStep4WithFewerFilesThanExpectedWarnsAndRenamesNothing()
        NewCapture(2)
        WizardSteps1To3()
        ' With 2 files against 3 expected, RENAME only warns, and BACK leaves the step.
        Using Answers As New DialogAnswerer(Sub(f)
                                                Later(f, Click("RENAME"), Click("BACK"))
                                            End Sub)
            Call New FormWizard4().ShowDialog()
            Assert.Contains(Answers.Seen, Function(s) s.Contains("2 FILES IN <CAPTURE IN PROGRESS> FOLDER, 3 EXPECTED"))
        End Using
        Assert.Equal(2, Directory.GetFiles(Automorf1.PathImmaginiInAcquisizione).Length)
        Assert.Empty(Directory.GetFiles(Automorf1.PathFilesImmagini))
        Assert.Equal(0, Automorf1.HistoryNumeroFilesRinominati)
    End Sub

    <Fact>
    Public Sub WizardStep3StartsEachSiteAfterItsHighestNumberInImageAnalysis()
        NewCapture(0)
        WizardSteps1To3()
        Automorf1.NumeroMassimoFilesFolder = 2
        ' TUMOR holds 01 and 07 and STROMA holds 02, so starting after the highest number gives 8
        ' and 3, not the next count; the gap from 02 to 06 is not reused.
        For Each Name In {"TUMOR-20X.01M", "TUMOR-20X.07M", "STROMA-20X.02M"}
            File.WriteAllBytes(Analysis("24-B-000123-CD3-" & Name & ".JPG"), {0})
        Next
        Dim Starts() As String = Nothing
        Using Answers As New DialogAnswerer(Sub(f)
                                                Dim w = DirectCast(f, FormWizard3)
                                                ' The start numbers are read while the step is open,
                                                ' and BACK then closes it.
                                                Starts = {w.TextBox5.Text, w.TextBox6.Text}
                                                Click("BACK")(f)
                                            End Sub)
            Call New FormWizard3().ShowDialog()
        End Using
        Assert.Equal({"8", "3"}, Starts)
    End Sub

    ''' <summary>A new user whose Captured images folder holds the given files.</summary>
    Private Shared Sub NewCapturedImages(ByVal ParamArray Names() As String)
        NewCapture(0)
        ' Captured images is made next to Image analysis, under the same Drive folder.
        Automorf1.PathImmaginiAcquisite = Path.Combine(Path.GetDirectoryName(Automorf1.PathFilesImmagini), "Captured images")
        Directory.CreateDirectory(Automorf1.PathImmaginiAcquisite)
        Automorf1.NumeroMassimoFilesFolder = 1
        Automorf1.FlagElaborazioneAutomaticaOnTheFlyExecuted = False
        For Each Name In Names
            ' Each file holds its own name, so a copy's content shows which source it came from.
            File.WriteAllText(Path.Combine(Automorf1.PathImmaginiAcquisite, Name), Name)
        Next
    End Sub

    <Fact>
    Public Sub WizardExitCopiesNewlyCapturedFilesIntoImageAnalysis()
        NewCapturedImages("new.jpg", "old.jpg", "list.txt")
        ' A file of the same name already in Image analysis must survive the copy unchanged.
        File.WriteAllText(Analysis("old.jpg"), "analysed")

        ' Two YES answers answer the two questions that EXIT raises, and Yes closes them without
        ' their buttons.
        Using Answers As New DialogAnswerer(Sub(f) Later(f, Click("EXIT")), AddressOf Yes, AddressOf Yes)
            Call New FormWizard1().ShowDialog()
            Assert.Contains(Answers.Seen, Function(s) s.Contains("HAS COPIED 1 FILE IN <IMAGE ANALYSIS> FOLDER"))
        End Using
        Assert.Equal("new.jpg", File.ReadAllText(Analysis("new.jpg")))
        Assert.Equal("analysed", File.ReadAllText(Analysis("old.jpg")))
        ' The copied new.jpg leaves Captured images; old.jpg, already analysed, and list.txt, not
        ' a JPG, stay.
        Assert.Equal({"list.txt", "old.jpg"}, Directory.GetFiles(Automorf1.PathImmaginiAcquisite).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x))
    End Sub

    <Fact>
    Public Sub WizardExitKeepsTheCapturesItCouldNotCopy()
        NewCapturedImages("new.jpg")
        ' Without the Image analysis folder the copy fails; the added OK answers the FILE COPY
        ' ERROR message that appears between the two questions.
        Directory.Delete(Automorf1.PathFilesImmagini)
        Using Answers As New DialogAnswerer(Sub(f) Later(f, Click("EXIT")), AddressOf Yes, Click("OK"), AddressOf Yes)
            Call New FormWizard1().ShowDialog()
            Assert.Contains(Answers.Seen, Function(s) s.Contains("FILE COPY ERROR"))
        End Using
        Assert.True(File.Exists(Path.Combine(Automorf1.PathImmaginiAcquisite, "new.jpg")))
    End Sub

End Class
