Option Compare Text

Partial Public Class AutoMorf
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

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
    ''' Shows the color mask and probability menus and resets the algorithm group to its first item,
    ''' value 2.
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
        automorf1.AutomaticDetectionAlgorithm = 2
        automorf1.SalvaSetup()
    End Sub

    ''' <summary>
    ''' Items 264–267 form a radio group mapped to AutomaticDetectionAlgorithm values 2–5. Each
    ''' choice is saved at once.
    ''' </summary>
    Private Sub MenuItem264_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem264.Click
        MenuItem264.Checked = True
        MenuItem265.Checked = False
        MenuItem266.Checked = False
        ' Shows the current reference area, asks for a new diameter and stores half of it as the
        ' radius. With the default 8.5 µ, the radius is 4.25 and the area is 4.25 × 4.25 × π ≈
        ' 56.75 µ².
        MenuItem267.Checked = False
        ' Runs a test count on one user-chosen image and repeats until the user declines to
        ' continue. The image is copied to TempFolder, downsized if too wide, re-saved as BMP and
        ' counted with detection algorithm 1. Then the detection algorithm, file extension and
        ' magnification flag are restored, and a changed chromogen can be reverted. FlagDeleted
        ' tells the L1 handler which step failed: 1 is the copy (ends the program), 2 is the final
        ' delete (error skipped), 0 is anything else (message, then End).
        automorf1.AutomaticDetectionAlgorithm = 2
        automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem265_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem265.Click
        MenuItem264.Checked = False
        MenuItem265.Checked = True
        MenuItem266.Checked = False
        MenuItem267.Checked = False
        automorf1.AutomaticDetectionAlgorithm = 3
        automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem266_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem266.Click
        MenuItem264.Checked = False
        MenuItem265.Checked = False
        MenuItem266.Checked = True
        MenuItem267.Checked = False
        automorf1.AutomaticDetectionAlgorithm = 4
        automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem267_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem267.Click
        MenuItem264.Checked = False
        MenuItem265.Checked = False
        MenuItem266.Checked = False
        MenuItem267.Checked = True
        automorf1.AutomaticDetectionAlgorithm = 5
        automorf1.SalvaSetup()
    End Sub

    ''' <summary>
    ''' Five brightness presets form a radio group. From 269 to 273, LitMax is 180/175/170/160/150,
    ''' RGBSum is 380/375/370/365/360 and the start range is 5/5/7/8/5.
    ''' </summary>
    Private Sub MenuItem269_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem269.Click
        MenuItem269.Checked = True
        MenuItem270.Checked = False
        MenuItem271.Checked = False
        MenuItem272.Checked = False
        MenuItem273.Checked = False

        automorf1.StartRangeSelezionePositivaElabComposita = 5

        ' The defaults must be set first, because the lines below copy from them.
        automorf1.LitMaxBrownDefaultA = 180
        automorf1.RGBSumBrownDefaultA = 380
        automorf1.LitMaxSetup = automorf1.LitMaxBrownDefaultA
        automorf1.RGBSumBasic = automorf1.RGBSumBrownDefaultA 'important!!
        automorf1.LightnessMaxBasic = automorf1.LitMaxBrownDefaultA
        ' Hue and saturation come from the unchanged brown defaults, so only lightness and RGB sum
        ' differ between presets.
        automorf1.HueMinBasic = automorf1.HueMinBrownDefaultA
        automorf1.HueMaxBasic = automorf1.HueMaxBrownDefaultA
        automorf1.SaturationMaxBasic = automorf1.SatMaxBrownDefaultA

        ' The color-processing settings file is written as well as the general setup.
        automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
        automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem270_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem270.Click
        MenuItem269.Checked = False
        MenuItem270.Checked = True
        MenuItem271.Checked = False
        MenuItem272.Checked = False
        MenuItem273.Checked = False

        automorf1.StartRangeSelezionePositivaElabComposita = 5

        automorf1.LitMaxBrownDefaultA = 175
        automorf1.RGBSumBrownDefaultA = 375
        automorf1.LitMaxSetup = automorf1.LitMaxBrownDefaultA
        automorf1.RGBSumBasic = automorf1.RGBSumBrownDefaultA
        automorf1.LightnessMaxBasic = automorf1.LitMaxBrownDefaultA
        automorf1.HueMinBasic = automorf1.HueMinBrownDefaultA
        automorf1.HueMaxBasic = automorf1.HueMaxBrownDefaultA
        automorf1.SaturationMaxBasic = automorf1.SatMaxBrownDefaultA

        automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
        automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem271_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem271.Click
        MenuItem269.Checked = False
        MenuItem270.Checked = False
        MenuItem271.Checked = True
        MenuItem272.Checked = False
        MenuItem273.Checked = False

        automorf1.StartRangeSelezionePositivaElabComposita = 7

        automorf1.LitMaxBrownDefaultA = 170
        automorf1.RGBSumBrownDefaultA = 370
        automorf1.LitMaxSetup = automorf1.LitMaxBrownDefaultA
        automorf1.RGBSumBasic = automorf1.RGBSumBrownDefaultA
        automorf1.LightnessMaxBasic = automorf1.LitMaxBrownDefaultA
        automorf1.HueMinBasic = automorf1.HueMinBrownDefaultA
        automorf1.HueMaxBasic = automorf1.HueMaxBrownDefaultA
        automorf1.SaturationMaxBasic = automorf1.SatMaxBrownDefaultA

        automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
        automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem272_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem272.Click
        MenuItem269.Checked = False
        MenuItem270.Checked = False
        MenuItem271.Checked = False
        MenuItem272.Checked = True
        MenuItem273.Checked = False

        automorf1.StartRangeSelezionePositivaElabComposita = 8

        automorf1.LitMaxBrownDefaultA = 160
        automorf1.RGBSumBrownDefaultA = 365
        automorf1.LitMaxSetup = automorf1.LitMaxBrownDefaultA
        automorf1.RGBSumBasic = automorf1.RGBSumBrownDefaultA
        automorf1.LightnessMaxBasic = automorf1.LitMaxBrownDefaultA
        automorf1.HueMinBasic = automorf1.HueMinBrownDefaultA
        automorf1.HueMaxBasic = automorf1.HueMaxBrownDefaultA
        automorf1.SaturationMaxBasic = automorf1.SatMaxBrownDefaultA

        automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
        automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem273_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem273.Click
        MenuItem269.Checked = False
        MenuItem270.Checked = False
        MenuItem271.Checked = False
        MenuItem272.Checked = False
        MenuItem273.Checked = True

        automorf1.StartRangeSelezionePositivaElabComposita = 5

        automorf1.LitMaxBrownDefaultA = 150
        automorf1.RGBSumBrownDefaultA = 360
        automorf1.LitMaxSetup = automorf1.LitMaxBrownDefaultA
        automorf1.RGBSumBasic = automorf1.RGBSumBrownDefaultA
        automorf1.LightnessMaxBasic = automorf1.LitMaxBrownDefaultA
        automorf1.HueMinBasic = automorf1.HueMinBrownDefaultA
        automorf1.HueMaxBasic = automorf1.HueMaxBrownDefaultA
        automorf1.SaturationMaxBasic = automorf1.SatMaxBrownDefaultA

        automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
        automorf1.SalvaSetup()
    End Sub


    Private Sub MenuItem233_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem233.Click
        ' main menu Automorf
        '       MenuItem233 Browm#1(default)
        ' 
        automorf1.FlagCromogeno = 0
        MenuItem233.Checked = True
        MenuItem234.Checked = False
        MenuItem235.Checked = False
        automorf1.HueMinSetup = automorf1.HueMinBrownDefaultA
        automorf1.HueMaxSetup = automorf1.HueMaxBrownDefaultA
        automorf1.SatMinSetup = automorf1.SatMinBrownDefaultA
        automorf1.SatMaxSetup = automorf1.SatMaxBrownDefaultA
        automorf1.LitMinSetup = automorf1.LitMinBrownDefaultA
        automorf1.LitMaxSetup = automorf1.LitMaxBrownDefaultA
        ' RGBSumBasic and LightnessMaxBasic follow the chosen chromogen, together with the Setup
        ' ranges.
        automorf1.RGBSumBasic = automorf1.RGBSumBrownDefaultA
        automorf1.LightnessMaxBasic = automorf1.LitMaxBrownDefaultA
        automorf1.FlagColorMask = 3 'Brown Default
        MenuItem212.Checked = False
        MenuItem213.Checked = False
        MenuItem214.Checked = True
        automorf1.ColoreAreeMyMASK = Color.Red
        ' Settings are saved before CaricaAutomorf runs. FlagAnalysisType is 0 only for the
        ' default brown.
        automorf1.SalvaSetup()

        automorf1.FlagAnalysisType = 0
        CaricaAutomorf(e)
    End Sub


    Private Sub MenuItem234_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem234.Click
        ' main menu Automorf
        '       MenuItem234 red/other
        ' 
        automorf1.FlagCromogeno = 1
        MenuItem233.Checked = False
        MenuItem234.Checked = True
        MenuItem235.Checked = False
        automorf1.HueMinSetup = automorf1.HueMinRedA
        ' Opens FormProc in mode 13 only when calibration is active and PixelX is non-zero. If
        ' FlagActivation2 is 12, it returns without any message.
        automorf1.HueMaxSetup = automorf1.HueMaxRedA
        automorf1.SatMinSetup = automorf1.SatMinRedA
        ' Chromogen choices form a radio group. FlagCromogeno 0/1/2 pairs with FlagColorMask
        ' 3/1/2, menu items 214/212/213 and mask colours red/blue/green. These pairings must stay
        ' in step across the three handlers.
        automorf1.SatMaxSetup = automorf1.SatMaxRedA
        automorf1.LitMinSetup = automorf1.LitMinRedA
        automorf1.LitMaxSetup = automorf1.LitMaxRedA
        automorf1.RGBSumBasic = automorf1.RGBSumRedA 'new addition
        automorf1.LightnessMaxBasic = automorf1.LitMaxRedA
        automorf1.FlagColorMask = 1 'red
        MenuItem212.Checked = True
        MenuItem213.Checked = False
        MenuItem214.Checked = False
        automorf1.ColoreAreeMyMASK = Color.Blue
        automorf1.SalvaSetup()

        ' Red/other and Brown #2 both use FlagAnalysisType 1.
        automorf1.FlagAnalysisType = 1
        CaricaAutomorf(e)
    End Sub


    Private Sub MenuItem235_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem235.Click
        ' main menu Automorf
        '       MenuItem235 Brown
        ' 
        automorf1.FlagCromogeno = 2
        MenuItem233.Checked = False
        MenuItem234.Checked = False
        MenuItem235.Checked = True
        automorf1.HueMinSetup = automorf1.HueMinBrownNewA
        automorf1.HueMaxSetup = automorf1.HueMaxBrownNewA
        automorf1.SatMinSetup = automorf1.SatMinBrownNewA
        automorf1.SatMaxSetup = automorf1.SatMaxBrownNewA
        automorf1.LitMinSetup = automorf1.LitMinBrownNewA
        automorf1.LitMaxSetup = automorf1.LitMaxBrownNewA
        automorf1.RGBSumBasic = automorf1.RGBSumBrownNewA
        automorf1.LightnessMaxBasic = automorf1.LitMaxBrownNewA
        automorf1.FlagColorMask = 2 ' Brown
        MenuItem212.Checked = False
        MenuItem213.Checked = True
        MenuItem214.Checked = False
        automorf1.ColoreAreeMyMASK = Color.Green
        automorf1.SalvaSetup()

        automorf1.FlagAnalysisType = 1
        CaricaAutomorf(e)
    End Sub

    Private Sub MenuItem34_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem34.Click
        FullClassicRenameFiles(1)
    End Sub

    Private Sub MenuItem35_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem35.Click
        FullClassicRenameFiles(2)
    End Sub


    ''' <summary>
    ''' Help texts: MyCommonJustifyHelpText runs before joining, so any changes it makes to the
    ''' array elements appear in the message. This form stays hidden while the message is open.
    ''' </summary>
    Private Sub MenuItem33_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem33.Click
        Dim i As Integer

        Dim MyDim1() As String
        Dim s As String

        MyDim1 = AutomorfHelpLabels.AUTOMATED_RENAMING_HELP
        s = Chr(13) + Chr(10)
        automorf1.MyCommonJustifyHelpText(MyDim1)
        Me.Visible = False

        automorf1.MsgFormMessage = ""
        ' Starts at index 1, so element 0 is never shown. An array holding only element 0 gives an
        ' empty message.
        For i = 1 To UBound(MyDim1)
            automorf1.MsgFormMessage = automorf1.MsgFormMessage & MyDim1(i) & s
        Next

        automorf1.ButtonsFormMessage = 255
        automorf1.ApriFormMessage(1)
        Me.Visible = True
    End Sub

    Private Sub MenuItem36_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem36.Click
        Dim i As Integer

        Dim MyDim1() As String
        Dim s As String

        MyDim1 = AutomorfHelpLabels.MANUAL_RENAMING_HELP
        s = Chr(13) + Chr(10)
        automorf1.MyCommonJustifyHelpText(MyDim1)
        Me.Visible = False

        automorf1.MsgFormMessage = ""
        For i = 1 To UBound(MyDim1)
            automorf1.MsgFormMessage = automorf1.MsgFormMessage & MyDim1(i) & s
        Next

        automorf1.ButtonsFormMessage = 255
        automorf1.ApriFormMessage(1)
        Me.Visible = True
    End Sub

    Private Sub MenuItem38_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem38.Click
        Dim i As Integer

        Dim MyDim1() As String
        Dim s As String

        MyDim1 = AutomorfHelpLabels.CAPTURE_WIZARD_HELP
        s = Chr(13) + Chr(10)
        automorf1.MyCommonJustifyHelpText(MyDim1)
        Me.Visible = False

        automorf1.MsgFormMessage = ""
        For i = 1 To UBound(MyDim1)
            automorf1.MsgFormMessage = automorf1.MsgFormMessage & MyDim1(i) & s
        Next

        automorf1.ButtonsFormMessage = 255
        automorf1.ApriFormMessage(1)
        Me.Visible = True
    End Sub

    Private Sub MenuItem48_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem48.Click
        Dim i As Integer

        Dim MyDim1() As String
        Dim s As String

        MyDim1 = AutomorfHelpLabels.IMAGE_CAPTURE_OVERVIEW_HELP
        s = Chr(13) + Chr(10)
        automorf1.MyCommonJustifyHelpText(MyDim1)
        Me.Visible = False

        automorf1.MsgFormMessage = ""
        For i = 1 To UBound(MyDim1)
            automorf1.MsgFormMessage = automorf1.MsgFormMessage & MyDim1(i) & s
        Next

        automorf1.ButtonsFormMessage = 255
        automorf1.ApriFormMessage(1)
        Me.Visible = True
    End Sub


    Private Sub MenuItem231_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem231.Click
        ' Set Cap DX Adapter (main menu AutoMorf) 
        If automorf1.FlagActivation2 = 12 Then Exit Sub

        If automorf1.FlagCalibrazioneAttiva = 0 Then

            Beep()
            automorf1.MsgActivateCalibration()

        Else
            If automorf1.PixelX <> 0 Then
                automorf1.FlagCalibrazioneAttiva = automorf1.FlagCalibrazioneAttiva
                Dim OldText As String
                OldText = Me.Text
                Visible = False
                automorf1.TipoSelezioneFormProc = 13
                Dim f As New FormProc
                f.ShowDialog()
                Visible = True
                ' FlagForceEnd after the dialog closes the form and then terminates the
                ' application.
                If automorf1.FlagForceEnd Then
                    Me.Close()
                    End
                End If
            Else
                Beep()
                automorf1.MsgFormMessage = "YOU HAVE TO SELECT CALIBRATION CORRESPONDING TO " & Chr(10) & " MAGNIFICATION OF IMAGES"
                automorf1.ButtonsFormMessage = 1
                automorf1.ApriFormMessage(1)
                Exit Sub
            End If
        End If

    End Sub

    Private Sub MenuItem52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem52.Click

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
        ' Values saved at entry so the test cannot leave the setup changed; they are put back
        ' after the loop.
        Dim MemoForzaImpostazione As Byte = automorf1.FlagCromogeno
        Dim MemoActiveFileExt As String = automorf1.ActiveFileExt
        Dim MemoFlagIngrandimentoMinoreDiDieci As Boolean = automorf1.FlagIngrandimentoMinoreDiDieci

        MyTitolo = "Open the graphics file to test"

        Do
            Dim MyStream As System.IO.Stream = Nothing

            Dim OpenImageFileDialog1 As New System.Windows.Forms.OpenFileDialog
            OpenImageFileDialog1.InitialDirectory = automorf1.PathImmaginiInAcquisizione
            OpenImageFileDialog1.Title = MyTitolo
            MyFiltro = "Graphics Files (*.BMP;*.JPG;*.JPEG;*.TIF;*.TIFF)|*.BMP;*.JPG;*.JPEG;*.TIF;*.TIFF"
            OpenImageFileDialog1.Filter = MyFiltro
            OpenImageFileDialog1.FilterIndex = 1
            OpenImageFileDialog1.RestoreDirectory = True
            Dim Info1(,) As Int16


            If OpenImageFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                MyStream = OpenImageFileDialog1.OpenFile
                If Not (MyStream Is Nothing) Then
                    MyDestinationFile = OpenImageFileDialog1.FileName
                    MyFileName = OpenImageFileDialog1.SafeFileName
                    ' Takes the last four characters, so ".jpeg" and ".tiff" arrive as "JPEG" and
                    ' "TIFF" without the dot. Any other ending leaves ActiveFileExt as it was.
                    c = 4
                    Myt = UCase(automorf1.MyRight(MyFileName, c))
                    Select Case Myt
                        Case ".BMP" : automorf1.ActiveFileExt = ".BMP"
                        Case ".JPG" : automorf1.ActiveFileExt = ".JPG"
                        Case "JPEG" : automorf1.ActiveFileExt = ".JPG"
                        Case ".TIF" : automorf1.ActiveFileExt = ".TIF"
                        Case "TIFF" : automorf1.ActiveFileExt = ".TIF"
                    End Select

                Else
                    If MyFileName = "" Then GoTo Fine
                    Exit Do
                End If
            Else
                If MyFileName = "" Then GoTo Fine
                Exit Do
            End If

            ' Closes the stream from OpenFile before the source file is copied.
            MyStream.Close()

            ' The counter gives each pass a new "DRABEMEX_" prefix. CopyFile without overwrite throws
            ' if the target already exists, so testing the same file twice would otherwise fail.
            automorf1.ContaPassaggiTestImageFile = automorf1.ContaPassaggiTestImageFile + 1
            c = automorf1.ContaPassaggiTestImageFile
            cDok = "DRABEMEX_" + automorf1.CompletaNumero(Trim(Str(c)), 5)
            SavedCromogeno = automorf1.TempFolder & cDok & MyFileName
            ' Set only around the copy. An error here makes L1 report a locked file and terminate
            ' instead of showing the generic message.
            FlagDeleted = 1  ' memorizzazione dato rischioso
            FileIO.FileSystem.CopyFile(MyDestinationFile, SavedCromogeno)
            FlagDeleted = 0

            Dim sourceBitmap As Bitmap
            Dim MyViewer1 As New Viewer        ' visualizzazione per debugging
            MyDestinationFile = SavedCromogeno
            sourceBitmap = New Bitmap(OpenImageFileDialog1.FileName)
            sourceBitmap.Dispose()

            ' The working copy is now the file that is measured. The file picked in the dialog is
            ' not changed.
            ImgOriginale1 = Image.FromFile(IO.Path.GetFullPath(MyDestinationFile))

            SourceWidth = ImgOriginale1.Width
            SourceHeight = ImgOriginale1.Height
            SourceDPIX = RisoluzioneDpi(ImgOriginale1, MyDestinationFile, False)
            SourceDPIY = RisoluzioneDpi(ImgOriginale1, MyDestinationFile, True)
            PercentageResize = 100
            ' Only images wider than the cutoff shrink, keeping the aspect ratio. With a cutoff of
            ' 1600 and a 3200 x 2400 image, PercentageResize is 50 and the result is 1600 x 1200.
            If SourceWidth > automorf1.CutOffLarghezzaRidimensionamento Then
                PercentageResize = (automorf1.CutOffLarghezzaRidimensionamento * 100) / SourceWidth
            End If
            If PercentageResize = 100 Then
                DestWidth = SourceWidth
                DestHeight = SourceHeight
            Else
                ' Single results are rounded to Integer when assigned.
                DestWidth = SourceWidth * PercentageResize / 100
                DestHeight = SourceHeight * PercentageResize / 100

            End If
            NewImage = MyFileResize.ResizeImageAndConvertTo24bpp(ImgOriginale1, DestWidth, DestHeight, SourceDPIX, SourceDPIY)
            ' Image.FromFile keeps the file locked until Dispose, so this must come before
            ' DeleteFile on the same path.
            ImgOriginale1.Dispose()
            FileIO.FileSystem.DeleteFile(MyDestinationFile)
            ' Saved as BMP under the original name, so the file keeps its original extension even
            ' when that is .jpg or .tif.
            NewImage.Save(IO.Path.GetFullPath(MyDestinationFile), System.Drawing.Imaging.ImageFormat.Bmp)


            NewImage.Dispose()
            automorf1.FlagIngrandimentoMinoreDiDieci = True
            automorf1.NumeroCasoInEsame = 1
            automorf1.NumeroPaginaAttivaGlob = 1
            automorf1.TitoloCaso = MyFileName
            automorf1.ContaVideateMisurate = 1  'questa variabile serve solo nell'acquisizione immagine
            Fragment = MyDestinationFile
            automorf1.OriginalBitmap = New Bitmap(IO.Path.GetFullPath(Fragment))
            ' This is automorf1.PercentageResize, a separate setting from the local
            ' PercentageResize used above. It applies a second scaling to the bitmap already
            ' written to disk.
            If automorf1.PercentageResize < 100 Then
                automorf1.OriginalBitmap = automorf1.RidimensionaBitmap(automorf1.OriginalBitmap, automorf1.PercentageResize)
            End If

            ' Three entries per pixel in the first dimension. A 1000 x 800 bitmap gives bounds
            ' 0..2999 and 0..799.
            ReDim Info1(automorf1.OriginalBitmap.Width * 3 - 1, automorf1.OriginalBitmap.Height - 1)
            automorf1.GetInfoImmagine()
            automorf1.NomeFileElaborazione = Fragment
            ' ReDim without Preserve clears these tables. Only entry (1, 1) is filled for the
            ' test, matching NumeroCasoInEsame and NumeroPaginaAttivaGlob set above.
            ReDim automorf1.NomeFileSequenzaDiElaborazione(automorf1.NumeroMassimoFilesFolder, 99)
            ReDim automorf1.ArrayPercentualeDownsize(automorf1.NumeroMassimoFilesFolder, 99)
            ReDim automorf1.NomeFileImageDataContatoreAutomatico(automorf1.NumeroMassimoFilesFolder, 99)
            automorf1.NomeFileSequenzaDiElaborazione(automorf1.NumeroCasoInEsame, automorf1.NumeroPaginaAttivaGlob) = automorf1.NomeFileElaborazione
            automorf1.ArrayPercentualeDownsize(automorf1.NumeroCasoInEsame, automorf1.NumeroPaginaAttivaGlob) = automorf1.PercentualeDownsizeGlobal
            ' Drops the last four characters of the full path before Ext1GlobalString is appended.
            x = Len(automorf1.NomeFileElaborazione) - 4

            automorf1.Bt = automorf1.MyLeft(automorf1.NomeFileElaborazione, x) & "." & automorf1.Ext1GlobalString
            automorf1.NomeFileImageDataContatoreAutomatico(automorf1.NumeroCasoInEsame, automorf1.NumeroPaginaAttivaGlob) = automorf1.Bt
            automorf1.OnlyKill(1, automorf1.Bt) '        Elimina file MyLunatic

            Visible = False
            automorf1.FlagAnalysisType = 0
            automorf1.FlagTestImageFile = True
            ' Algorithm 1 is forced for the count, and the user's choice is restored at the end of
            ' each pass.
            automorf1.MemoriaAutomaticDetectionAlgorithm = automorf1.AutomaticDetectionAlgorithm
            automorf1.AutomaticDetectionAlgorithm = 1
            automorf1.SettaColoreLinfocitiImmagineTest()
            Dim frmAutoCount As System.Windows.Forms.Form
            frmAutoCount = New FormAutoCount
            frmAutoCount.ShowDialog()
            frmAutoCount.Dispose()
            ' Set after the count window closes, before the temporary files are cleared.
            automorf1.ColoreLinfocitiTrovatiAutomaticamente = _
                ColorTranslator.FromOle(RGB(57, 255, 20))
            automorf1.ResetLightAutomorf()
            automorf1.CancellazioneOrdinariaFilesTMP()
            automorf1.FlagTestImageFile = False
            automorf1.AutomaticDetectionAlgorithm = automorf1.MemoriaAutomaticDetectionAlgorithm
            automorf1.MsgFormMessage = "DO YOU WANT TO CONTINUE WITH THE TEST?"
            automorf1.ButtonsFormMessage = 11
            automorf1.ApriFormMessage(1)
        Loop Until automorf1.ResponseFormMessage <> Rispondi.Si
        ' Asks about restoring only if FlagCromogeno ended up different from its value at entry.
        ' An unlisted value gives an empty name in the message.
        If automorf1.FlagCromogeno <> MemoForzaImpostazione Then 'variazione
            NewCromogeno = ""
            SavedCromogeno = ""
            Select Case automorf1.FlagCromogeno
                Case 0 : NewCromogeno = "Brown #1 (default)"
                Case 2 : NewCromogeno = "Brown #2"
                Case 1 : NewCromogeno = "Red / Other"
            End Select
            Select Case MemoForzaImpostazione
                Case 0 : SavedCromogeno = "Brown #1 (default)"
                Case 2 : SavedCromogeno = "Brown #2"
                Case 1 : SavedCromogeno = "Red / Other"
            End Select
            automorf1.MsgFormMessage = "WARNING: <" + SavedCromogeno + ">" + " CHROMOGEN COLOR HAS CHANGED TO " + "<" + NewCromogeno + ">"
            automorf1.MsgFormMessage = automorf1.MsgFormMessage + Chr(10) + Chr(10) + "DO YOU WANT TO RESTORE <" + SavedCromogeno + "> CHROMOGEN COLOR?"
            automorf1.ButtonsFormMessage = 11
            automorf1.ApriFormMessage(1)
            If automorf1.ResponseFormMessage = Rispondi.Si Then
                automorf1.FlagCromogeno = MemoForzaImpostazione
            End If
        End If
        automorf1.ActiveFileExt = MemoActiveFileExt
        automorf1.FlagIngrandimentoMinoreDiDieci = MemoFlagIngrandimentoMinoreDiDieci

        ' Saved and then reloaded, so the restored values are the ones in use afterwards.
        automorf1.SalvaSetup()
        automorf1.CaricaSetup()
        ' A failure to delete this file is ignored through Resume Next in L1.
        FlagDeleted = 2
        FileIO.FileSystem.DeleteFile(automorf1.Bt)
        FlagDeleted = 0
Fine:
        Visible = True
        Exit Sub
L1:
        ' End terminates the whole application, not just this handler.
        If FlagDeleted = 1 Then
            automorf1.MsgRestartMyProgramBasic("INFO: A PREVIOUSLY OPEN FILE MUST BE UNLOCKED.")
            End
        ElseIf FlagDeleted = 2 Then
            Resume Next

        End If
        Beep()
        automorf1.TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Test Image da AutoMorf)"
        automorf1.rit = automorf1.DisplayMessaggio(automorf1.TestoMessaggio, 0)
        End

    End Sub

    Private Sub MenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem51.Click
        ' find lymphocyte (main menu of AutoMorf)
        Dim msg As String
        Dim msg1 As String
        Dim NewDiam As String
        Dim EndLines As String
        Dim AreaReference As Single
        Dim OldDiam As Double
        EndLines = Chr(13) + Chr(10)
        AreaReference = automorf1.RaggioLinfocitaRiferimento * automorf1.RaggioLinfocitaRiferimento * Math.PI
        msg = "INFO: THE CURRENT AVERAGE AREA OF STANDARD REFERENCE LYMPHOCYTE IS " + Trim(Str(AreaReference)) + " µ" + "²."
        msg = msg + EndLines + EndLines + "IT CORRESPONDS TO THAT OF A ROUNDISH LYMPHOCYTE OF " + Trim(Str(CSng(automorf1.RaggioLinfocitaRiferimento * 2))) + " MICRONS IN DIAMETER."
        msg = msg + EndLines + EndLines + "HOWEVER, YOU CAN CHANGE IT AS YOU WANT IN THE NEXT DIALOG."
        automorf1.MsgFormMessage = msg
        automorf1.ButtonsFormMessage = 1 'OKONLY
        automorf1.ApriFormMessage(1)
        OldDiam = automorf1.RaggioLinfocitaRiferimento
        automorf1.MIBLabel = "New diameter of the reference lymphocyte (default value = 8.5 " & automorf1.MicronChar & ")"
        automorf1.MIBDefValue = Trim(Str(CSng(automorf1.RaggioLinfocitaRiferimento * 2)))
        Dim OpenMyInputBox As MyInputBox
        OpenMyInputBox = New MyInputBox
        OpenMyInputBox.ShowDialog()
        msg = automorf1.MIBOutputValue
        ' An empty answer leaves everything unchanged and saves nothing.
        If msg = "" Then
            Exit Sub
        End If
        ' Accepts diameters from 4 to 20 inclusive. Values outside that range are rejected without
        ' saving.
        If automorf1.MyVal(msg) < 4 Or automorf1.MyVal(msg) > 20 Then
            Beep()
            automorf1.MsgFormMessage = "WARNING: NUMBER OUT OF RANGE"
            automorf1.ButtonsFormMessage = 1 'OKONLY
            automorf1.ApriFormMessage(1)
            Exit Sub
        End If
        automorf1.RaggioLinfocitaRiferimento = automorf1.MyVal(msg) / 2
        ' adesso ricalcolo l'area "standard" del linfocita di riferimento
        automorf1.AreaDefaultCellule = automorf1.RaggioLinfocitaRiferimento * automorf1.RaggioLinfocitaRiferimento * Math.PI
        msg1 = "DEFAULT AVERAGE AREA OF REFERENCE LYMPHOCYTE = " + Trim(Str(automorf1.AreaDefaultCellule)) + " " + automorf1.MicronChar + automorf1.PotenzaChar + "."
        ' OldDiam holds the previous radius, so this compares radius with radius. The antibody
        ' warning appears only when the value really changed.
        If automorf1.RaggioLinfocitaRiferimento <> OldDiam Then
            NewDiam = "WARNING: YOU MUST ALSO UPDATE REFERENCE VALUES LINKED TO ANTIBODIES (Start " & automorf1.Freccia & " #1  Set folders and labels)"
            automorf1.MsgFormMessage = msg1 & Chr(10) & Chr(10) & NewDiam

        Else
            automorf1.MsgFormMessage = msg1
        End If
        automorf1.ButtonsFormMessage = 1 'OKONLY
        automorf1.ApriFormMessage(1)
        automorf1.SalvaSetup()

    End Sub
    Private Sub MenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem54.Click
        Visible = False
        automorf1.FormChooseReferenceAreaType = 0
        Dim frmChooseReferenceArea As System.Windows.Forms.Form
        frmChooseReferenceArea = New FormChooseReferenceArea
        frmChooseReferenceArea.ShowDialog()
        Visible = True
        If automorf1.ReturnReferenceLymphocyteAreaSelection = 0 Then Exit Sub
        automorf1.FlagReferenceLymphocyteAreaSelection = automorf1.ReturnReferenceLymphocyteAreaSelection
        automorf1.SalvaSetup()
    End Sub


    Private Sub MenuItem57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem57.Click
        Visible = False
        Dim f As New FormBackground
        Dim Complementary As Integer
        f.ShowDialog()
        ' SetColorTextLabel returning 0 gives white text and 1 gives black. Complementary starts
        ' at 0, which equals RGB(0, 0, 0), so any other return value also gives black.
        Select Case automorf1.SetColorTextLabel(automorf1.RedGlobalBackground, automorf1.GreenGlobalBackground, automorf1.BlueGlobalBackground)
            Case 0 : Complementary = RGB(255, 255, 255)
            Case 1 : Complementary = RGB(0, 0, 0)
        End Select
        automorf1.ColoreComuneSfondoForms = RGB(automorf1.RedGlobalBackground, automorf1.GreenGlobalBackground, automorf1.BlueGlobalBackground)
        automorf1.ColoreSfondoComandi = automorf1.ColoreComuneSfondoForms
        automorf1.ColoreCaratteriComandi = Complementary
        automorf1.ColoreSfondoLabels = automorf1.ColoreComuneSfondoForms
        automorf1.ColoreCaratteriLabels = Complementary
        ' RGB returns an OLE colour value, so FromOle is the matching conversion back to a Color.
        Me.BackColor = ColorTranslator.FromOle(automorf1.ColoreComuneSfondoForms)
        Visible = True
    End Sub

    ''' <summary>
    ''' Menu checks are refreshed after saving so they show the stored state.
    ''' </summary>
    Private Sub MenuCropBorders_Click(sender As Object, e As EventArgs) Handles MenuCropBorders.Click
        automorf1.CropImageEdge()
        automorf1.SalvaSetup()
        GestioneMenuItemsOptionsAutomorf()
    End Sub

    ''' <summary>
    ''' Uses one flag for both options: 0 is none, 1 is white, 2 is black. Clicking the active
    ''' option clears it to 0, and choosing one replaces the other.
    ''' </summary>
    Private Sub MenuPeripheralBlackBackground_Click(sender As Object, e As EventArgs) Handles MenuPeripheralBlackBackground.Click
        If automorf1.FlagGestioneBackgroundPeriferico = 2 Then
            automorf1.FlagGestioneBackgroundPeriferico = 0
        Else
            automorf1.FlagGestioneBackgroundPeriferico = 2
        End If
        automorf1.SalvaSetup()
        GestioneMenuItemsOptionsAutomorf()
    End Sub

    Private Sub MenuPeripheralWhiteBackground_Click(sender As Object, e As EventArgs) Handles MenuPeripheralWhiteBackground.Click
        ' Same toggle as the black option, using value 1.
        If automorf1.FlagGestioneBackgroundPeriferico = 1 Then
            automorf1.FlagGestioneBackgroundPeriferico = 0
        Else
            automorf1.FlagGestioneBackgroundPeriferico = 1
        End If
        automorf1.SalvaSetup()
        GestioneMenuItemsOptionsAutomorf()
    End Sub


End Class
