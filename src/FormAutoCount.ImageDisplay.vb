' Shows the working image with its scrollbars and control frames, loads and rescales bitmaps, and
' turns clicks on the image into actions: a zoom window, a manual white balance, or a new
' colour-mask entry. The white balance and colour-mask code each average an 11x11 pixel patch
' centred on the click. Most state is shared through Automorf1 and form fields such as
' IngrandimentoOn, FlagSogliaAttiva and FlagBilanciamentoBiancoDaImmagineInCorso. The zoom and
' colour-selection paths go ahead only once FlagPresenzaDatiBilanciamentoBianco is set; otherwise
' they show a white-balance warning. Each setup menu handler hides the form, reads a number with
' InputBox, range-checks it and then calls SalvaSetup.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VScroll1's visibility stands for all three scroll controls here: HScroll1 and Command9 are
    ''' hidden only when VScroll1 is visible. DoEvents lets the hidden controls repaint before the
    ''' caller goes on.
    ''' </summary>
    Public Sub ScomparsaControlli()
        FrameComandi.Visible = False
        FrameLabels.Visible = False
        If VScroll1.Visible Then
            VScroll1.Visible = False
            HScroll1.Visible = False
            Command9.Visible = False
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' The scrollbars and Command9 are shown only when PercentageResize is exactly 100. Any other
    ''' percentage leaves them hidden even though the frames are shown.
    ''' </summary>
    Public Sub VisualizzaControlli()
        FrameComandi.Visible = True
        FrameLabels.Visible = True
        If Automorf1.PercentageResize = 100 Then
            VScroll1.Visible = True
            HScroll1.Visible = True
            Command9.Visible = True
        Else
            VScroll1.Visible = False
            HScroll1.Visible = False
            Command9.Visible = False
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub


    ''' <summary>
    ''' TipoDisplayLoc 0 draws the image with markers and 1 redraws the original. Any other value
    ''' only resets the horizontal scroll and rebuilds the scroll ranges from the main image size.
    ''' </summary>
    Public Sub DisplayImmagineFormAutoCount(ByVal TipoDisplayLoc As Byte)
        HScroll1.Value = 0
        InizializzaScrollImmagine(Automorf1.LarghezzaImmaginePrincipale, Automorf1.AltezzaImmaginePrincipale)
        System.Windows.Forms.Application.DoEvents()

        Select Case TipoDisplayLoc

            Case 0 ' DISPLAY IMMAGINE CON MARKERS

                ' A positive counter means the region-count arrays have pending changes. The
                ' counter is cleared and the arrays are resized once, however many changes built
                ' up, before ConteggiaAreeTrovate uses them.
                If Automorf1.ContatoreModificaArraysContaRegioni > 0 Then
                    Automorf1.ContatoreModificaArraysContaRegioni = 0
                    Automorf1.RidimensionaArraysContaRegioni()
                End If

                ' ToggleDisplayFormAutoCount records the current view: 1 for the marker view set
                ' here, 0 for the original view set in case 1.
                ToggleDisplayFormAutoCount = 1
                Automorf1.ColorAttivo = 0

                ConteggiaAreeTrovate(0) ' ATTENZIONE ALL'INVERSIONE LOGICA DI SOGLIA

                ImmagineFormAutoCount.Visible = True
                ImmagineFormAutoCount.Focus()
                System.Windows.Forms.Application.DoEvents()

            Case 1 ' DISPLAY IMMAGINE ORIGINALE

                ' FlagStretchImage chooses between natural size, where the scrollbars move the
                ' picture, and stretching the image to fit the PictureBox.
                If Not FlagStretchImage Then
                    ImmagineFormAutoCount.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
                Else
                    ImmagineFormAutoCount.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
                End If

                ToggleDisplayFormAutoCount = 0

                ' The displayed image is captured as a Bitmap before LoadImageData and SetAOIFlags
                ' run, then passed to OperazioniFinaliAutocount. If Image is Nothing, ImmagineTemp
                ' is Nothing. If Image is not a Bitmap, CType throws InvalidCastException.
                Dim ImmagineTemp As System.Drawing.Bitmap
                ImmagineTemp = CType(ImmagineFormAutoCount.Image, System.Drawing.Bitmap)

                Automorf1.LoadImageData(0)
                SetAOIFlags()
                OperazioniFinaliAutocount(0, ImmagineTemp)
                System.Windows.Forms.Application.DoEvents()
        End Select

    End Sub

    ''' <summary>
    ''' The bitmap is loaded under a wait cursor. If the file is missing or unreadable, the Bitmap
    ''' constructor throws and the exception leaves the function before the cursor is reset.
    ''' </summary>
    Public Function CaricaBitmapImmagineFormAutocount(ByVal NomeFileLoc As String) As System.Drawing.Bitmap

        Dim BitmapIn As System.Drawing.Bitmap
        Dim WidthTemp As Integer
        Dim HeightTemp As Integer

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' GetFullPath resolves a relative name against the process's current directory.
        BitmapIn = New System.Drawing.Bitmap(IO.Path.GetFullPath(NomeFileLoc))
        ' A PercentageResize of 50 passes 50 to RidimensionaBitmap and returns its result. At 100
        ' the bitmap is returned at its loaded size.
        If Automorf1.PercentageResize <> 100 Then
            BitmapIn = Automorf1.RidimensionaBitmap(BitmapIn, Automorf1.PercentageResize)
        End If
        WidthTemp = BitmapIn.Width
        HeightTemp = BitmapIn.Width
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Return BitmapIn

    End Function

    ''' <summary>
    ''' After the nuclei marker counter is cleared, the original view is redrawn through case 1 of
    ''' DisplayImmagineFormAutoCount.
    ''' </summary>
    Public Sub AzzeraContatoreMarkerNuclei()
        ContatoreMarkerNuclei = 0
        DisplayImmagineFormAutoCount(1)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Every resize recomputes the scroll ranges from the main image width and height, so the
    ''' ranges follow the new client area.
    ''' </summary>
    Private Sub FormAutoCount_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        InizializzaScrollImmagine(Automorf1.LarghezzaImmaginePrincipale, Automorf1.AltezzaImmaginePrincipale)
    End Sub

    ''' <summary>
    ''' Runs only on maximize. Analysis type 1 maps to ImpostaDimensioniImmagine(0) and type 0 maps
    ''' to ImpostaDimensioniImmagine(1); any other type changes nothing.
    ''' </summary>
    Private Sub FormAutoCount_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If WindowState = FormWindowState.Maximized Then
            If Automorf1.FlagAnalysisType = 1 Then
                ImpostaDimensioniImmagine(0)
            End If
            If Automorf1.FlagAnalysisType = 0 Then
                ImpostaDimensioniImmagine(1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any scroll event first closes an open zoom window. The picture moves only on EndScroll, so
    ''' dragging the thumb moves the image only when it is released.
    ''' </summary>
    Private Sub VScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        If IngrandimentoOn Then
            ChiudiFinestreIngrandimento()
        End If
        Select Case e.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                Call VScroll1_MyChange(e.NewValue)
        End Select
    End Sub

    ''' <summary>
    ''' The position comes from VScroll1.Value, negated so the picture moves up under the viewport:
    ''' Value 200 gives Top = -200.
    ''' </summary>
    Private Sub VScroll1_MyChange(ByVal newScrollValue As Integer)
        ImmagineFormAutoCount.Top = VScroll1.Value * -1
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub HScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
        If IngrandimentoOn Then
            ChiudiFinestreIngrandimento()
        End If
        Select Case e.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                Call HScroll1_MyChange(e.NewValue)
            Case Else
        End Select
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' The horizontal counterpart: HScroll1.Value 150 gives Left = -150, which shifts the picture
    ''' left.
    ''' </summary>
    Private Sub HScroll1_MyChange(ByVal newScrollValue As Integer)
        ImmagineFormAutoCount.Left = HScroll1.Value * -1
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A double-click starts AOI selection only when input is enabled and the analysis type is not
    ''' 0. It beeps and does nothing while a white balance from image is in progress or a zoom
    ''' window is open.
    ''' </summary>
    Private Sub ImmagineFormAutoCount_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImmagineFormAutoCount.DoubleClick

        If Not FlagInputAbilitato Then Exit Sub

        If Automorf1.FlagAnalysisType = 0 Then Exit Sub

        If FlagBilanciamentoBiancoDaImmagineInCorso Then
            Beep()
            Exit Sub
        End If

        If IngrandimentoOn Then
            Beep()
            Exit Sub
        End If

        AttivaSelezioneAOI()

    End Sub

    ''' <summary>
    ''' The click point is clamped so that a square of side ZoomSourceAreaSide centred on it fits
    ''' inside the chosen bitmap. AltPress selects the unthresholded bitmap. Example with side 100
    ''' and width 640: X=20 becomes 50, and X=620 becomes 590.
    ''' </summary>
    Private Sub IngrandisciPorzioneSchermo(ByVal X As Short, ByVal Y As Short)
        If Automorf1.FlagPresenzaDatiBilanciamentoBianco Then
            Dim MyMidWidth As Integer
            Dim MyMidHeight As Integer
            Dim HeightBitmapComplessiva As Integer
            Dim WidthBitmapComplessiva As Integer
            If Automorf1.AltPress Then
                WidthBitmapComplessiva = Automorf1.BitmapSenzaSoglia.Width
                HeightBitmapComplessiva = Automorf1.BitmapSenzaSoglia.Height
            Else
                WidthBitmapComplessiva = Automorf1.BitmapConSoglia.Width
                HeightBitmapComplessiva = Automorf1.BitmapConSoglia.Height
            End If
            MyMidWidth = CInt(Automorf1.ZoomSourceAreaSide / 2)
            If X - MyMidWidth < 0 Then X = CShort(MyMidWidth)
            If X + MyMidWidth > WidthBitmapComplessiva Then X = CShort(WidthBitmapComplessiva - MyMidWidth)
            MyMidHeight = CInt(Automorf1.ZoomSourceAreaSide / 2)
            If Y - MyMidHeight < 0 Then Y = CShort(MyMidHeight)
            If Y + MyMidHeight > HeightBitmapComplessiva Then Y = CShort(HeightBitmapComplessiva - MyMidHeight)
            ' PrivateX and PrivateY keep the clamped centre, not the raw click point.
            PrivateX = X
            PrivateY = Y
            ' A nonzero saved selection count is restored; otherwise the count becomes 0. Clearing
            ' the saved value afterwards means the restore happens once.
            If Automorf1.MemoriaNumeroSelezioniFormIngrandimento <> 0 Then
                Automorf1.NumeroSelezioniFormIngrandimento = Automorf1.MemoriaNumeroSelezioniFormIngrandimento
            Else
                Automorf1.NumeroSelezioniFormIngrandimento = 0
            End If
            Automorf1.MemoriaNumeroSelezioniFormIngrandimento = 0
            ' The current RGB ranges and fine-tuning values are copied into the Mem fields before
            ' the zoom bitmaps are built.
            Automorf1.MemRangeSelezionePositivaRed = Automorf1.RangeSelezionePositivaRed
            Automorf1.MemRangeSelezionePositivaGreen = Automorf1.RangeSelezionePositivaGreen
            Automorf1.MemRangeSelezionePositivaBlue = Automorf1.RangeSelezionePositivaBlue
            Automorf1.MemColorFineTuningAA = Automorf1.ColorFineTuningAA
            Automorf1.MemColorFineTuningBB = Automorf1.ColorFineTuningBB
            ManagementBitmapIngrandimento(Automorf1.AltPress)
            SettaBitmapIngrandimento()
            IngrandimentoBase.Visible = True
            IngrandimentoOn = True
            ButtonCloseWindow.Text = TextButtonClose
            ButtonOKWindow.Text = "OK"
            ' The buttons sit just below the zoom frame, centred at one third and two thirds of
            ' its width. Example with Left 10, Width 300 and button width 80: Close goes to 70 and
            ' OK goes to 170.
            ButtonCloseWindow.Top = CInt(IngrandimentoBase.Top + IngrandimentoBase.Height)
            ButtonOKWindow.Top = CInt(IngrandimentoBase.Top + IngrandimentoBase.Height)
            Dim MyWidth As Integer
            MyWidth = CInt(IngrandimentoBase.Width / 3)
            ButtonCloseWindow.Left = CInt(IngrandimentoBase.Left + MyWidth - (ButtonCloseWindow.Width / 2))
            ButtonOKWindow.Left = CInt(IngrandimentoBase.Left + (MyWidth * 2) - (ButtonOKWindow.Width / 2))
            ButtonCloseWindow.Visible = True
            ButtonOKWindow.Visible = True
            System.Threading.Thread.Sleep(100)
            System.Windows.Forms.Application.DoEvents()
        Else
            Dim Messaggio1 As String
            Dim Messaggio2 As String
            Messaggio1 = "WARNING: YOU MUST STILL DO THE WHITE BALANCE"
            Messaggio2 = "TIP: FIRST OF ALL TEST <Auto white> COMMAND"
            Automorf1.MsgFormMessage = Messaggio1 & vbLf & vbLf & Messaggio2
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
        End If
    End Sub

    ''' <summary>
    ''' For each channel the correction is 255 minus the channel's mean over an 11x11 patch centred
    ''' on the click. The source pixels are either the white reference image or the stored original
    ''' matrices.
    ''' </summary>
    Private Sub EseguiBilanciamentoManualeBianco(ByVal X As Short, ByVal Y As Short)
        Dim I As Integer, J As Integer
        Dim CorrezioneManualeBiancoRed As Integer
        Dim CorrezioneManualeBiancoGreen As Integer
        Dim CorrezioneManualeBiancoBlue As Integer
        Dim RGBSomma1 As Integer = 0
        Dim RGBSomma2 As Integer = 0
        Dim RGBSomma3 As Integer = 0
        Dim ConteggioPixelColoreBiancoMin5Max5 As Integer = 0
        Dim RGBSommaTotale As Integer
        Dim ColorPixel As System.Drawing.Color

        ' LABORATORIO 2
        Dim MatriceRedTemp(Automorf1.LarghezzaImmagineFormAutoCount - 1, Automorf1.AltezzaImmagineFormAutoCount - 1) As Byte
        Dim MatriceGreenTemp(Automorf1.LarghezzaImmagineFormAutoCount - 1, Automorf1.AltezzaImmagineFormAutoCount - 1) As Byte
        Dim MatriceBlueTemp(Automorf1.LarghezzaImmagineFormAutoCount - 1, Automorf1.AltezzaImmagineFormAutoCount - 1) As Byte

        ' When the flag is off, array assignment points the temporary names at Automorf1's
        ' original matrices, so those arrays are read directly rather than copied.
        If FlagClickOnWhiteImage Then
            ' ANALIZZARE IMMAGINEBIANCA.BMP

            Dim BitmapTemp As System.Drawing.Bitmap
            ' Every pixel is read with GetPixel into the temporary matrices, which are sized from
            ' the form image's dimensions. A reference file smaller than those dimensions makes
            ' GetPixel throw.
            BitmapTemp = New System.Drawing.Bitmap(IO.Path.GetFullPath(Automorf1.NomeFileImmagineBianca)) ' LABORATORIO 2 : CON BITMAP SENZA SOGLIA

            For I = 0 To Automorf1.LarghezzaImmagineFormAutoCount - 1
                For J = 0 To Automorf1.AltezzaImmagineFormAutoCount - 1
                    ColorPixel = BitmapTemp.GetPixel(I, J)
                    MatriceRedTemp(I, J) = ColorPixel.R
                    MatriceGreenTemp(I, J) = ColorPixel.G
                    MatriceBlueTemp(I, J) = ColorPixel.B
                Next J
            Next I
            BitmapTemp.Dispose()
        Else
            ' ANALIZZARE VECCHIA IMMAGINE GIA' CARICATA MA SENZA SOGLIA
            MatriceRedTemp = Automorf1.MatriceOriginaleRed
            MatriceGreenTemp = Automorf1.MatriceOriginaleGreen
            MatriceBlueTemp = Automorf1.MatriceOriginaleBlue
        End If
        ' The strict bounds keep the window X-5..X+5 and Y-5..Y+5 inside the matrices: on a width
        ' of 640, X must be 6 to 633. A click outside these bounds changes nothing except clearing
        ' FlagClickOnWhiteImage.
        If X > 5 And Y > 5 And X < Automorf1.LarghezzaImmagineFormAutoCount - 1 - 5 And Y < Automorf1.AltezzaImmagineFormAutoCount - 1 - 5 Then
            For I = X - 5 To X + 5
                For J = Y - 5 To Y + 5
                    ConteggioPixelColoreBiancoMin5Max5 = ConteggioPixelColoreBiancoMin5Max5 + 1
                    RGBSomma1 = RGBSomma1 + MatriceRedTemp(I, J)
                    RGBSomma2 = RGBSomma2 + MatriceGreenTemp(I, J)
                    RGBSomma3 = RGBSomma3 + MatriceBlueTemp(I, J)
                Next J
            Next I
            ' The loop always counts 121 pixels. Means of 240, 245 and 250 give corrections of 15,
            ' 10 and 5 and a total of 735. CInt rounds halves to even.
            CorrezioneManualeBiancoRed = 255 - CInt(RGBSomma1 / ConteggioPixelColoreBiancoMin5Max5)
            CorrezioneManualeBiancoGreen = 255 - CInt(RGBSomma2 / ConteggioPixelColoreBiancoMin5Max5)
            CorrezioneManualeBiancoBlue = 255 - CInt(RGBSomma3 / ConteggioPixelColoreBiancoMin5Max5)
            RGBSommaTotale = CInt(RGBSomma1 / ConteggioPixelColoreBiancoMin5Max5) + CInt(RGBSomma2 / ConteggioPixelColoreBiancoMin5Max5) + CInt(RGBSomma3 / ConteggioPixelColoreBiancoMin5Max5)
            ' A total below 450 averages under 150 per channel and is rejected. Exit Sub here also
            ' skips the final reset of FlagClickOnWhiteImage.
            If RGBSommaTotale < 450 Then
                ' ATTENZIONE: SELEZIONE NON BIANCA
                Beep()
                Automorf1.MsgFormMessage = "WARNING: YOU MUST SELECT A WHITE AREA!"
                Automorf1.ButtonsFormMessage = 1
                Automorf1.ApriFormMessage(1)
                Exit Sub

            End If

            Automorf1.FlagPresenzaDatiBilanciamentoBianco = True
            Call AggiornaLabelFrameBianco()

            ' If the image-data file exists, it is loaded first. The three corrections then
            ' replace the loaded values before SaveImageData(1) and UpdateImageDataWinimage(1)
            ' run.
            If Automorf1.FileExists(Automorf1.NomeFileImageData) Then
                ' LEGGI IMAGEDATA E SE OK: SCRIVI IMAGEDATA

                Automorf1.LoadImageData(1)
                SetColorFlags()
                Automorf1.CorrezioneBiancoRed = CorrezioneManualeBiancoRed
                Automorf1.CorrezioneBiancoGreen = CorrezioneManualeBiancoGreen
                Automorf1.CorrezioneBiancoBlue = CorrezioneManualeBiancoBlue
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)
            Else
                ' METTI IN MEMORIA LE SOGLIE DI BIANCO TROVATE
                Automorf1.CorrezioneBiancoRed = CorrezioneManualeBiancoRed
                Automorf1.CorrezioneBiancoGreen = CorrezioneManualeBiancoGreen
                Automorf1.CorrezioneBiancoBlue = CorrezioneManualeBiancoBlue
            End If
            Automorf1.ColorAttivo = 1
            ConteggiaAreeTrovate(255)
            Button12.Enabled = True
            Button9.Enabled = False
            Automorf1.FlagPresenzaDatiBilanciamentoBianco = True

            Call AggiornaLabelFrameBianco()

            ' When the balance was started from an image, that mode is ended. The image file names
            ' and BMP are read again, the original matrices are stored, and the controls come back
            ' with the threshold off before the form is unfrozen.
            If FlagBilanciamentoBiancoDaImmagineInCorso Then
                FlagBilanciamentoBiancoDaImmagineInCorso = False

                OttieniNomiFileContatoreAutomaticoAutocount()
                Automorf1.ReadBMPFormAutoCount()
                Automorf1.SalvaInMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
                VisualizzaControlli()
                ConteggiaAreeTrovate(255) ' SOGLIA SPENTA
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ScongelaFormAutocount()
            End If
        End If
        FlagClickOnWhiteImage = False
    End Sub

    ''' <summary>
    ''' The 11x11 patch mean from the original matrices becomes a new colour-mask entry. The counter
    ''' is incremented before it is used as the index, so the first entry goes to slot 1. The data
    ''' is saved and recounted, then the user confirms. RidimensionaSogliaColore sizes the arrays to
    ''' indices 0 to 100.
    ''' </summary>
    Private Sub SelezioneSogliaColori(ByVal X As Short, ByVal Y As Short)
        Dim Messaggio1 As String
        Dim Messaggio2 As String

        Dim I As Integer, J As Integer
        Dim RGBSomma1 As Integer = 0
        Dim RGBSomma2 As Integer = 0
        Dim RGBSomma3 As Integer = 0
        Dim ConteggioPixelcolorNeroMin5Max5 As Integer = 0

        If Automorf1.FlagPresenzaDatiBilanciamentoBianco Then

            If X > 5 And Y > 5 And X < Automorf1.LarghezzaImmagineFormAutoCount - 1 - 5 And Y < Automorf1.AltezzaImmagineFormAutoCount - 1 - 5 Then
                For I = X - 5 To X + 5
                    For J = Y - 5 To Y + 5
                        ConteggioPixelcolorNeroMin5Max5 = ConteggioPixelcolorNeroMin5Max5 + 1
                        RGBSomma1 = RGBSomma1 + Automorf1.MatriceOriginaleRed(I, J)
                        RGBSomma2 = RGBSomma2 + Automorf1.MatriceOriginaleGreen(I, J)
                        RGBSomma3 = RGBSomma3 + Automorf1.MatriceOriginaleBlue(I, J)
                    Next J
                Next I
                ' The bounds check above guards against index errors only in the pixel matrices.
                ' Nothing here limits ContaSelezioniColori against the colour arrays' upper bound.
                Automorf1.ContaSelezioniColori = Automorf1.ContaSelezioniColori + 1
                Automorf1.RedColoreSelezionato(Automorf1.ContaSelezioniColori) = CInt(RGBSomma1 / ConteggioPixelcolorNeroMin5Max5)
                Automorf1.GreenColoreSelezionato(Automorf1.ContaSelezioniColori) = CInt(RGBSomma2 / ConteggioPixelcolorNeroMin5Max5)
                Automorf1.BlueColoreSelezionato(Automorf1.ContaSelezioniColori) = CInt(RGBSomma3 / ConteggioPixelcolorNeroMin5Max5)

                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)
                Automorf1.ColorAttivo = 1
                ConteggiaAreeTrovate(0)
                Automorf1.MsgFormMessage = "MASK SELECTION No. " & Trim(Str(Automorf1.ContaSelezioniColori)) & ": OK (red = " & Trim(Str(Automorf1.RedColoreSelezionato(Automorf1.ContaSelezioniColori))) & "; green = " & Trim(Str(Automorf1.GreenColoreSelezionato(Automorf1.ContaSelezioniColori))) & "; blue = " & Trim(Str(Automorf1.BlueColoreSelezionato(Automorf1.ContaSelezioniColori))) & ") ?"
                Automorf1.ButtonsFormMessage = 11
                Automorf1.ApriFormMessage(1)
                ' Response 2 undoes the selection only by decrementing the counter. The averages
                ' stay in their slot until the next selection overwrites it. The data is then
                ' saved and recounted again.
                If Automorf1.ResponseFormMessage = 2 Then ' LABORATORIO 1 11/05/2014

                    Automorf1.ContaSelezioniColori = Automorf1.ContaSelezioniColori - 1
                    Automorf1.SaveImageData(1)
                    Automorf1.UpdateImageDataWinimage(1)
                    Automorf1.ColorAttivo = 1
                    ConteggiaAreeTrovate(0)
                End If

            End If
        Else
            Messaggio1 = "WARNING: YOU MUST STILL DO THE WHITE BALANCE"
            Messaggio2 = "TIP: FIRST OF ALL TEST <Auto white> COMMAND"
            Automorf1.MsgFormMessage = Messaggio1 & vbLf & vbLf & Messaggio2
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
        End If
    End Sub

    ''' <summary>
    ''' The vertical scrollbar returns to ValoreMinimoVScroll rather than 0, while the picture
    ''' itself goes back to the origin.
    ''' </summary>
    Public Sub InizializzaPosizioneImmagineFormAutoCount()
        HScroll1.Value = 0
        VScroll1.Value = ValoreMinimoVScroll
        ImmagineFormAutoCount.Left = 0
        ImmagineFormAutoCount.Top = 0
    End Sub

    ''' <summary>
    ''' The threshold can be switched on only when the image-data file exists. ColorAttivo 0 is
    ''' paired with ConteggiaAreeTrovate(0), and SogliaOff mirrors this with 255.
    ''' </summary>
    Private Sub SogliaOn()
        If Not Automorf1.FileExists(Automorf1.NomeFileImageData) Then
            Automorf1.MsgFormMessage = "WARNING: YOU HAVE TO SET COLOR MASK"
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
            Exit Sub
        End If
        FlagSogliaAttiva = True
        Automorf1.ColorAttivo = 0

        ConteggiaAreeTrovate(0)
        ImmagineFormAutoCount.Focus()
    End Sub

    Private Sub SogliaOff()
        FlagSogliaAttiva = False
        Automorf1.ColorAttivo = 255
        ConteggiaAreeTrovate(255)
        ImmagineFormAutoCount.Focus()
    End Sub

    ''' <summary>
    ''' ReDim without Preserve discards the old contents. All nine arrays come back zeroed with 101
    ''' elements, indices 0 to 100, and the selection counter is reset to 0.
    ''' </summary>
    Private Sub RidimensionaSogliaColore()
        Automorf1.ContaSelezioniColori = 0
        ReDim Automorf1.RedColoreSelezionato(100)
        ReDim Automorf1.GreenColoreSelezionato(100)
        ReDim Automorf1.BlueColoreSelezionato(100)

        ReDim Automorf1.RedColoreSelezionatoOld(100)
        ReDim Automorf1.GreenColoreSelezionatoOld(100)
        ReDim Automorf1.BlueColoreSelezionatoOld(100)

        ReDim Automorf1.RedColoreSelezionatoNew(100)
        ReDim Automorf1.GreenColoreSelezionatoNew(100)
        ReDim Automorf1.BlueColoreSelezionatoNew(100)

    End Sub
    ''' <summary>
    ''' The page label reads, for example, "3 / 12". Str puts a leading space before positive
    ''' numbers, and Trim removes it.
    ''' </summary>
    Public Sub AggiornaLabelNumeroPagina()
        Dim LabelTemp As String
        LabelTemp = Trim(Str(Automorf1.NumeroPaginaAttiva))
        _Label1_1.Text = LabelTemp & " / " & Trim(Str(Automorf1.ContaVideateMisurate))

    End Sub


    ''' <summary>
    ''' The current delay is shown in whole seconds: Int truncates 2500 ms to 2. Input from 1 to 20
    ''' becomes milliseconds, so 3 gives 3000. A value out of range beeps, and an empty or cancelled
    ''' input keeps the old value. SalvaSetup runs in every case.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim Prompt, Title, MyInput As String
        Dim MyTempSecondi As Integer

        MyTempSecondi = CInt(Int(Automorf1.Millisecondi / 1000))
        Prompt = "N° di secondi di attesa fra le elaborazioni"
        Title = Trim(Str(MyTempSecondi))
        Me.Visible = False
        MyInput = InputBox(Prompt, "", Title)
        Automorf1.At = MyInput
        If Automorf1.At = "" Then
        Else
            If Automorf1.MyVal(Automorf1.At) < 1 Or Automorf1.MyVal(Automorf1.At) > 20 Then
                Beep()
            Else
                Automorf1.Millisecondi = CInt(Automorf1.MyVal(MyInput) * 1000)
            End If
        End If
        Me.Visible = True
        Automorf1.SalvaSetup()
    End Sub

    ''' <summary>
    ''' Accepts 1 to 254 and sets both the initial threshold and the active threshold to that value.
    ''' A value out of range beeps and changes nothing.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim Prompt, Title, MyInput As String

        Prompt = "Soglia attiva e soglia iniziale nell'elaborazione automatica delle soglie/colore"
        Title = Trim(Str(Automorf1.SogliaAttivaIniziale))
        Me.Visible = False
        MyInput = InputBox(Prompt, "", Title)
        Automorf1.At = MyInput
        If Automorf1.At = "" Then
        Else
            If Automorf1.MyVal(Automorf1.At) < 1 Or Automorf1.MyVal(Automorf1.At) > 254 Then
                Beep()
            Else
                Automorf1.SogliaAttivaIniziale = CShort(Automorf1.MyVal(MyInput))
                Automorf1.SogliaAttiva = Automorf1.SogliaAttivaIniziale
            End If
        End If
        Me.Visible = True
        Automorf1.SalvaSetup()
    End Sub
    ''' <summary>
    ''' Accepts 1 to 100. A value out of range is ignored without a beep, and the setup is saved
    ''' either way.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Dim Prompt, Title, MyInput As String

        Prompt = "N° di loop incrementali del conteggio automatico"
        Title = Trim(Str(Automorf1.NumeroLoopConteggioAutomatico))
        Me.Visible = False
        MyInput = InputBox(Prompt, "", Title)
        Automorf1.At = MyInput
        If Automorf1.At = "" Then
        Else
            If Automorf1.MyVal(Automorf1.At) < 1 Or Automorf1.MyVal(Automorf1.At) > 100 Then
            Else
                Automorf1.NumeroLoopConteggioAutomatico = CInt(Automorf1.MyVal(MyInput))
            End If
        End If
        Me.Visible = True
        Automorf1.SalvaSetup()
    End Sub

    ''' <summary>
    ''' Same rule as the loop count: 1 to 100 is stored, anything else is silently ignored, and the
    ''' setup is saved either way.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim Prompt, Title, MyInput As String

        Prompt = "N° di GL fra un loop e il loop successivo"
        Title = Trim(Str(Automorf1.NumeroGLLooopConteggioAutomatico))
        Me.Visible = False
        MyInput = InputBox(Prompt, "", Title)
        Automorf1.At = MyInput
        If Automorf1.At = "" Then
        Else
            If Automorf1.MyVal(Automorf1.At) < 1 Or Automorf1.MyVal(Automorf1.At) > 100 Then
            Else
                Automorf1.NumeroGLLooopConteggioAutomatico = CInt(Automorf1.MyVal(MyInput))
            End If
        End If
        Me.Visible = True
        Automorf1.SalvaSetup()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemColorMaskAutoCount.Click

        ' Change range of a color mask
        ChangeColorMaskRange()
    End Sub

    ''' <summary>
    ''' UscitaFormAutocount receives 1 for a normal image and 2 when FlagTestImageFile is set.
    ''' </summary>
    Private Sub MenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If Not Automorf1.FlagTestImageFile Then
            UscitaFormAutocount(1)
        Else
            UscitaFormAutocount(2) ' TUTTE PAGINE VIDEATE
        End If
    End Sub

End Class
