' Displays the working image on the form, scrolls it, and turns a click on it into either a
' white-balance correction or a color-mask selection, both kept in Automorf1's shared state.
' DisplayImmagineFormStabilo has two modes: 0 switches to the ColorAttivo 0 view, and 1 reloads
' the image data and passes the current bitmap to OperazioniFinaliStabilo. The scroll bars move
' the picture box only when a scroll ends, and any scroll first closes the zoom window if it is
' open. Both click handlers average an 11x11 pixel window around the click, then save the result
' through SaveImageData and UpdateImageDataWinimage. The remaining methods reset shared arrays and
' refresh the labels.
Option Strict Off
Option Explicit On
Partial Public Class FormStabilo
	Inherits System.Windows.Forms.Form

	'FORM FLAGS

	'FORM VARIABLES

	'LOCAL VARIABLES
	
	Sub DisplayImmagineFormStabilo(ByVal TipoDisplayLoc As Byte)

        HScroll1.Value = 0

		' The scroll ranges are rebuilt from the main image size on every display, after the
		' horizontal bar has been put back to 0.
		InizializzaScrollImmagine(Automorf1.LarghezzaImmaginePrincipale, Automorf1.AltezzaImmaginePrincipale)
		Call System.Windows.Forms.Application.DoEvents()
		
		' Only 0 and 1 are handled. Any other value resets the scroll bars and does nothing else.
		Select Case TipoDisplayLoc
			Case 0

                ' ToggleDisplayFormStabilo records the last mode shown: 1 after mode 0 and 0 after
                ' mode 1.
                ToggleDisplayFormStabilo = 1

                ' ColorAttivo 0 is paired with ConteggiaAreeTrovate(0), the same pairing SogliaOn
                ' uses. SogliaOff uses ColorAttivo 1 with 255.
                Automorf1.ColorAttivo = 0
                ConteggiaAreeTrovate(0)
                ImmagineFormStabilo.Visible = True
                System.Windows.Forms.Application.DoEvents()
			Case 1

				' When FlagStretchImage is False the image keeps its native size, and the scroll
				' bars move it around. When it is True the image is stretched to the box.
				If FlagStretchImage = False Then
					ImmagineFormStabilo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
				Else
					ImmagineFormStabilo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
				End If

                ToggleDisplayFormStabilo = 0

				Dim Bitmap1 As System.Drawing.Bitmap
				' The bitmap is taken from the picture box before LoadImageData and SetAOIFlags
				' run, and it is then handed to OperazioniFinaliStabilo.
				Bitmap1 = ImmagineFormStabilo.Image
				
				Automorf1.LoadImageData(0)
				SetAOIFlags()
				OperazioniFinaliStabilo(0, Bitmap1)

				
                System.Windows.Forms.Application.DoEvents()
		End Select
		
	End Sub
	
	''' <summary>
	''' Loads the file by its full path. It resizes the bitmap only when FlagAnalysisType is 1 and
	''' PercentageResize is not 100, and returns the bitmap to the caller. The wait cursor shows
	''' while the load runs.
	''' </summary>
	Function CaricaBitmapImmagineFormStabilo(ByVal NomeFileLoc As String) As System.Drawing.Bitmap

        ' permetteva il caricamento e il ridimensionamento
        ' della bitmap nella form 
		
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim BitmapLoc As New System.Drawing.Bitmap(IO.Path.GetFullPath(NomeFileLoc))

		If Automorf1.FlagAnalysisType = 1 Then
            If Automorf1.PercentageResize <> 100 Then
                ' BitmapLoc is replaced by the bitmap that RidimensionaBitmap returns.
                BitmapLoc = Automorf1.RidimensionaBitmap(BitmapLoc, Automorf1.PercentageResize)
            End If
        End If

        Dim WidthLoc As Integer = BitmapLoc.Width
        Dim HeightLoc As Integer = BitmapLoc.Width

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		CaricaBitmapImmagineFormStabilo = BitmapLoc
	End Function
	
	''' <summary>
	''' Clears the nucleus marker counter, then redraws in mode 1 so the display is rebuilt.
	''' </summary>
	Sub AzzeraContatoreMarkerNuclei()
		ContatoreMarkerNuclei = 0
		DisplayImmagineFormStabilo(1)
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
    ''' <summary>
    ''' The scroll ranges depend on the form size, so they are recomputed on every resize.
    ''' </summary>
    Private Sub FormStabilo_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		InizializzaScrollImmagine(Automorf1.LarghezzaImmaginePrincipale, Automorf1.AltezzaImmaginePrincipale)
	End Sub

    ''' <summary>
    ''' Intermediate drag events only close the zoom window. The image moves only on EndScroll,
    ''' which avoids moving it at every step of a drag.
    ''' </summary>
    Private Sub VScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        If IngrandimentoOn = True Then

            ChiudiFinestraIngrandimento()
        End If
        Select Case e.Type
            Case ScrollEventType.EndScroll
                VScroll1_MyChange(e.NewValue)
        End Select
    End Sub

    ' the scroll bar can be moved a lot of way
	Private Sub VScroll1_MyChange(ByVal newScrollValue As Integer)
        ' The picture box is moved up by the scroll value. For example, a value of 120 puts its
        ' top at -120, so row 120 sits at the top of the view. The bar's own Value is used here,
        ' not the parameter.
        ImmagineFormStabilo.Top = VScroll1.Value * -1
		System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub HScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll

        If IngrandimentoOn = True Then

            ChiudiFinestraIngrandimento()
        End If

        Select Case e.Type
            Case ScrollEventType.EndScroll
                HScroll1_MyChange(e.NewValue)
        End Select
        ' Unlike the vertical handler, this one yields to the message loop after every scroll
        ' event.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ' the scroll bar can be moved a lot of way
	Private Sub HScroll1_MyChange(ByVal newScrollValue As Integer)
        ' Mirrors the vertical case. For example, a value of 80 sets Left to -80.
        ImmagineFormStabilo.Left = HScroll1.Value * -1
		
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Computes a per-channel white correction as 255 minus the mean of the 11x11 window around the
	''' click. The pixels come from the white image file when FlagClickOnWhiteImage is set, and
	''' otherwise from Automorf1's original matrices.
	''' </summary>
	Private Sub BilanciamentoManualeBianco(ByVal X As Short, ByVal Y As Short)
		
		Dim XCoord As Integer
		Dim YCoord As Integer
		
		Dim ContaRedTotal As Integer = 0
		Dim ContaGreenTotal As Integer = 0
        Dim ContaBlueTotal As Integer = 0

		Dim ContaPunti As Integer = 0
		
		Dim ColorLoc As System.Drawing.Color
		
		Dim MatriceRedFinestra(,) As Byte
		' These arrays use the FormAutoCount size. In the Else branch they are replaced by
		' references to Automorf1's matrices, so no copy is made.
		ReDim MatriceRedFinestra(Automorf1.LarghezzaImmagineFormAutoCount - 1, Automorf1.AltezzaImmagineFormAutoCount - 1)
		Dim MatriceGreenFinestra(,) As Byte
		ReDim MatriceGreenFinestra(Automorf1.LarghezzaImmagineFormAutoCount - 1, Automorf1.AltezzaImmagineFormAutoCount - 1)
		Dim MatriceBlueFinestra(,) As Byte
		ReDim MatriceBlueFinestra(Automorf1.LarghezzaImmagineFormAutoCount - 1, Automorf1.AltezzaImmagineFormAutoCount - 1)
		
		Dim RedLoc As Integer
		Dim GreenLoc As Integer
		Dim BlueLoc As Integer
		
		Dim FormAttendereLoc As New FormAttendereNew
		Automorf1.TipoFormAttendere = 2
        FormAttendereLoc.Show()
        System.Windows.Forms.Application.DoEvents()
		If FlagClickOnWhiteImage = True Then
			Dim Bitmap1 As System.Drawing.Bitmap
			Bitmap1 = New System.Drawing.Bitmap(IO.Path.GetFullPath(Automorf1.NomeFileImmagineBianca))
            ' GetPixel is called for every pixel, so the white image must be at least as large as
            ' the FormAutoCount dimensions.
            For XCoord = 0 To Automorf1.LarghezzaImmagineFormAutoCount - 1
                For YCoord = 0 To Automorf1.AltezzaImmagineFormAutoCount - 1

                    ColorLoc = Bitmap1.GetPixel(XCoord, YCoord)

                    MatriceRedFinestra(XCoord, YCoord) = ColorLoc.R
                    MatriceGreenFinestra(XCoord, YCoord) = ColorLoc.G
                    MatriceBlueFinestra(XCoord, YCoord) = ColorLoc.B

                Next
            Next
            Bitmap1.Dispose()
        Else
            MatriceRedFinestra = Automorf1.MatriceOriginaleRed
            MatriceGreenFinestra = Automorf1.MatriceOriginaleGreen
            MatriceBlueFinestra = Automorf1.MatriceOriginaleBlue
        End If
		
        ' The bounds keep the window X-5..X+5 inside the image. For example, with a width of 640,
        ' X must be between 6 and 633, so the window reaches at most column 638. A click outside
        ' these bounds changes nothing, but the wait form is still closed.
        If X > 5 And Y > 5 And X < Automorf1.LarghezzaImmagineFormAutoCount - 1 - 5 And Y < Automorf1.AltezzaImmagineFormAutoCount - 1 - 5 Then
            For XCoord = X - 5 To X + 5
                For YCoord = Y - 5 To Y + 5
                    ' The count always reaches 121 (11 times 11), so the division below can never
                    ' be by zero.
                    ContaPunti = ContaPunti + 1
                    ContaRedTotal = ContaRedTotal + MatriceRedFinestra(XCoord, YCoord)
                    ContaGreenTotal = ContaGreenTotal + MatriceGreenFinestra(XCoord, YCoord)
                    ContaBlueTotal = ContaBlueTotal + MatriceBlueFinestra(XCoord, YCoord)
                Next
            Next

            ' Example: a red sum of 27830 gives a mean of 230, and so a correction of 25. CInt
            ' rounds to the nearest value, with halves going to even.
            RedLoc = 255 - CInt(ContaRedTotal / ContaPunti)
            GreenLoc = 255 - CInt(ContaGreenTotal / ContaPunti)
            BlueLoc = 255 - CInt(ContaBlueTotal / ContaPunti)

            Automorf1.FlagPresenzaDatiBilanciamentoBianco = True


            ' When the image data file exists, its data is loaded first so that only the three
            ' corrections are overwritten before it is saved. Otherwise the corrections are kept
            ' only in Automorf1.
            If Automorf1.FileExists(Automorf1.NomeFileImageData) = True Then

                Automorf1.LoadImageData(1)
                SetColorFlags()
                Automorf1.CorrezioneBiancoRed = RedLoc
                Automorf1.CorrezioneBiancoGreen = GreenLoc
                Automorf1.CorrezioneBiancoBlue = BlueLoc
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)
            Else
                Automorf1.CorrezioneBiancoRed = RedLoc
                Automorf1.CorrezioneBiancoGreen = GreenLoc
                Automorf1.CorrezioneBiancoBlue = BlueLoc
            End If

            Automorf1.ColorAttivo = 1


            ConteggiaAreeTrovate(255)
            Button12.Enabled = True
            Button9.Enabled = False
            Automorf1.FlagPresenzaDatiBilanciamentoBianco = True


            ' The wait form is hidden before the message opens.
            FormAttendereLoc.Visible = False
            System.Windows.Forms.Application.DoEvents()

            Automorf1.MsgFormMessage = "WHITE BALANCE ON"
            Automorf1.ButtonsFormMessage = 31
            Automorf1.ApriFormMessage(1)


            ' If the function is called by BilanciamentoAuto
            ' FlagBilanciamentoBiancoInCorso is true
            If FlagBilanciamentoBiancoInCorso = True Then

                ' The flag is cleared before the reload, so this block runs only once for each
                ' automatic balance request.
                FlagBilanciamentoBiancoInCorso = False

                OttieniNomiFileContatoreAutomaticoStabilo()
                Automorf1.ReadBMPFormStabilo()
                ' SalvaInMemoriaMatriciOriginali runs only after ReadBMPFormStabilo, using the
                ' FormAutoCount dimensions.
                Automorf1.SalvaInMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
                VisualizzaControlli()
                ConteggiaAreeTrovate(255)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            End If
        End If

        ' This flag is reset on every call, whether or not the click fell inside the bounds.
        FlagClickOnWhiteImage = False
		FormAttendereLoc.Close()
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Adds a mask color as the mean of the 11x11 window from the original matrices. This requires
	''' white-balance data to be present, and it uses the same edge bounds as the white balance.
	''' </summary>
	Private Sub SelezioneSogliaColori(ByVal X As Short, ByVal Y As Short)
		
		Dim NomeVariabileLoc As String
		Dim ValoreVariabileLoc As String
		
		Dim XCoord As Integer
		Dim YCoord As Integer
		
		Dim ContaRedTotal As Integer = 0
		Dim ContaGreenTotal As Integer = 0
        Dim ContaBlueTotal As Integer = 0

        Dim ContaPunti As Integer = 0
		
        '* 11/07/2005 * Gestione bilanciamento bianco / caricamento immagine
        If Automorf1.FlagPresenzaDatiBilanciamentoBianco = True Then
            If X > 5 And Y > 5 And X < Automorf1.LarghezzaImmagineFormAutoCount - 1 - 5 And Y < Automorf1.AltezzaImmagineFormAutoCount - 1 - 5 Then
                For XCoord = X - 5 To X + 5
                    For YCoord = Y - 5 To Y + 5
                        ContaPunti = ContaPunti + 1
                        ContaRedTotal = ContaRedTotal + Automorf1.MatriceOriginaleRed(XCoord, YCoord)
                        ContaGreenTotal = ContaGreenTotal + Automorf1.MatriceOriginaleGreen(XCoord, YCoord)
                        ContaBlueTotal = ContaBlueTotal + Automorf1.MatriceOriginaleBlue(XCoord, YCoord)
                    Next
                Next

                ' The count is incremented before storing, so the first selection goes at index 1
                ' and index 0 is never written here. RidimensionaSogliaColore sizes these arrays
                ' to indices 0..100.
                Automorf1.ContaSelezioniColori = Automorf1.ContaSelezioniColori + 1

                Automorf1.RedColoreSelezionato(Automorf1.ContaSelezioniColori) = CInt(ContaRedTotal / ContaPunti)
                Automorf1.GreenColoreSelezionato(Automorf1.ContaSelezioniColori) = CInt(ContaGreenTotal / ContaPunti)
                Automorf1.BlueColoreSelezionato(Automorf1.ContaSelezioniColori) = CInt(ContaBlueTotal / ContaPunti)

                Automorf1.SaveImageData(1)

                Automorf1.UpdateImageDataWinimage(1)

                Automorf1.ColorAttivo = 1

                ConteggiaAreeTrovate(0)


                ' This shows the averaged values and asks the user to confirm them.
                Automorf1.MsgFormMessage = "MASK SELECTION No. " & Trim(Str(Automorf1.ContaSelezioniColori)) & ": OK (red = " & Trim(Str(Automorf1.RedColoreSelezionato(Automorf1.ContaSelezioniColori))) & "; green = " & Trim(Str(Automorf1.GreenColoreSelezionato(Automorf1.ContaSelezioniColori))) & "; blue = " & Trim(Str(Automorf1.BlueColoreSelezionato(Automorf1.ContaSelezioniColori))) & ") ?"
                Automorf1.ButtonsFormMessage = 11
                Automorf1.ApriFormMessage(1)

                ' carica la risposta
                If Automorf1.ResponseFormMessage = 2 Then

                    '*** Azzeramento parziale selezioni
                    Automorf1.ContaSelezioniColori = Automorf1.ContaSelezioniColori - 1

                    ' The rejected values stay in their slot but fall outside the count. The data
                    ' is saved again so the stored count matches.
                    Automorf1.SaveImageData(1)

                    Automorf1.UpdateImageDataWinimage(1)

                    Automorf1.ColorAttivo = 1

                    ConteggiaAreeTrovate(0)
                End If
            Else

            End If

        Else
            ' Without white-balance data no selection is recorded, and only this warning is shown.
            NomeVariabileLoc = "WARNING: YOU MUST STILL DO THE WHITE BALANCE"
            ValoreVariabileLoc = "TIP: FIRST OF ALL TEST COMMAND <Auto>"
            Automorf1.MsgFormMessage = NomeVariabileLoc & vbLf & vbLf & ValoreVariabileLoc
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)

        End If
	End Sub

	Sub InizializzaPosizioneImmagineFormStabilo()

		HScroll1.Value = 0
        ' The vertical bar returns to ValoreMinimoVScroll rather than 0, while the image itself
        ' goes back to the origin.
        VScroll1.Value = ValoreMinimoVScroll
		ImmagineFormStabilo.Left = 0
		ImmagineFormStabilo.Top = 0

	End Sub
	
	''' <summary>
	''' Label2 shows the number of measured lymphocytes in the active view. Label5 shows the mean
	''' area, which is the total area divided by that count. For example, a total of 1500 over 12
	''' gives 125, followed by the micron and power characters. The form title is always reset to
	''' TitoloProgrammaBase.
	''' </summary>
	Public Sub AggiornaTitoloFormStabilo()
        Dim AIConNumero As String

        Dim AIConNumeroPOLAR As String

        Dim AreaCelluleConNumero As String

        Dim AIDbl As Double

        Dim AIFlt As Single

        If Automorf1.NumeroLinfocitiMisuratiVideataAttiva = 0 Then
            Label2.Text = "0"
            Label5.Text = ""
        End If

        If Automorf1.NumeroLinfocitiMisuratiVideataAttiva <> 0 Then

            Label2.Text = Trim(Str(Automorf1.NumeroLinfocitiMisuratiVideataAttiva))

            If Automorf1.AreaLinfocitariaTotaleVideataAttiva <> 0 Then

                ' This division is reached only when the count is not 0, because of the check
                ' above.
                AIDbl = Automorf1.AreaLinfocitariaTotaleVideataAttiva / Automorf1.NumeroLinfocitiMisuratiVideataAttiva

                AIFlt = CSng(AIDbl)

                AIConNumero = Automorf1.ArrotondaADueCifre(Trim(Str(AIFlt)))

                Label5.Text = (AIConNumero + " " & Automorf1.MicronChar + Automorf1.PotenzaChar)
            Else
                Label5.Text = ""
            End If
        End If

        Text = TitoloProgrammaBase

    End Sub

	''' <summary>
	''' This is refused with a beep while an AOI selection is in progress, and refused with a
	''' warning when there is no image data file.
	''' </summary>
	Private Sub SogliaOn()
		
		If VerificaFlagSelezioneAOIInCorso() = True Then
			Beep()
			Exit Sub
		End If
		
        If Automorf1.FileExists(Automorf1.NomeFileImageData) = False Then
            Automorf1.MsgFormMessage = "WARNING: YOU HAVE TO SET COLOR MASK"
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
            Exit Sub
        End If

		Automorf1.ColorAttivo = 0
		
		ConteggiaAreeTrovate(0)
        FlagSogliaAttiva = True
        ' Focus goes back to the picture box after the threshold is toggled.
        ImmagineFormStabilo.Focus()

	End Sub
	
	''' <summary>
	''' This mirrors SogliaOn but has no beep and no file check. It returns silently during an AOI
	''' selection.
	''' </summary>
	Private Sub SogliaOff()
		
		If VerificaFlagSelezioneAOIInCorso() = True Then
			Exit Sub
		End If
		
		Automorf1.ColorAttivo = 1
		
		ConteggiaAreeTrovate(255)
        FlagSogliaAttiva = False
        ImmagineFormStabilo.Focus()

    End Sub
	
	''' <summary>
	''' Clears the rectangle count and reallocates every per-rectangle array without Preserve. Each
	''' array gets indices 0..NumeroMassimoRettangoli, and all earlier values are lost.
	''' </summary>
	Private Sub SvuotaRidimensionaRettangoli()

        Automorf1.NumeroRettangoliMisuratiGlob = 0


        ReDim Automorf1.ArrayNumeroLinfocitiRettangoloGlob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayCentroideXGlob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayCentroideYGlob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayX1Glob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayY1Glob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayX2Glob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.ArrayY2Glob(Automorf1.NumeroMassimoRettangoli)
        ReDim Automorf1.TotalAreaGlob(Automorf1.NumeroMassimoRettangoli)

    End Sub
	
	''' <summary>
	''' Resets the selection count and reallocates the current, Old and New channel arrays to
	''' indices 0..100. All earlier selections are discarded.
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
	
	Sub AggiornaLabelNumeroPagina()
		
		Dim NumeroPaginaAttivaLoc As String
		NumeroPaginaAttivaLoc = Trim(Str(Automorf1.NumeroPaginaAttiva))
		' The label shows the active page over the number of measured views, for example "2 / 5".
		_Label1_1.Text = NumeroPaginaAttivaLoc & " / " & Trim(Str(Automorf1.ContaVideateMisurate))
		
	End Sub

End Class
