Imports System.IO
Imports System.Reflection

''' <summary>
''' Jobs 2 to 5: the Setup and File menus of the main window. Each test starts the main window for
''' a new user with a data drive (as StartTests does), works its menu items, and reads the changed
''' settings back with CaricaSetup, as the next start does.
''' </summary>
Public Class SetupTests
    Implements IDisposable

    ''' <summary>
    ''' The main window for the test. xUnit builds a new SetupTests for each test, so each test gets
    ''' its own constructor and Dispose around it.
    ''' </summary>
    Private ReadOnly Main As AutoMorf

    Public Sub New()
        ' This delete must come before SeedDataDrive, which writes its local settings into this
        ' same folder; in the other order the seeded drive would be erased and the start would not
        ' see it.
        If Directory.Exists(SettingsFolder()) Then Directory.Delete(SettingsFolder(), True)
        ' The "N" format gives 32 hex digits without hyphens, so each test's drive folder is new
        ' and empty.
        Dim Drive As String = Path.Combine(Path.GetTempPath(), "drabemex-drive-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Drive)
        SeedDataDrive(Drive)
        Main = Global.DRABEMEX.My.MyProject.Forms.AutoMorf
        ' The answerer is created before Show so that its timer is running when the Load opens
        ' modal windows; with no steps it closes each one it meets.
        Using New DialogAnswerer()
            Main.Show()
            ' DoEvents lets the window finish handling the messages that Show queued while the
            ' answerer is still there to close any window they open.
            Application.DoEvents()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing and disposing the default instance makes the next test's My.Forms access build a
        ' new AutoMorf whose Load runs again.
        Main.Close()
        Main.Dispose()
    End Sub

    ''' <summary>Runs the steps on the window after its opening call has returned, so that the
    ''' windows they open in turn are answered by the next steps.</summary>
    Private Shared Function Later(Of T As Form)(ByVal Steps As Action(Of T)) As Action(Of Form)
        ' BeginInvoke only queues the steps, so the answerer's tick returns at once and keeps
        ' ticking. Later ticks can then give the remaining answers to the modal windows the steps
        ' open. DirectCast throws if the window is not a T.
        Return Sub(f) f.BeginInvoke(Sub() Steps(DirectCast(f, T)))
    End Function

    <Fact>
    Public Sub OneOptionSettingsMoveTheirCheckAndAreReadBackAtTheNextStart()
        Main.MenuItem213.PerformClick()                     ' Manual analysis mask: Green
        Main.MenuItem266.PerformClick()                     ' Automatic analysis > Mode: Value 1
        Main.MenuItem229.PerformClick()                     ' Layer mask cleaning: Type 1
        Main.MenuPeripheralWhiteBackground.PerformClick()
        Using New DialogAnswerer()
            Main.MenuItem176.PerformClick()                 ' Filters: Blur 3x3 reloads the window
        End Using
        ' The clicked item takes the check and the item that held it (214, 264) loses it, as in an
        ' option group.
        Assert.True(Main.MenuItem213.Checked And Not Main.MenuItem214.Checked)
        Assert.True(Main.MenuItem266.Checked And Not Main.MenuItem264.Checked)

        ' Setting each flag to a value other than the one expected means the next assert passes
        ' only if CaricaSetup takes the values from the saved file.
        Automorf1.FlagColorMask = 3 : Automorf1.AutomaticDetectionAlgorithm = 2 : Automorf1.FlagLayerMaskCleaning = 2
        Automorf1.FlagGestioneBackgroundPeriferico = 0 : Automorf1.FlagKernel = 0
        Automorf1.CaricaSetup()
        Assert.Equal({2, 4, 1, 1, 1}, {CInt(Automorf1.FlagColorMask), CInt(Automorf1.AutomaticDetectionAlgorithm),
                     CInt(Automorf1.FlagLayerMaskCleaning), CInt(Automorf1.FlagGestioneBackgroundPeriferico), CInt(Automorf1.FlagKernel)})
        ' After the read-back, the menu checks agree with the values loaded.
        Assert.True(Main.MenuItem213.Checked And Main.MenuItem266.Checked And Main.MenuItem229.Checked And Main.MenuPeripheralWhiteBackground.Checked)

        ' Setup > Reset settings, up to its restart message: the defaults are saved and read back.
        Automorf1.CaricaDefaults(1) : Automorf1.SalvaSetup() : Automorf1.CaricaSetup()
        ' The default items 214, 264 and 238 are checked again once the defaults have been saved
        ' and loaded.
        Assert.True(Main.MenuItem214.Checked And Main.MenuItem264.Checked And Main.MenuItem238.Checked)
    End Sub

    <Fact>
    Public Sub SliderValueIsStoredOnOkAndKeptOnCancelOrOutOfRange()
        ' There is one answer for each of the three clicks, in order: 8 and OK, then 4 and Cancel,
        ' then 12 and OK.
        Using New DialogAnswerer(Type("8"), Type("4", "Cancel"), Type("12"))
            For Each Answer In {8, 8, 8}                    ' OK, Cancel, 12 is past the slider's 3-9
                Main.MenuItemTilesNumber.PerformClick()
                Assert.Equal(Answer, CInt(Automorf1.NumeroTilesSort))
            Next
        End Using
        ' Writing 6 over the value shows that the 8 read back comes from the setup file, not from
        ' memory.
        Automorf1.NumeroTilesSort = 6
        Automorf1.CaricaSetup()
        Assert.Equal(8, CInt(Automorf1.NumeroTilesSort))
    End Sub

    <Fact>
    Public Sub LymphocyteAreaTakesAValueInRangeKeepsItOnCancelAndResets()
        ' A later start reads the setup file instead of loading the defaults: the range comes from it.
        Automorf1.MinValueRangeLymphocyteArea = 0 : Automorf1.MaxValueRangeLymphocyteArea = 0 : Automorf1.DefaultLymphocyteRangeMin = 0
        ' Zeroing the range fields before this call means the dialog's 20-320 range can only have
        ' come from the file.
        Automorf1.CaricaSetup()
        ' The three loop clicks take 45, 999 and Cancel; the fourth click, below, takes Reset.
        Using New DialogAnswerer(Type("45"), Type("999"), Click("Cancel"), Click("Reset"))
            For Each Answer As Single In {45, 45, 45}       ' OK, above the 20-320 range, Cancel
                Main.MenuItem224.PerformClick()
                Assert.Equal(Answer, Automorf1.LymphocyteRangeMin)
            Next
            ' Clearing the value before CaricaSetup shows that 45 was written to the setup file.
            Automorf1.LymphocyteRangeMin = 0
            Automorf1.CaricaSetup()
            Assert.Equal(45.0F, Automorf1.LymphocyteRangeMin)
            Main.MenuItem224.PerformClick()
            ' 38 is the value that Reset leaves.
            Assert.Equal(38.0F, Automorf1.LymphocyteRangeMin)
        End Using
    End Sub

    <Fact>
    Public Sub DriveAndArraySizesAreKeptWhenRefusedOrCancelled()
        Dim Drive As String = Automorf1.CommonDrive
        Using New DialogAnswerer(Type("/Z9"))               ' a data folder that does not exist
            Main.MenuItem42.PerformClick()
        End Using
        ' Reading the local settings file again shows that the refused folder was not written
        ' there, not just left out of memory.
        Automorf1.CaricaFileSettingsDriveDatiElaborazioniColore()
        Assert.Equal(Drive, Automorf1.CommonDrive)

        ' In the first click, YES and 600 are followed by Cancel at the next prompt. In the second
        ' click, YES is followed by the four sizes, one per prompt.
        Using New DialogAnswerer(Click("YES"), Type("600"), Click("Cancel"), Click("YES"), Type("600"), Type("450"), Type("12"), Type("9000"))
            Main.MenuItem126.PerformClick()
            ' 500 is the value from before both clicks, so the 600 typed before Cancel was
            ' dropped.
            Assert.Equal(500S, Automorf1.NumMaxGruppi)
            Main.MenuItem126.PerformClick()
        End Using
        ' Zeroing the value before the read-back means the four sizes checked next must come from
        ' the setup file.
        Automorf1.NumMaxGruppi = 0
        Automorf1.CaricaSetup()
        Assert.Equal({600, 450, 12, 9000}, {CInt(Automorf1.NumMaxGruppi), CInt(Automorf1.NumeroMassimoNuclei), CInt(Automorf1.NumMaxNumeriNellaRiga), CInt(Automorf1.MaxPuntiProfilo)})
    End Sub

    <Fact>
    Public Sub CropWidthIsAskedUntilInRangeAndOptionsResetClearsIt()
        ' SET starts the width prompt. 200 is over the 127 limit, so the program shows its message
        ' (answered with OK) and asks again, and 20 is taken. Seen keeps the text of every window,
        ' so the message can be found in it.
        Using Answers As New DialogAnswerer(Click("SET"), Type("200"), Click("OK"), Type("20"))
            Main.MenuCropBorders.PerformClick()
            Assert.Contains(Answers.Seen, Function(s) s.Contains("THE MAXIMUM ALLOWED PIXEL NUMBER IS 127"))
        End Using
        Assert.True(Main.MenuCropBorders.Checked)
        ' Zeroing the value before CaricaSetup shows that 20 was saved.
        Automorf1.FlagLarghezzaCropBordo = 0
        Automorf1.CaricaSetup()
        Assert.Equal(20, CInt(Automorf1.FlagLarghezzaCropBordo))
        Main.MenuItem219.PerformClick()                     ' Options > Reset to default
        Assert.False(Main.MenuCropBorders.Checked)

        Automorf1.BlankTopX = 5 : Automorf1.SalvaSetup()    ' a rectangle removed in the counting window
        Assert.True(Main.MenuItem56.Enabled)
        Main.MenuItem56.PerformClick()                      ' Options > Undo rectangle removal
        Automorf1.CaricaSetup()
        ' With Or, this passes only when the item is disabled and the value read back is 0.
        Assert.False(Main.MenuItem56.Enabled Or Automorf1.BlankTopX <> 0)
    End Sub

    <Fact>
    Public Sub AutomaticAnalysisSettingsAndPresetsGoToTheLocalSettingsAndTheSetup()
        ' Loaded is captured by the lambda, so the steps, which run later, can hand back what the
        ' Load preset button put in Text6.
        Dim Loaded As String = ""
        Dim Answer = Later(Of FormSceltaBaseColori)(
            Sub(f)
                f.Text6.Text = "160" : f.Text7.Text = "365"
                f.Button6.PerformClick()                    ' Save preset
                ' The field is changed before loading, so reading 160 shows the load put back the
                ' saved value.
                f.Text6.Text = "150"
                f.Button2.PerformClick()                    ' Load preset
                Loaded = f.Text6.Text
                f.Button5.PerformClick()                    ' OK
            End Sub)
        ' The first answer drives FormSceltaBaseColori. The next three answers go to the windows
        ' that its Save and Load buttons open: preset 2 on save, an OK, then preset 2 on load.
        Using New DialogAnswerer(Answer, Type("2"), Click("OK"), Type("2"))
            Main.MenuItem258.PerformClick()
        End Using
        Assert.Equal("160", Loaded)
        ' Zeroing all three values before the two loads means each value in the assert was read
        ' from a file.
        Automorf1.LitMaxBrownDefaultA = 0 : Automorf1.RGBSumBrownDefaultA = 0 : Automorf1.LitMaxPreset(2) = 0
        Automorf1.CaricaFileSettingsDriveDatiElaborazioniColore()
        Automorf1.CaricaSetup()
        Assert.Equal({160, 365, 160}, {Automorf1.LitMaxBrownDefaultA, Automorf1.RGBSumBrownDefaultA, Automorf1.LitMaxPreset(2)})
    End Sub

    <Fact>
    Public Sub ASavedPresetLoadsAfterAPresetNeverSaved()
        ' The form is opened without a modal loop, so its buttons can be clicked directly; only
        ' the prompts they open need the answerer.
        Dim f As New FormSceltaBaseColori
        f.Show()
        f.Text3.Text = "20" : f.Text5.Text = "20"              ' all three minimums above 1
        ' This snapshot is the reference that the final load of preset 2 must restore exactly.
        Dim Shown As String = Texts(f.GroupBox1)
        ' The answers are taken in click order: preset 2 and OK for the save, then 4, then 2 for
        ' the two loads.
        Using New DialogAnswerer(Type("2"), Click("OK"), Type("4"), Type("2"))
            f.Button6.PerformClick()                        ' Save preset 2
            f.Button2.PerformClick()                        ' Load preset 4, never saved: all 1s
            f.Button2.PerformClick()                        ' Load preset 2
        End Using
        Assert.Equal(Shown, Texts(f.GroupBox1))
        f.Close()
    End Sub

    <Fact>
    Public Sub ImageAdjustmentsAreSavedAndTheirPresetsKeptInTheirFile()
        Dim Loaded As Integer
        Dim Adjust = Later(Of FormCambiaAttributiImmagine)(
            Sub(f)
                f.HScrollBarBrightness.Value = 150
                f.ButtonSavePresets.PerformClick()
                f.HScrollBarBrightness.Value = 120
                f.ButtonLoadPresets.PerformClick()
                Loaded = f.HScrollBarBrightness.Value
                f.ButtonOK.PerformClick()
            End Sub)
        ' After the steps, the four answers go to the windows the Save and Load buttons open, in
        ' that order: preset 3 and OK each time.
        Using New DialogAnswerer(Adjust, Type("3"), Click("OK"), Type("3"), Click("OK"))
            Main.MenuItemImageAdjustments.PerformClick()
        End Using
        Assert.Equal(150, Loaded)
        ' The byte at index 12 of the presets file must hold the saved brightness of 150; the
        ' indexer throws if the file is shorter than 13 bytes.
        Assert.Equal(150, File.ReadAllBytes(Path.Combine(SettingsFolder(), "DRABEMEX_ImageAdjustments.dat"))(12))
        ' Writing 100 first shows that the 150 read back came from the setup file.
        Automorf1.BrightnessTransform = 100
        Automorf1.CaricaSetup()
        Assert.Equal(150, CInt(Automorf1.BrightnessTransform))
    End Sub

    <Fact>
    Public Sub TestPreviewSavesTheShownImageUnderTheTypedName()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "drabemex-captured-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        ' A blank 64 x 48 bitmap is enough to give the preview something to show and save.
        Using Image As New Bitmap(64, 48)
            Image.Save(Path.Combine(Folder, "sample.bmp"), Imaging.ImageFormat.Bmp)
        End Using
        Automorf1.NomeImmagineContatoreAutomatico = Path.Combine(Folder, "sample.bmp")
        Automorf1.PathImmaginiAcquisite = Folder
        Automorf1.ActiveFileExt = "BMP"
        ' Test settings is enabled where the counting window opens the adjustments.
        Dim Adjust = Later(Of FormCambiaAttributiImmagine)(
            Sub(f)
                Automorf1.FlagEnableApplyImageAdjustments = True
                f.ButtonApply.PerformClick()
                f.ButtonCancel.PerformClick()
            End Sub)
        Dim Preview = Later(Of FormTestImageFileSimpleDisplay)(
            Sub(f)
                ' OnKeyDown is protected, so it is called by reflection to raise the window's
                ' KeyDown as if F1 were pressed.
                GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {New KeyEventArgs(Keys.F1)})
                f.Close()
            End Sub)
        ' The answers are taken in order: the adjustments window, the preview that Apply opens,
        ' then YES, the name and OK for the prompts that F1 opens.
        Using New DialogAnswerer(Adjust, Preview, Click("YES"), Type("test-image"), Click("OK"))
            Main.MenuItemImageAdjustments.PerformClick()
        End Using
        ' The saved name is the typed name plus "." and ActiveFileExt.
        Assert.True(File.Exists(Path.Combine(Folder, "test-image.BMP")))
    End Sub

    <Fact>
    Public Sub SetBackgroundColoursTheProgramsForms()
        Using New DialogAnswerer(Sub(f)
                                     Dim b = DirectCast(f, FormBackground)
                                     ' The three scroll bars set the red, green and blue parts in
                                     ' that order.
                                     b._HScroll1_0.Value = 10 : b._HScroll1_1.Value = 20 : b._HScroll1_2.Value = 30
                                     b._Command1_1.PerformClick()
                                 End Sub)
            Main.MenuItem57.PerformClick()
        End Using
        Assert.Equal(RGB(10, 20, 30), Automorf1.ColoreComuneSfondoForms)
        ' ToArgb is compared because Color equality also compares how the colour was made, not
        ' only its value.
        Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb(), Main.BackColor.ToArgb())
    End Sub

    <Fact>
    Public Sub BackupWritesTheSetupFilesToTheChosenFolderAndImportReadsThemBack()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "drabemex-backup-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Automorf1.InputPath = Folder                        ' where the folder dialog opens
        ' These bytes are read before the backup, so the comparison below shows that the backup
        ' copied the file as it was on disk.
        Dim SetupFile As Byte() = File.ReadAllBytes(Path.Combine(SettingsFolder(), "DRABEMEX_Setup.dat"))
        Automorf1.PixelX = 0.5 : Automorf1.PixelY = 0.4     ' the session's calibration
        ' The three answers go, in order, to the windows that the backup opens.
        Using New DialogAnswerer(Click("YES"), Click("OK"), Click("OK"))
            Main.MenuItem185.PerformClick()                 ' File > Backup setup files
        End Using
        ' PercentageResize is 100 while the calibration keeps its session values.
        Assert.Equal({0.5, 0.4, 100.0}, {Automorf1.PixelX, Automorf1.PixelY, Automorf1.PercentageResize})
        Automorf1.PercentageResize = 80                     ' a screen scale, exported as 100 and put back
        Using New DialogAnswerer(Click("YES"), Click("Cancel"))
            Main.MenuItem185.PerformClick()                 ' no folder chosen
        End Using
        ' With no folder chosen, 80 comes back, so the value is restored on this path as well.
        Assert.Equal(80.0, Automorf1.PercentageResize)

        ' Seven records, each an Integer length and the file's bytes; 0 for a missing file.
        Dim Records As New List(Of Byte())
        ' Each record is read as a four-byte little-endian length followed by that many bytes; a
        ' length of 0 gives an empty array.
        Using Reader As New BinaryReader(File.OpenRead(Path.Combine(Folder, "DRABEMEX_BackupSetup.dat")))
            For i = 1 To 7
                Records.Add(Reader.ReadBytes(Reader.ReadInt32()))
            Next
            ' The read must end exactly at the end of the stream, so the file holds no bytes
            ' beyond the seven records.
            Assert.Equal(Reader.BaseStream.Length, Reader.BaseStream.Position)
        End Using
        Assert.Empty(Records(0))                            ' no calibration yet
        Assert.Equal(SetupFile, Records(5))
        ' The seventh record holds the local settings file as it is now.
        Assert.Equal(File.ReadAllBytes(Path.Combine(SettingsFolder(), "DRABEMEX_LocalSettings.dat")), Records(6))

        ' Import offers each file that exists; refusing them all ends without the restart.
        Dim Offered As Integer = Records.Where(Function(r) r.Length > 0).Count()
        ' YES and OK open the import, and then one NO is given for each non-empty record, which is
        ' each file that is offered.
        Using Answers As New DialogAnswerer({Click("YES"), Click("OK")}.Concat(Enumerable.Repeat(Click("NO"), Offered)).ToArray())
            Main.MenuItem186.PerformClick()                 ' File > Import setup files
            ' Each offered file shows one "JUST EXISTS" prompt, so the count must equal the number
            ' of non-empty records.
            Assert.Equal(Offered, Answers.Seen.Where(Function(s) s.Contains("JUST EXISTS")).Count())
            Assert.Contains(Answers.Seen, Function(s) s.Contains("FILE DELETED BY USER"))
        End Using
    End Sub

End Class
