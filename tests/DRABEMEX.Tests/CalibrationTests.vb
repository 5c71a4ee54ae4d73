Imports System.IO
Imports System.Drawing.Imaging
Imports System.Reflection

''' <summary>
''' Jobs 6 and 7: Start > #1 Set folders and labels (FormUniLabel) and Start > #2 Calibration
''' (FormCalibration), through the forms' own menus and buttons.
''' </summary>
Public Class CalibrationTests

    ''' <summary>
    ''' A user whose settings hold the given magnification labels and no calibration, with a
    ''' capture folder for the calibration images (returned).
    ''' </summary>
    Private Shared Function NewCalibrationUser(ByVal ParamArray Labels() As String) As String
        ' Every settings file is named from ProgramGlobalString inside a fresh user folder.
        Dim Root As String = NewUserFolders()
        AutomorfIntestazione.AssegnazioneGeneraleNomiProgramma()
        ' MagicNumber is set before CaricaCalibrazione reads, and before later SalvaCalibrazione
        ' calls write.
        Automorf1.MagicNumber = CSng(Automorf1.MyVal(Automorf1.CurrentProgramVersion))
        Automorf1.NomeFileCalibrazione = Automorf1.ProgramGlobalString & "_Calibration.dat"
        Automorf1.NomeFileAbMagnify = Automorf1.ProgramGlobalString & "_Labels.dat"
        Automorf1.NomeFilePath = Automorf1.ProgramGlobalString & "_Paths.dat"
        Automorf1.NomeFileConversione = Automorf1.ProgramGlobalString & "_Files.dat"
        Automorf1.NomeFileSetup = Automorf1.ProgramGlobalString & "_Setup.dat"
        ' The arrays are sized 0 to 6 before CaricaCalibrazione fills them. Index 1 is the first
        ' magnification, as ImageWidthCalibration(1) and ImageHorizontalDPIResolution(1) are read
        ' in the tests.
        ReDim Automorf1.HueMinPreset(6), Automorf1.HueMaxPreset(6), Automorf1.SatMinPreset(6), Automorf1.SatMaxPreset(6)
        ReDim Automorf1.LitMinPreset(6), Automorf1.LitMaxPreset(6), Automorf1.RGBSumPreset(6)
        ReDim Automorf1.Magnification(6), Automorf1.Antibody(6), Automorf1.CellMeanArea(6)
        ReDim Automorf1.ImageWidthCalibration(6), Automorf1.ImageHeightCalibration(6), Automorf1.AutomaticResizePercentageArray(6)
        ReDim Automorf1.ImageHorizontalDPIResolution(6), Automorf1.ImageVerticalDPIResolution(6)
        Automorf1.CaricaCalibrazione()
        ' Labels(0) goes to Magnification(1), and so on. With no labels passed, none is written
        ' here.
        For i = 1 To Labels.Length
            Automorf1.Magnification(i) = Labels(i - 1)
        Next
        ' The user starts with no active calibration and no resize factor. JPG matches the
        ' Micrometer images.
        Automorf1.FlagCalibrazioneAttiva = 0
        Automorf1.FattoreRidimensionamento = 0
        Automorf1.ActiveFileExt = "JPG"
        ' Calibration images are written into this folder, and its path is returned to the tests.
        Automorf1.PathImmaginiInAcquisizione = Path.Combine(Root, "Drive", "Capture")
        Directory.CreateDirectory(Automorf1.PathImmaginiInAcquisizione)
        Return Automorf1.PathImmaginiInAcquisizione
    End Function

    ''' <summary>
    ''' A 1000x800 micrometer image: two marks 500 pixels apart on each axis, resolution Dpi.
    ''' </summary>
    Private Shared Function Micrometer(ByVal Folder As String, ByVal Dpi As Byte) As String
        ' The resolution is part of the name, so images of 72 and 96 dpi are separate files.
        Dim Name As String = Path.Combine(Folder, "MICROMETER" & Dpi & ".JPG")
        Using Bmp As New Bitmap(1000, 800, PixelFormat.Format24bppRgb), G As Graphics = Graphics.FromImage(Bmp)
            G.Clear(Color.White)
            ' The 5-pixel marks cover x 248 to 252 and 748 to 752, centred on 250 and 750: 500
            ' pixels apart. They span y 370 to 429, so the presses at y 400 fall on them.
            G.FillRectangle(Brushes.Black, 248, 370, 5, 60)
            G.FillRectangle(Brushes.Black, 748, 370, 5, 60)
            Bmp.Save(Name, ImageFormat.Jpeg)
        End Using
        ' The JFIF header's density: units = dots per inch, then X and Y.
        Dim Bytes() As Byte = File.ReadAllBytes(Name)
        ' By the JFIF layout, byte 13 is the density unit (1 = dots per inch). The X and Y
        ' densities are big-endian 16-bit values at bytes 14 to 15 and 16 to 17, so each one
        ' equals Dpi, which is at most 255 as a Byte. This relies on the encoder writing the JFIF
        ' header first.
        Bytes(13) = 1 : Bytes(14) = 0 : Bytes(15) = Dpi : Bytes(16) = 0 : Bytes(17) = Dpi
        File.WriteAllBytes(Name, Bytes)
        Return Name
    End Function

    ''' <summary>Types a full file name into the open file dialog and opens it.</summary>
    Private Shared Function OpenFile(ByVal Name As String) As Action(Of Form)
        Return Sub(f)
                   ' Only a visible box of exactly type ComboBox whose text holds no "(" is taken
                   ' as the name box. The typed name then opens with the dialog's Open button.
                   FindAll(Of ComboBox)(f).First(Function(c) c.Visible AndAlso c.GetType() Is GetType(ComboBox) AndAlso Not c.Text.Contains("(")).Text = Name
                   Click("Open")(f)
               End Sub
    End Function

    ''' <summary>A mouse button pressed on a window's picture at image point X, Y (zoom 100%).</summary>
    Private Shared Sub Press(ByVal Picture As PictureBox, ByVal Button As MouseButtons, ByVal X As Integer, ByVal Y As Integer)
        ' OnMouseDown is protected, so it is called by reflection to raise MouseDown with one
        ' click and no wheel delta. At 100% zoom, X and Y are image pixels.
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Picture, {New MouseEventArgs(Button, 1, X, Y, 0)})
    End Sub

    ''' <summary>Loads the image for the horizontal calibration of 10x and traces its 500 pixel line.</summary>
    Private Shared Sub TraceHorizontalLine(ByVal Form As FormCalibration)
        Form.Show()
        Form.PrimoMenuCaricaH.PerformClick()
        ' The two left presses put the line's ends on the mark centres, 500 pixels apart. The
        ' right press follows them, and the caller then finds the "500 pixel long line" message.
        Press(Form.PictureBox1, MouseButtons.Left, 250, 400)
        Press(Form.PictureBox1, MouseButtons.Left, 750, 400)
        Press(Form.PictureBox1, MouseButtons.Right, 500, 400)
    End Sub

    <Fact>
    Public Sub CalibrationFromATracedLineIsSavedAndReadBack()
        Dim Image As String = Micrometer(NewCalibrationUser("10x", "40x"), 96)
        Dim Form As New FormCalibration
        ' Answers in order are: pick the image, OK, a length of 100 micron, OK. 100 micron over
        ' 500 pixels gives 0.2 micron per pixel, the ".2 micron" in the check below.
        Using Answers As New DialogAnswerer(OpenFile(Image), Click("OK"), Type("100"), Click("OK"))
            TraceHorizontalLine(Form)
            Assert.Contains(Answers.Seen, Function(s) s.Contains("500 pixel long line"))
            Assert.Contains(Answers.Seen, Function(s) s.Contains("1 Pixel = .2 micron"))
        End Using
        Assert.Equal("Click to activate", Form.Label1.Text)
        ' OnClick is protected and raised by reflection, as a click on the label would be. The
        ' label invites this click once the calibration exists.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.Label1, {EventArgs.Empty})
        Form.Close()

        ' The main window measures a line on the loaded image: both ends on one spot span a pixel.
        Dim Main As AutoMorf = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        ' Both ends land on one spot, and the line spans one pixel's diagonal: 0.2 × √2 ≈ 0.2828
        ' micron.
        For Each Button In {MouseButtons.Left, MouseButtons.Right}
            Press(Main.PictureBox1, Button, 50, 50)
        Next
        Assert.Contains("Line length", Main.Text)
        Assert.Equal(0.2 * Math.Sqrt(2), Automorf1.LineaTracciata, 6)

        ' The values are zeroed and then reloaded, so only what the file holds can pass. The width
        ' of 1000 and the 96 dpi come from the image.
        Automorf1.PixelXCal1 = 0 : Automorf1.PixelYCal1 = 0
        Automorf1.CaricaCalibrazione()
        Assert.Equal(0.2, Automorf1.PixelXCal1, 6)
        Assert.Equal(0.2, Automorf1.PixelYCal1, 6)
        Assert.Equal(1000, Automorf1.ImageWidthCalibration(1))
        Assert.Equal(96.0F, Automorf1.ImageHorizontalDPIResolution(1))
    End Sub

    ''' <summary>
    ''' Load image for horizontal calibration at the screen size the program's start reads: once
    ''' the form's message is closed, a white point of the image is on the screen. Under Xvfb this
    ''' takes a server without MIT-SHM (README).
    ''' </summary>
    <Fact>
    Public Sub TheLoadedImageIsDrawnOnTheScreen()
        Dim Image As String = Micrometer(NewCalibrationUser("10x"), 96)
        ' The form is drawn at the real screen size instead of the size the program's start would
        ' set.
        Automorf1.LarghezzaSchermoGlobale = Screen.PrimaryScreen.Bounds.Width
        Automorf1.AltezzaSchermoGlobale = Screen.PrimaryScreen.Bounds.Height
        Dim Form As New FormCalibration, Pixel As Color
        ' BeginInvoke queues this work to run from the modal loop after the first answer returns.
        ' It loads the image (answered by OpenFile and OK), waits, and reads one screen pixel.
        ' Form.Close then ends ShowDialog.
        Dim Load As Action(Of Form) = Sub(f) f.BeginInvoke(Sub()
                                                               Form.PrimoMenuCaricaH.PerformClick()
                                                               DoEventsForASecond()
                                                               Using Shot As New Bitmap(1, 1), G As Graphics = Graphics.FromImage(Shot)
                                                                   ' Image point (100, 100) is far from both marks, so
                                                                   ' it should be white.
                                                                   G.CopyFromScreen(Form.PictureBox1.PointToScreen(New Point(100, 100)), Point.Empty, Shot.Size)
                                                                   Pixel = Shot.GetPixel(0, 0)
                                                               End Using
                                                               Form.Close()
                                                           End Sub)
        Using Answers As New DialogAnswerer(Load, OpenFile(Image), Click("OK"))
            Form.ShowDialog()
        End Using
        ' ARGB values are compared, because Color equality also compares whether a colour is
        ' named.
        Assert.Equal(Color.White.ToArgb(), Pixel.ToArgb())
    End Sub

    <Fact>
    Public Sub DataEnteredManuallyWithTheirResolutionAreActivated()
        Dim Image As String = Micrometer(NewCalibrationUser("10x"), 72)
        Dim Form As New FormCalibration
        ' Answers in order are: a size typed with a comma, OK, YES, the image, OK. "0,05" is
        ' stored as 0.05 on both axes, and the image gives the 72 dpi.
        Using Answers As New DialogAnswerer(Type("0,05"), Click("OK"), Click("YES"), OpenFile(Image), Click("OK"))
            Form.Show()
            Form.PrimoMenuManualSet.PerformClick()
        End Using
        Assert.Equal(0.05, Automorf1.PixelXCal1, 6)
        Assert.Equal(0.05, Automorf1.PixelYCal1, 6)
        Assert.Equal(72.0F, Automorf1.ImageVerticalDPIResolution(1))

        ' A click on the magnification's label activates it and closes the form.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.Label1, {EventArgs.Empty})
        ' Activation sets the active calibration to the first magnification, copies its value into
        ' PixelXAttivo and puts the label in the main window's title.
        Assert.Equal(1, Automorf1.FlagCalibrazioneAttiva)
        Assert.Equal(0.05, Automorf1.PixelXAttivo, 6)
        Assert.EndsWith("calibration: 10x", Global.DRABEMEX.My.MyProject.Forms.AutoMorf.Text)
        Assert.False(Form.Visible)
    End Sub

    <Fact>
    Public Sub WithoutMagnificationLabelsTheCalibrationFormCloses()
        NewCalibrationUser()
        Dim Form As New FormCalibration, Warning As String = "", StayedOpen As Boolean = False
        ' The form is modal and visible while its Load warns, so the message is picked by type.
        ' The warning is answered after a second, as a user would: an answer while Mono is still
        ' mapping the form, whose Load shows the warning, leaves ShowDialog failing.
        Using Ticker As New Timer With {.Interval = 1000}
            ' The first tick that finds the message records its text and presses OK. A later tick
            ' that still sees the form flags it and cancels, so ShowDialog cannot hang the run.
            AddHandler Ticker.Tick, Sub()
                                        Dim Message As Form = Application.OpenForms.OfType(Of FormMessageNew)().FirstOrDefault()
                                        If Message IsNot Nothing Then
                                            Warning = Texts(Message) : Click("OK")(Message)
                                        ElseIf Warning <> "" AndAlso Form.Visible Then
                                            StayedOpen = True : Form.DialogResult = DialogResult.Cancel
                                        End If
                                    End Sub
            Ticker.Start()
            Form.ShowDialog()
        End Using
        Assert.Contains("AT LEAST ONE LABEL OF MAGNIFICATION", Warning)
        Assert.False(StayedOpen)
    End Sub

    <Fact>
    Public Sub AnImageOfAnotherResolutionClearsTheOtherAxis()
        Dim Image As String = Micrometer(NewCalibrationUser("10x"), 72)
        ' A full calibration at 96 dpi on both axes is saved first. Loading a 72 dpi image for the
        ' vertical axis then asks to replace it and warns that resolutions differ.
        Automorf1.PixelXCal1 = 0.2 : Automorf1.PixelYCal1 = 0.2
        Automorf1.ImageHorizontalDPIResolution(1) = 96 : Automorf1.ImageVerticalDPIResolution(1) = 96
        Automorf1.SalvaCalibrazione()
        Dim Form As New FormCalibration
        Using Answers As New DialogAnswerer(Click("YES"), OpenFile(Image), Click("OK"))
            Form.Show()
            Form.PrimoMenuCaricaV.PerformClick()
            Assert.Contains("DO YOU WANT TO REPLACE THIS CALIBRATION?", Answers.Seen(0))
            Assert.Contains(Answers.Seen, Function(s) s.Contains("MUST HAVE THE SAME RESOLUTION"))
        End Using
        Form.Close()

        Automorf1.CaricaCalibrazione()
        ' The horizontal axis is cleared, and its resolution is kept as -96. The next test shows
        ' that such a negative value keeps Activate disabled.
        Assert.Equal(0.0, Automorf1.PixelXCal1)
        Assert.Equal(-96.0F, Automorf1.ImageHorizontalDPIResolution(1))
    End Sub

    <Fact>
    Public Sub ActivateStaysOffForACalibrationWithoutResolution()
        NewCalibrationUser("10x")
        Automorf1.PixelXCal1 = 0.2 : Automorf1.PixelYCal1 = 0.2
        ' Negative resolutions stand for an axis saved without a valid resolution, even though the
        ' value is 0.2.
        Automorf1.ImageHorizontalDPIResolution(1) = -96 : Automorf1.ImageVerticalDPIResolution(1) = -96
        Automorf1.SalvaCalibrazione()
        Dim Form As New FormCalibration
        Form.Show()
        Assert.False(Form.PrimoMenuAttiva.Enabled)
        Form.Close()
    End Sub

    <Fact>
    Public Sub AZeroLengthLeavesTheAxisUnset()
        Dim Image As String = Micrometer(NewCalibrationUser("10x"), 96)
        Dim Form As New FormCalibration
        ' Typing 0 as the length gives the greater-than-zero warning and no per-pixel value. After
        ' a reload, the axis is still 0.
        Using Answers As New DialogAnswerer(OpenFile(Image), Click("OK"), Type("0"), Click("OK"))
            TraceHorizontalLine(Form)
            Assert.Contains(Answers.Seen, Function(s) s.Contains("MUST BE GREATER THAN ZERO"))
            Assert.DoesNotContain(Answers.Seen, Function(s) s.Contains("1 Pixel ="))
        End Using
        Form.Close()

        Automorf1.CaricaCalibrazione()
        Assert.Equal(0.0, Automorf1.PixelXCal1)
    End Sub

    ''' <summary>A missing folder typed on the data drive is offered to be made.</summary>
    <Fact>
    Public Sub AFolderTypedOnTheDataDriveIsOfferedToBeMade()
        NewCalibrationUser("10x")
        ' The labels file is saved before the form reads it.
        Automorf1.SalvaAbMagnificationFile()
        Dim Folder As String = Automorf1.CommonDrive & "DRABEMEX/New"
        Dim Form As New FormUniLabel
        Using Answers As New DialogAnswerer()
            Form.Show()
            ' One label, area and site are filled as in the save test, so the missing folder is
            ' the check being reached.
            Form.TextBoxA1.Text = "CD3" : Form.TextBoxC1.Text = "50" : Form.TextBox15.Text = "ln"
            Form.TextBox1.Text = Folder
            Form.Button15.PerformClick()
            Assert.Contains("PATH <" & Folder & "> DOESN'T EXIST!", Answers.Seen(0))
        End Using
    End Sub

    <Fact>
    Public Sub FoldersAndLabelsAreSavedAndReadBack()
        NewCalibrationUser()
        Automorf1.SalvaAbMagnificationFile()
        Dim Form As New FormUniLabel
        ' Up to four windows are answered YES, in the order they open.
        Using Answers As New DialogAnswerer(Click("YES"), Click("YES"), Click("YES"), Click("YES"))
            Form.Show()
            For Each DefaultFolder In {Form.Button1, Form.Button3, Form.Button5, Form.Button7}
                DefaultFolder.PerformClick()
            Next
            Form.RadioButton2.Checked = True
            Form.TextBoxM1.Text = "40"
            ' The labels come back as "40x" and "2_5x", with the dot turned into "_" and "x"
            ' appended. The unset third label stays "".
            Form.TextBoxM3.Text = "2.5"
            Form.TextBoxA1.Text = "CD3"
            Form.TextBoxC1.Text = "50"
            ' The sites read back upper-cased with the blank one moved to the end: "ln", "", "tu",
            ' "st" becomes LN, TU, ST, "".
            Form.TextBox15.Text = "ln" : Form.TextBox16.Text = "" : Form.TextBox17.Text = "tu" : Form.TextBox18.Text = "st"
            Form.Button15.PerformClick()
        End Using
        Assert.False(Form.Visible)

        ' Both values are cleared so the checks below can only pass from the saved files.
        Automorf1.ActiveFileExt = "" : Automorf1.PathFilesRisultati = ""
        Automorf1.CaricaAbMagnificationFile()
        Automorf1.CaricaPathFile()
        Automorf1.CaricaFileConversione()
        Assert.Equal({"40x", "2_5x", ""}, {Automorf1.Magnification(1), Automorf1.Magnification(2), Automorf1.Magnification(3)})
        Assert.Equal("CD3", Automorf1.Antibody(1))
        Assert.Equal(50.0, Automorf1.CellMeanArea(1))
        Assert.Equal({"LN", "TU", "ST", ""}, {Automorf1.StringaSedeCampionamento1, Automorf1.StringaSedeCampionamento2, Automorf1.StringaSedeCampionamento3, Automorf1.StringaSedeCampionamento4})
        Assert.Equal("JPG", Automorf1.ActiveFileExt)
        ' The results folder is checked on disk, and it must exist after the save.
        Assert.Equal(Automorf1.CommonDrive & "DRABEMEX\Results", Automorf1.PathFilesRisultati)
        Assert.True(Directory.Exists(Automorf1.PathFilesRisultati))
    End Sub

End Class
