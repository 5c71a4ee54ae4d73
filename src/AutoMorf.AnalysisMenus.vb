' Keeps radio-style groups of checkable menu items in step with settings on the shared Automorf1
' object, and persists each change through SalvaSetup. The groups cover the detection algorithm, a
' set of brown threshold presets and the chromogen choice; the chromogen handlers also reload the
' analysis through CaricaAutomorf. The help items join a label array into one CR/LF-separated
' message and show it while the form is hidden. The test-image handler copies a chosen file to the
' temp folder, resizes it and saves it as BMP, sets up single-case state, and runs FormAutoCount.
' It then restores the settings it changed. Option Compare Text makes every string comparison here
' case-insensitive, including the Select Case on file extensions and the empty-name checks.
Option Compare Text

Partial Public Class AutoMorf
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below bind these menu items to their Click
    ''' handlers.
    ''' </summary>
    Friend WithEvents MenuItem233 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem234 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem235 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem255 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem256 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem260 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem263 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem264 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem265 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem266 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem267 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem269 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem270 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem271 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem272 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem273 As System.Windows.Forms.MenuItem
#End Region

    ''' <summary>
    ''' Selects this item over MenuItem256, makes two submenus visible, and resets the algorithm
    ''' sub-choice to MenuItem264, which means algorithm value 2.
    ''' </summary>
    Private Sub MenuItem255_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem255.Click
        MenuItem255.Checked = True
        MenuItem256.Checked = False
        MenuItem260.Visible = True 'color mask menu
        MenuItem263.Visible = True 'cell candidate pobability
        MenuItem264.Checked = True
        MenuItem265.Checked = False
        MenuItem266.Checked = False
        MenuItem267.Checked = False
        Automorf1.AutomaticDetectionAlgorithm = 2
        Automorf1.SalvaSetup()
    End Sub

    ''' <summary>
    ''' The four algorithm items form one group in which exactly one is checked. MenuItem264, 265,
    ''' 266 and 267 map to AutomaticDetectionAlgorithm values 2, 3, 4 and 5. For example, clicking
    ''' MenuItem266 unchecks the other three, stores 4 and saves the setup.
    ''' </summary>
    Private Sub MenuItem264_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem264.Click
        MenuItem264.Checked = True
        MenuItem265.Checked = False
        MenuItem266.Checked = False
        MenuItem267.Checked = False
        Automorf1.AutomaticDetectionAlgorithm = 2
        Automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem265_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem265.Click
        MenuItem264.Checked = False
        MenuItem265.Checked = True
        MenuItem266.Checked = False
        MenuItem267.Checked = False
        Automorf1.AutomaticDetectionAlgorithm = 3
        Automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem266_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem266.Click
        MenuItem264.Checked = False
        MenuItem265.Checked = False
        MenuItem266.Checked = True
        MenuItem267.Checked = False
        Automorf1.AutomaticDetectionAlgorithm = 4
        Automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem267_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem267.Click
        MenuItem264.Checked = False
        MenuItem265.Checked = False
        MenuItem266.Checked = False
        MenuItem267.Checked = True
        Automorf1.AutomaticDetectionAlgorithm = 5
        Automorf1.SalvaSetup()
    End Sub

    ''' <summary>
    ''' The five preset items 269 to 273 form one checked group, and each writes a fixed triple. The
    ''' triples are range start, lightness max and RGB sum: 269 gives 5/180/380, 270 gives
    ''' 5/175/375, 271 gives 7/170/370, 272 gives 8/160/365 and 273 gives 5/150/360. Hue and
    ''' saturation bounds are only copied across from the existing Brown default values and are not
    ''' changed.
    ''' </summary>
    Private Sub MenuItem269_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem269.Click
        MenuItem269.Checked = True
        MenuItem270.Checked = False
        MenuItem271.Checked = False
        MenuItem272.Checked = False
        MenuItem273.Checked = False

        Automorf1.StartRangeSelezionePositivaElabComposita = 5

        ' The Brown default fields are written first and the active fields are then copied from
        ' them. Both therefore end up holding the same preset, and the order of these lines
        ' matters.
        Automorf1.LitMaxBrownDefaultA = 180
        Automorf1.RGBSumBrownDefaultA = 380
        Automorf1.LitMaxSetup = Automorf1.LitMaxBrownDefaultA
        Automorf1.RGBSumBasic = Automorf1.RGBSumBrownDefaultA 'important!!
        Automorf1.LightnessMaxBasic = Automorf1.LitMaxBrownDefaultA
        Automorf1.HueMinBasic = Automorf1.HueMinBrownDefaultA
        Automorf1.HueMaxBasic = Automorf1.HueMaxBrownDefaultA
        Automorf1.SaturationMaxBasic = Automorf1.SatMaxBrownDefaultA

        ' The colour-processing settings file and the general setup are written one after the
        ' other, so both stores hold the new preset.
        Automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
        Automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem270_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem270.Click
        MenuItem269.Checked = False
        MenuItem270.Checked = True
        MenuItem271.Checked = False
        MenuItem272.Checked = False
        MenuItem273.Checked = False

        Automorf1.StartRangeSelezionePositivaElabComposita = 5

        Automorf1.LitMaxBrownDefaultA = 175
        Automorf1.RGBSumBrownDefaultA = 375
        Automorf1.LitMaxSetup = Automorf1.LitMaxBrownDefaultA
        Automorf1.RGBSumBasic = Automorf1.RGBSumBrownDefaultA
        Automorf1.LightnessMaxBasic = Automorf1.LitMaxBrownDefaultA
        Automorf1.HueMinBasic = Automorf1.HueMinBrownDefaultA
        Automorf1.HueMaxBasic = Automorf1.HueMaxBrownDefaultA
        Automorf1.SaturationMaxBasic = Automorf1.SatMaxBrownDefaultA

        Automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
        Automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem271_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem271.Click
        MenuItem269.Checked = False
        MenuItem270.Checked = False
        MenuItem271.Checked = True
        MenuItem272.Checked = False
        MenuItem273.Checked = False

        Automorf1.StartRangeSelezionePositivaElabComposita = 7

        Automorf1.LitMaxBrownDefaultA = 170
        Automorf1.RGBSumBrownDefaultA = 370
        Automorf1.LitMaxSetup = Automorf1.LitMaxBrownDefaultA
        Automorf1.RGBSumBasic = Automorf1.RGBSumBrownDefaultA
        Automorf1.LightnessMaxBasic = Automorf1.LitMaxBrownDefaultA
        Automorf1.HueMinBasic = Automorf1.HueMinBrownDefaultA
        Automorf1.HueMaxBasic = Automorf1.HueMaxBrownDefaultA
        Automorf1.SaturationMaxBasic = Automorf1.SatMaxBrownDefaultA

        Automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
        Automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem272_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem272.Click
        MenuItem269.Checked = False
        MenuItem270.Checked = False
        MenuItem271.Checked = False
        MenuItem272.Checked = True
        MenuItem273.Checked = False

        Automorf1.StartRangeSelezionePositivaElabComposita = 8

        Automorf1.LitMaxBrownDefaultA = 160
        Automorf1.RGBSumBrownDefaultA = 365
        Automorf1.LitMaxSetup = Automorf1.LitMaxBrownDefaultA
        Automorf1.RGBSumBasic = Automorf1.RGBSumBrownDefaultA
        Automorf1.LightnessMaxBasic = Automorf1.LitMaxBrownDefaultA
        Automorf1.HueMinBasic = Automorf1.HueMinBrownDefaultA
        Automorf1.HueMaxBasic = Automorf1.HueMaxBrownDefaultA
        Automorf1.SaturationMaxBasic = Automorf1.SatMaxBrownDefaultA

        Automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
        Automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem273_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem273.Click
        MenuItem269.Checked = False
        MenuItem270.Checked = False
        MenuItem271.Checked = False
        MenuItem272.Checked = False
        MenuItem273.Checked = True

        Automorf1.StartRangeSelezionePositivaElabComposita = 5

        Automorf1.LitMaxBrownDefaultA = 150
        Automorf1.RGBSumBrownDefaultA = 360
        Automorf1.LitMaxSetup = Automorf1.LitMaxBrownDefaultA
        Automorf1.RGBSumBasic = Automorf1.RGBSumBrownDefaultA
        Automorf1.LightnessMaxBasic = Automorf1.LitMaxBrownDefaultA
        Automorf1.HueMinBasic = Automorf1.HueMinBrownDefaultA
        Automorf1.HueMaxBasic = Automorf1.HueMaxBrownDefaultA
        Automorf1.SaturationMaxBasic = Automorf1.SatMaxBrownDefaultA

        Automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
        Automorf1.SalvaSetup()
    End Sub


    ''' <summary>
    ''' FlagCromogeno uses 0 for Brown #1 default, 1 for Red/Other and 2 for Brown #2; MenuItem52
    ''' uses the same numbering when it names chromogens. This handler copies all six hue,
    ''' saturation and lightness bounds, the RGB sum and the lightness max from the Brown default
    ''' set. It then sets colour mask 3, checks MenuItem214 and uses red for the mask areas.
    ''' </summary>
    Private Sub MenuItem233_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem233.Click
        ' main menu Automorf
        '       MenuItem233 Browm#1(default)
        ' 
        Automorf1.FlagCromogeno = 0
        MenuItem233.Checked = True
        MenuItem234.Checked = False
        MenuItem235.Checked = False
        Automorf1.HueMinSetup = Automorf1.HueMinBrownDefaultA
        Automorf1.HueMaxSetup = Automorf1.HueMaxBrownDefaultA
        Automorf1.SatMinSetup = Automorf1.SatMinBrownDefaultA
        Automorf1.SatMaxSetup = Automorf1.SatMaxBrownDefaultA
        Automorf1.LitMinSetup = Automorf1.LitMinBrownDefaultA
        Automorf1.LitMaxSetup = Automorf1.LitMaxBrownDefaultA
        Automorf1.RGBSumBasic = Automorf1.RGBSumBrownDefaultA
        Automorf1.LightnessMaxBasic = Automorf1.LitMaxBrownDefaultA
        Automorf1.FlagColorMask = 3 'Brown Default
        MenuItem212.Checked = False
        MenuItem213.Checked = False
        MenuItem214.Checked = True
        Automorf1.ColoreAreeMyMASK = Color.Red
        Automorf1.SalvaSetup()

        ' Analysis type 0 is used only by this Brown #1 item; the other two chromogen items set 1.
        ' The setup is saved before CaricaAutomorf receives the click's event args.
        Automorf1.FlagAnalysisType = 0
        CaricaAutomorf(e)
    End Sub


    ''' <summary>
    ''' Same sequence as MenuItem233, but with the Red set of bounds and RGB sum. It sets colour
    ''' mask 1, checks MenuItem212 and uses blue for the mask areas.
    ''' </summary>
    Private Sub MenuItem234_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem234.Click
        ' main menu Automorf
        '       MenuItem234 red/other
        ' 
        Automorf1.FlagCromogeno = 1
        MenuItem233.Checked = False
        MenuItem234.Checked = True
        MenuItem235.Checked = False
        Automorf1.HueMinSetup = Automorf1.HueMinRedA
        Automorf1.HueMaxSetup = Automorf1.HueMaxRedA
        Automorf1.SatMinSetup = Automorf1.SatMinRedA
        Automorf1.SatMaxSetup = Automorf1.SatMaxRedA
        Automorf1.LitMinSetup = Automorf1.LitMinRedA
        Automorf1.LitMaxSetup = Automorf1.LitMaxRedA
        Automorf1.RGBSumBasic = Automorf1.RGBSumRedA 'new addition
        Automorf1.LightnessMaxBasic = Automorf1.LitMaxRedA
        Automorf1.FlagColorMask = 1 'red
        MenuItem212.Checked = True
        MenuItem213.Checked = False
        MenuItem214.Checked = False
        Automorf1.ColoreAreeMyMASK = Color.Blue
        Automorf1.SalvaSetup()

        Automorf1.FlagAnalysisType = 1
        CaricaAutomorf(e)
    End Sub


    ''' <summary>
    ''' Same sequence again with the BrownNew set of bounds. It sets colour mask 2, checks
    ''' MenuItem213 and uses green for the mask areas.
    ''' </summary>
    Private Sub MenuItem235_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem235.Click
        ' main menu Automorf
        '       MenuItem235 Brown
        ' 
        Automorf1.FlagCromogeno = 2
        MenuItem233.Checked = False
        MenuItem234.Checked = False
        MenuItem235.Checked = True
        Automorf1.HueMinSetup = Automorf1.HueMinBrownNewA
        Automorf1.HueMaxSetup = Automorf1.HueMaxBrownNewA
        Automorf1.SatMinSetup = Automorf1.SatMinBrownNewA
        Automorf1.SatMaxSetup = Automorf1.SatMaxBrownNewA
        Automorf1.LitMinSetup = Automorf1.LitMinBrownNewA
        Automorf1.LitMaxSetup = Automorf1.LitMaxBrownNewA
        Automorf1.RGBSumBasic = Automorf1.RGBSumBrownNewA
        Automorf1.LightnessMaxBasic = Automorf1.LitMaxBrownNewA
        Automorf1.FlagColorMask = 2 ' Brown
        MenuItem212.Checked = False
        MenuItem213.Checked = True
        MenuItem214.Checked = False
        Automorf1.ColoreAreeMyMASK = Color.Green
        Automorf1.SalvaSetup()

        Automorf1.FlagAnalysisType = 1
        CaricaAutomorf(e)
    End Sub

    ''' <summary>
    ''' MenuItem34 and MenuItem35 differ only in the argument, 1 or 2, passed to
    ''' FullClassicRenameFiles.
    ''' </summary>
    Private Sub MenuItem34_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem34.Click
        FullClassicRenameFiles(1)
    End Sub

    Private Sub MenuItem35_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem35.Click
        FullClassicRenameFiles(2)
    End Sub


    ''' <summary>
    ''' This handler and the three that follow share one pattern and differ only in which help-label
    ''' array they show. The array goes through MyCommonJustifyHelpText, and the loop then starts at
    ''' index 1, so element 0 never appears in the message. Each element is followed by CR/LF. For
    ''' an array indexed 0 to 2, the message is element 1, CR/LF, element 2, CR/LF.
    ''' </summary>
    Private Sub MenuItem33_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem33.Click
        Dim i As Integer

        Dim MyDim1() As String
        Dim s As String

        MyDim1 = AutomorfHelpLabels.AUTOMATED_RENAMING_HELP
        s = Chr(13) + Chr(10)
        Automorf1.MyCommonJustifyHelpText(MyDim1)
        ' The form stays hidden while ApriFormMessage shows the text and becomes visible again
        ' once that call returns.
        Me.Visible = False

        Automorf1.MsgFormMessage = ""
        For i = 1 To UBound(MyDim1)
            Automorf1.MsgFormMessage = Automorf1.MsgFormMessage & MyDim1(i) & s
        Next

        Automorf1.ButtonsFormMessage = 255
        Automorf1.ApriFormMessage(1)
        Me.Visible = True
    End Sub

    Private Sub MenuItem36_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem36.Click
        Dim i As Integer

        Dim MyDim1() As String
        Dim s As String

        MyDim1 = AutomorfHelpLabels.MANUAL_RENAMING_HELP
        s = Chr(13) + Chr(10)
        Automorf1.MyCommonJustifyHelpText(MyDim1)
        Me.Visible = False

        Automorf1.MsgFormMessage = ""
        For i = 1 To UBound(MyDim1)
            Automorf1.MsgFormMessage = Automorf1.MsgFormMessage & MyDim1(i) & s
        Next

        Automorf1.ButtonsFormMessage = 255
        Automorf1.ApriFormMessage(1)
        Me.Visible = True
    End Sub

    Private Sub MenuItem38_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem38.Click
        Dim i As Integer

        Dim MyDim1() As String
        Dim s As String

        MyDim1 = AutomorfHelpLabels.CAPTURE_WIZARD_HELP
        s = Chr(13) + Chr(10)
        Automorf1.MyCommonJustifyHelpText(MyDim1)
        Me.Visible = False

        Automorf1.MsgFormMessage = ""
        For i = 1 To UBound(MyDim1)
            Automorf1.MsgFormMessage = Automorf1.MsgFormMessage & MyDim1(i) & s
        Next

        Automorf1.ButtonsFormMessage = 255
        Automorf1.ApriFormMessage(1)
        Me.Visible = True
    End Sub

    Private Sub MenuItem48_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem48.Click
        Dim i As Integer

        Dim MyDim1() As String
        Dim s As String

        MyDim1 = AutomorfHelpLabels.IMAGE_CAPTURE_OVERVIEW_HELP
        s = Chr(13) + Chr(10)
        Automorf1.MyCommonJustifyHelpText(MyDim1)
        Me.Visible = False

        Automorf1.MsgFormMessage = ""
        For i = 1 To UBound(MyDim1)
            Automorf1.MsgFormMessage = Automorf1.MsgFormMessage & MyDim1(i) & s
        Next

        Automorf1.ButtonsFormMessage = 255
        Automorf1.ApriFormMessage(1)
        Me.Visible = True
    End Sub


    ''' <summary>
    ''' Returns at once when FlagActivation2 is 12. Otherwise it needs both an active calibration
    ''' and a nonzero PixelX before opening FormProc. Each missing condition gets its own beep and
    ''' message.
    ''' </summary>
    Private Sub MenuItem231_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem231.Click
        ' Set Cap DX Adapter (main menu AutoMorf) 
        If Automorf1.FlagActivation2 = 12 Then Exit Sub

        If Automorf1.FlagCalibrazioneAttiva = 0 Then

            Beep()
            Automorf1.MsgActivateCalibration()

        Else
            If Automorf1.PixelX <> 0 Then
                Automorf1.FlagCalibrazioneAttiva = Automorf1.FlagCalibrazioneAttiva
                Dim OldText As String
                OldText = Me.Text
                Visible = False
                ' TipoSelezioneFormProc is set before FormProc is created, and the form is hidden
                ' while the dialog is modal.
                Automorf1.TipoSelezioneFormProc = 13
                Dim f As New FormProc
                f.ShowDialog()
                Visible = True
                ' If FlagForceEnd is set after the dialog closes, the form is closed and End
                ' terminates the whole process.
                If Automorf1.FlagForceEnd Then
                    Me.Close()
                    End
                End If
            Else
                Beep()
                Automorf1.MsgFormMessage = "YOU HAVE TO SELECT CALIBRATION CORRESPONDING TO " & Chr(10) & " MAGNIFICATION OF IMAGES"
                Automorf1.ButtonsFormMessage = 1
                Automorf1.ApriFormMessage(1)
                Exit Sub
            End If
        End If

    End Sub

    Private Sub MenuItem52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem52.Click

        ' Every runtime error jumps to L1, where FlagDeleted decides what happens. Value 1 means
        ' the copy to the temp folder failed: a restart message is shown and the program ends.
        ' Value 2 means deleting the Bt file failed, and execution resumes at the next line. Any
        ' other value beeps, shows the error text and ends the program.
        On Error GoTo L1
        Dim cDok As String
        Dim Fragment As String
        Dim SavedCromogeno As String
        Dim NewCromogeno As String
        Dim c As Integer
        Dim j As Integer
        Dim FlagDeleted As Byte
        FlagDeleted = 0
        Dim ImgOriginale1 As Image
        Dim NewImage As Image
        Dim SourceWidth, SourceHeight As Integer
        Dim SourceDPIX, SourceDPIY As Single
        Dim DestWidth, DestHeight As Integer
        Dim PercentageResize As Single
        Dim x As Integer

        PercentageResize = 100
        Dim MyDestinationFile As String
        Dim MyFileName As String
        MyDestinationFile = ""
        MyFileName = ""
        Dim Myt As String
        Myt = ""
        Dim MyFiltro As String
        Dim MyTitolo As String
        ' These three values are captured before any test runs. The extension and magnification
        ' flag are always put back after the loop; the chromogen value is only offered for
        ' restoring.
        Dim MemoForzaImpostazione As Byte = Automorf1.FlagCromogeno
        Dim MemoActiveFileExt As String = Automorf1.ActiveFileExt
        Dim MemoFlagIngrandimentoMinoreDiDieci As Boolean = Automorf1.FlagIngrandimentoMinoreDiDieci

        MyTitolo = "Open the graphics file to test"

        ' Each pass tests one image file. The loop repeats only while the user answers Rispondi.Si
        ' to the continue question.
        Do
            Dim MyStream As System.IO.Stream = Nothing

            Dim OpenImageFileDialog1 As New System.Windows.Forms.OpenFileDialog
            OpenImageFileDialog1.InitialDirectory = Automorf1.PathImmaginiInAcquisizione
            OpenImageFileDialog1.Title = MyTitolo
            MyFiltro = "Graphics Files (*.BMP;*.JPG;*.JPEG;*.TIF;*.TIFF)|*.BMP;*.JPG;*.JPEG;*.TIF;*.TIFF"
            OpenImageFileDialog1.Filter = MyFiltro
            OpenImageFileDialog1.FilterIndex = 1
            OpenImageFileDialog1.RestoreDirectory = True
            Dim Info1(,) As Int16


            ' Cancelling the dialog in the first pass leaves MyFileName empty and jumps to Fine,
            ' skipping all restoring and saving. Cancelling in a later pass finds the previous
            ' name still set and leaves the loop normally.
            If OpenImageFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                MyStream = OpenImageFileDialog1.OpenFile
                If Not (MyStream Is Nothing) Then
                    MyDestinationFile = OpenImageFileDialog1.FileName
                    MyFileName = OpenImageFileDialog1.SafeFileName
                    c = 4
                    ' Only the last four characters are compared, so ".JPEG" arrives as "JPEG" and
                    ' ".TIFF" as "TIFF", and both are mapped to the three-letter forms. For
                    ' example, "slide.tiff" gives "TIFF" and then ".TIF". An extension not listed
                    ' leaves ActiveFileExt as it was.
                    Myt = UCase(Automorf1.MyRight(MyFileName, c))
                    Select Case Myt
                        Case ".BMP" : Automorf1.ActiveFileExt = ".BMP"
                        Case ".JPG" : Automorf1.ActiveFileExt = ".JPG"
                        Case "JPEG" : Automorf1.ActiveFileExt = ".JPG"
                        Case ".TIF" : Automorf1.ActiveFileExt = ".TIF"
                        Case "TIFF" : Automorf1.ActiveFileExt = ".TIF"
                    End Select

                Else
                    If MyFileName = "" Then GoTo Fine
                    Exit Do
                End If
            Else
                If MyFileName = "" Then GoTo Fine
                Exit Do
            End If

            ' The stream is only used to confirm the file opens and is closed before the file is
            ' copied.
            MyStream.Close()

            ' The counter gives each pass a new "DRABEMEX_" prefix. CopyFile without overwrite throws
            ' if the target already exists, so testing the same file twice would otherwise fail.
            Automorf1.ContaPassaggiTestImageFile = Automorf1.ContaPassaggiTestImageFile + 1
            c = Automorf1.ContaPassaggiTestImageFile
            cDok = "DRABEMEX_" + Automorf1.CompletaNumero(Trim(Str(c)), 5)
            SavedCromogeno = Automorf1.TempFolder & cDok & MyFileName
            ' FlagDeleted is 1 only around the copy, so a failing copy is the one error that leads
            ' to the restart branch in L1.
            FlagDeleted = 1  ' memorizzazione dato rischioso
            FileIO.FileSystem.CopyFile(MyDestinationFile, SavedCromogeno)
            FlagDeleted = 0

            Dim MyViewer1 As New Viewer        ' visualizzazione per debugging
            ' From here on MyDestinationFile names the temp copy, so nothing below writes to or
            ' deletes the user's original file.
            MyDestinationFile = SavedCromogeno

            ' Image.FromFile keeps the file locked until the image is disposed. That is why
            ' ImgOriginale1.Dispose comes before DeleteFile on the same path.
            ImgOriginale1 = Image.FromFile(IO.Path.GetFullPath(MyDestinationFile))

            SourceWidth = ImgOriginale1.Width
            SourceHeight = ImgOriginale1.Height
            SourceDPIX = RisoluzioneDpi(ImgOriginale1, MyDestinationFile, False)
            SourceDPIY = RisoluzioneDpi(ImgOriginale1, MyDestinationFile, True)
            PercentageResize = 100
            ' An image wider than the cutoff is scaled by one percentage on both axes; otherwise
            ' the percentage stays at 100 and the size is kept. For example, a cutoff of 2000 with
            ' a 4000x3000 source gives 50, so the result is 2000x1500. Sizes are rounded to
            ' integers when they are assigned.
            If SourceWidth > Automorf1.CutOffLarghezzaRidimensionamento Then
                PercentageResize = (Automorf1.CutOffLarghezzaRidimensionamento * 100) / SourceWidth
            End If
            If PercentageResize = 100 Then
                DestWidth = SourceWidth
                DestHeight = SourceHeight
            Else
                DestWidth = SourceWidth * PercentageResize / 100
                DestHeight = SourceHeight * PercentageResize / 100

            End If
            ' The resized copy is converted to 24 bits per pixel and keeps the source DPI in both
            ' axes.
            NewImage = MyFileResize.ResizeImageAndConvertTo24bpp(ImgOriginale1, DestWidth, DestHeight, SourceDPIX, SourceDPIY)
            ImgOriginale1.Dispose()
            ' The copy is deleted and rewritten at the same path in BMP format, so the file keeps
            ' its original extension in its name but holds BMP data.
            FileIO.FileSystem.DeleteFile(MyDestinationFile)
            NewImage.Save(IO.Path.GetFullPath(MyDestinationFile), System.Drawing.Imaging.ImageFormat.Bmp)


            NewImage.Dispose()
            ' Sets up state for a single case (case 1, page 1), titled with the chosen file's
            ' name.
            Automorf1.FlagIngrandimentoMinoreDiDieci = True
            Automorf1.NumeroCasoInEsame = 1
            Automorf1.NumeroPaginaAttivaGlob = 1
            Automorf1.TitoloCaso = MyFileName
            Automorf1.ContaVideateMisurate = 1  'questa variabile serve solo nell'acquisizione immagine
            Fragment = MyDestinationFile
            ' The bitmap is loaded from the rewritten BMP file. The second scaling below applies
            ' only when Automorf1.PercentageResize is under 100.
            Automorf1.OriginalBitmap = New Bitmap(IO.Path.GetFullPath(Fragment))
            ' This is Automorf1.PercentageResize, a separate setting from the local
            ' PercentageResize used above. It applies a second scaling to the bitmap already
            ' written to disk.
            If Automorf1.PercentageResize < 100 Then
                Automorf1.OriginalBitmap = Automorf1.RidimensionaBitmap(Automorf1.OriginalBitmap, Automorf1.PercentageResize)
            End If

            ReDim Info1(Automorf1.OriginalBitmap.Width * 3 - 1, Automorf1.OriginalBitmap.Height - 1)
            Automorf1.GetInfoImmagine()
            Automorf1.NomeFileElaborazione = Fragment
            ' ReDim without Preserve clears any earlier contents. Each array is sized from 0 to
            ' NumeroMassimoFilesFolder by 0 to 99, and only entry (1, 1) is filled for this test.
            ReDim Automorf1.NomeFileSequenzaDiElaborazione(Automorf1.NumeroMassimoFilesFolder, 99)
            ReDim Automorf1.ArrayPercentualeDownsize(Automorf1.NumeroMassimoFilesFolder, 99)
            ReDim Automorf1.NomeFileImageDataContatoreAutomatico(Automorf1.NumeroMassimoFilesFolder, 99)
            Automorf1.NomeFileSequenzaDiElaborazione(Automorf1.NumeroCasoInEsame, Automorf1.NumeroPaginaAttivaGlob) = Automorf1.NomeFileElaborazione
            Automorf1.ArrayPercentualeDownsize(Automorf1.NumeroCasoInEsame, Automorf1.NumeroPaginaAttivaGlob) = Automorf1.PercentualeDownsizeGlobal
            ' Dropping four characters removes a dot plus a three-letter extension before
            ' Ext1GlobalString is added. For example, "C:\T\DRABEMEX_00001a.JPG" becomes
            ' "C:\T\DRABEMEX_00001a." followed by that extension.
            x = Len(Automorf1.NomeFileElaborazione) - 4

            Automorf1.Bt = Automorf1.MyLeft(Automorf1.NomeFileElaborazione, x) & "." & Automorf1.Ext1GlobalString
            Automorf1.NomeFileImageDataContatoreAutomatico(Automorf1.NumeroCasoInEsame, Automorf1.NumeroPaginaAttivaGlob) = Automorf1.Bt
            Automorf1.OnlyKill(1, Automorf1.Bt) '        Elimina file MyLunatic

            Visible = False
            Automorf1.FlagAnalysisType = 0
            Automorf1.FlagTestImageFile = True
            ' The user's algorithm choice is saved here and forced to 1 for the test count. It is
            ' written back after FormAutoCount closes, before the continue question.
            Automorf1.MemoriaAutomaticDetectionAlgorithm = Automorf1.AutomaticDetectionAlgorithm
            Automorf1.AutomaticDetectionAlgorithm = 1
            Automorf1.SettaColoreLinfocitiImmagineTest()
            Dim frmAutoCount As System.Windows.Forms.Form
            frmAutoCount = New FormAutoCount
            frmAutoCount.ShowDialog()
            frmAutoCount.Dispose()
            ' The automatically found lymphocyte colour is reset to this fixed colour after every
            ' test pass, converted from an OLE value.
            Automorf1.ColoreLinfocitiTrovatiAutomaticamente = _
                ColorTranslator.FromOle(RGB(57, 255, 20))
            Automorf1.ResetLightAutomorf()
            Automorf1.CancellazioneOrdinariaFilesTMP()
            Automorf1.FlagTestImageFile = False
            Automorf1.AutomaticDetectionAlgorithm = Automorf1.MemoriaAutomaticDetectionAlgorithm
            ' The loop condition reads the answer to this question, so only an answer of
            ' Rispondi.Si starts another pass.
            Automorf1.MsgFormMessage = "DO YOU WANT TO CONTINUE WITH THE TEST?"
            Automorf1.ButtonsFormMessage = 11
            Automorf1.ApriFormMessage(1)
        Loop Until Automorf1.ResponseFormMessage <> Rispondi.Si
        ' Runs only when the chromogen flag differs from its value on entry. Both the old and the
        ' new values are named with the 0/1/2 mapping of the chromogen menu, and the user can put
        ' the old value back. Only FlagCromogeno itself is reassigned here.
        If Automorf1.FlagCromogeno <> MemoForzaImpostazione Then 'variazione
            NewCromogeno = ""
            SavedCromogeno = ""
            Select Case Automorf1.FlagCromogeno
                Case 0 : NewCromogeno = "Brown #1 (default)"
                Case 2 : NewCromogeno = "Brown #2"
                Case 1 : NewCromogeno = "Red / Other"
            End Select
            Select Case MemoForzaImpostazione
                Case 0 : SavedCromogeno = "Brown #1 (default)"
                Case 2 : SavedCromogeno = "Brown #2"
                Case 1 : SavedCromogeno = "Red / Other"
            End Select
            Automorf1.MsgFormMessage = "WARNING: <" + SavedCromogeno + ">" + " CHROMOGEN COLOR HAS CHANGED TO " + "<" + NewCromogeno + ">"
            Automorf1.MsgFormMessage = Automorf1.MsgFormMessage + Chr(10) + Chr(10) + "DO YOU WANT TO RESTORE <" + SavedCromogeno + "> CHROMOGEN COLOR?"
            Automorf1.ButtonsFormMessage = 11
            Automorf1.ApriFormMessage(1)
            If Automorf1.ResponseFormMessage = Rispondi.Si Then
                Automorf1.FlagCromogeno = MemoForzaImpostazione
            End If
        End If
        ' These two values are restored whatever the user answered above. The setup is then saved
        ' and reloaded.
        Automorf1.ActiveFileExt = MemoActiveFileExt
        Automorf1.FlagIngrandimentoMinoreDiDieci = MemoFlagIngrandimentoMinoreDiDieci

        Automorf1.SalvaSetup()
        Automorf1.CaricaSetup()
        ' FlagDeleted is 2 only around this delete, so a failure resumes at the next line, which
        ' resets the flag.
        FlagDeleted = 2
        FileIO.FileSystem.DeleteFile(Automorf1.Bt)
        FlagDeleted = 0
' Reached after a normal finish or after cancelling in the first pass, and in both cases the form
' is shown again.
Fine:
        Visible = True
        Exit Sub
L1:
        If FlagDeleted = 1 Then
            Automorf1.MsgRestartMyProgramBasic("INFO: A PREVIOUSLY OPEN FILE MUST BE UNLOCKED.")
            End
        ElseIf FlagDeleted = 2 Then
            Resume Next

        End If
        Beep()
        Automorf1.TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Test Image da AutoMorf)"
        Automorf1.rit = Automorf1.DisplayMessaggio(Automorf1.TestoMessaggio, 0)
        End

    End Sub

    ''' <summary>
    ''' Works in radius: the shown area is pi times radius squared, and the dialog shows and accepts
    ''' the diameter. For example, a radius of 4.25 is shown as an 8.5 micron diameter with an area
    ''' of about 56.75.
    ''' </summary>
    Private Sub MenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem51.Click
        ' find lymphocyte (main menu of AutoMorf)
        Dim msg As String
        Dim msg1 As String
        Dim NewDiam As String
        Dim EndLines As String
        Dim AreaReference As Single
        Dim OldDiam As Double
        EndLines = Chr(13) + Chr(10)
        AreaReference = Automorf1.RaggioLinfocitaRiferimento * Automorf1.RaggioLinfocitaRiferimento * Math.PI
        msg = "INFO: THE CURRENT AVERAGE AREA OF STANDARD REFERENCE LYMPHOCYTE IS " + Trim(Str(AreaReference)) + " µ" + "²."
        msg = msg + EndLines + EndLines + "IT CORRESPONDS TO THAT OF A ROUNDISH LYMPHOCYTE OF " + Trim(Str(CSng(Automorf1.RaggioLinfocitaRiferimento * 2))) + " MICRONS IN DIAMETER."
        msg = msg + EndLines + EndLines + "HOWEVER, YOU CAN CHANGE IT AS YOU WANT IN THE NEXT DIALOG."
        Automorf1.MsgFormMessage = msg
        Automorf1.ButtonsFormMessage = 1 'OKONLY
        Automorf1.ApriFormMessage(1)
        ' OldDiam holds the radius before the edit, and the warning below compares it with the new
        ' radius.
        OldDiam = Automorf1.RaggioLinfocitaRiferimento
        Automorf1.MIBLabel = "New diameter of the reference lymphocyte (default value = 8.5 " & Automorf1.MicronChar & ")"
        Automorf1.MIBDefValue = Trim(Str(CSng(Automorf1.RaggioLinfocitaRiferimento * 2)))
        Dim OpenMyInputBox As MyInputBox
        OpenMyInputBox = New MyInputBox
        OpenMyInputBox.ShowDialog()
        msg = Automorf1.MIBOutputValue
        ' An empty reply leaves every value unchanged and saves nothing.
        If msg = "" Then
            Exit Sub
        End If
        ' The diameter must be between 4 and 20 inclusive. For example, entering 10 stores a
        ' radius of 5 and a default area of about 78.54.
        If Automorf1.MyVal(msg) < 4 Or Automorf1.MyVal(msg) > 20 Then
            Beep()
            Automorf1.MsgFormMessage = "WARNING: NUMBER OUT OF RANGE"
            Automorf1.ButtonsFormMessage = 1 'OKONLY
            Automorf1.ApriFormMessage(1)
            Exit Sub
        End If
        Automorf1.RaggioLinfocitaRiferimento = Automorf1.MyVal(msg) / 2
        ' adesso ricalcolo l'area "standard" del linfocita di riferimento
        Automorf1.AreaDefaultCellule = Automorf1.RaggioLinfocitaRiferimento * Automorf1.RaggioLinfocitaRiferimento * Math.PI
        msg1 = "DEFAULT AVERAGE AREA OF REFERENCE LYMPHOCYTE = " + Trim(Str(Automorf1.AreaDefaultCellule)) + " " + Automorf1.MicronChar + Automorf1.PotenzaChar + "."
        If Automorf1.RaggioLinfocitaRiferimento <> OldDiam Then
            NewDiam = "WARNING: YOU MUST ALSO UPDATE REFERENCE VALUES LINKED TO ANTIBODIES (Start " & Automorf1.Freccia & " #1  Set folders and labels)"
            Automorf1.MsgFormMessage = msg1 & Chr(10) & Chr(10) & NewDiam

        Else
            Automorf1.MsgFormMessage = msg1
        End If
        Automorf1.ButtonsFormMessage = 1 'OKONLY
        Automorf1.ApriFormMessage(1)
        Automorf1.SalvaSetup()

    End Sub
    ''' <summary>
    ''' The area type is set to 0 before the dialog opens. A returned selection of 0 is treated as
    ''' no choice and changes nothing; any other value is stored and saved.
    ''' </summary>
    Private Sub MenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem54.Click
        Visible = False
        Automorf1.FormChooseReferenceAreaType = 0
        Dim frmChooseReferenceArea As System.Windows.Forms.Form
        frmChooseReferenceArea = New FormChooseReferenceArea
        frmChooseReferenceArea.ShowDialog()
        Visible = True
        If Automorf1.ReturnReferenceLymphocyteAreaSelection = 0 Then Exit Sub
        Automorf1.FlagReferenceLymphocyteAreaSelection = Automorf1.ReturnReferenceLymphocyteAreaSelection
        Automorf1.SalvaSetup()
    End Sub


    ''' <summary>
    ''' After the background dialog closes, SetColorTextLabel picks the text colour for the chosen
    ''' background: white for 0 and black for 1. Any other result leaves Complementary at 0, which
    ''' is also black.
    ''' </summary>
    Private Sub MenuItem57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem57.Click
        Visible = False
        Dim f As New FormBackground
        Dim Complementary As Integer
        f.ShowDialog()
        Select Case Automorf1.SetColorTextLabel(Automorf1.RedGlobalBackground, Automorf1.GreenGlobalBackground, Automorf1.BlueGlobalBackground)
            Case 0 : Complementary = RGB(255, 255, 255)
            Case 1 : Complementary = RGB(0, 0, 0)
        End Select
        ' The colours are kept as OLE integers and converted with ColorTranslator.FromOle only
        ' when applied to this form.
        Automorf1.ColoreComuneSfondoForms = RGB(Automorf1.RedGlobalBackground, Automorf1.GreenGlobalBackground, Automorf1.BlueGlobalBackground)
        Automorf1.ColoreSfondoComandi = Automorf1.ColoreComuneSfondoForms
        Automorf1.ColoreCaratteriComandi = Complementary
        Automorf1.ColoreSfondoLabels = Automorf1.ColoreComuneSfondoForms
        Automorf1.ColoreCaratteriLabels = Complementary
        Me.BackColor = ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        Visible = True
    End Sub

    ''' <summary>
    ''' After cropping and saving, the options menu is refreshed so its items reflect the new state.
    ''' </summary>
    Private Sub MenuCropBorders_Click(sender As Object, e As EventArgs) Handles MenuCropBorders.Click
        Automorf1.CropImageEdge()
        Automorf1.SalvaSetup()
        GestioneMenuItemsOptionsAutomorf()
    End Sub

    ''' <summary>
    ''' FlagGestioneBackgroundPeriferico uses 0 for neither, 1 for white and 2 for black. Clicking
    ''' black when it is already active clears the flag to 0; otherwise it sets 2, even if white was
    ''' on, so 1 switches straight to 2.
    ''' </summary>
    Private Sub MenuPeripheralBlackBackground_Click(sender As Object, e As EventArgs) Handles MenuPeripheralBlackBackground.Click
        If Automorf1.FlagGestioneBackgroundPeriferico = 2 Then
            Automorf1.FlagGestioneBackgroundPeriferico = 0
        Else
            Automorf1.FlagGestioneBackgroundPeriferico = 2
        End If
        Automorf1.SalvaSetup()
        GestioneMenuItemsOptionsAutomorf()
    End Sub

    ''' <summary>
    ''' Mirrors the black toggle with value 1. For example, when the flag is 2, clicking white sets
    ''' it to 1; clicking white again sets it to 0.
    ''' </summary>
    Private Sub MenuPeripheralWhiteBackground_Click(sender As Object, e As EventArgs) Handles MenuPeripheralWhiteBackground.Click
        If Automorf1.FlagGestioneBackgroundPeriferico = 1 Then
            Automorf1.FlagGestioneBackgroundPeriferico = 0
        Else
            Automorf1.FlagGestioneBackgroundPeriferico = 1
        End If
        Automorf1.SalvaSetup()
        GestioneMenuItemsOptionsAutomorf()
    End Sub


End Class
