' Handles colour-threshold tuning and the magnifier window of the form. The colour routines
' collect new values through a dialog or input box, store them in shared fields, re-run SogliaOn
' and, if the magnifier is open, rebuild its bitmaps. A mouse click on the main image either
' offers to delete a measured rectangle (left) or opens the magnifier around the click (right).
' Inside the magnifier, a left drag builds RettangoloSelezionato and a right click closes it.
' IngrandisciPorzioneSchermo must set PrivateX/PrivateY before ManagementBitmapIngrandimento
' copies pixels, and every mouse handler shown returns at once while DisabilitaMouseUpAndMove is
' set.
Option Compare Text

Imports System.Threading.Thread

Partial Public Class FormStabilo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the five colour settings before the dialog runs, so thresholding and the magnifier
    ''' rebuild happen only when the dialog changed at least one of them. If the dialog is cancelled
    ''' or left unchanged, only the labels are refreshed.
    ''' </summary>
    Private Sub ChangeColorMaskRange()

        Dim CopiaRangePositivaOldR As Integer
        Dim CopiaRangePositivaOldG As Integer
        Dim CopiaRangePositivaOldB As Integer
        Dim CopiaOldColorFineTuningAA As UShort
        Dim CopiaOldColorFineTuningBB As Short

        CopiaRangePositivaOldR = RangeSelezionePositivaRed
        CopiaRangePositivaOldG = RangeSelezionePositivaGreen
        CopiaRangePositivaOldB = RangeSelezionePositivaBlue
        CopiaOldColorFineTuningAA = ColorFineTuningAA
        CopiaOldColorFineTuningBB = ColorFineTuningBB

        ' Stores the current analysis type in a shared field before the dialog is shown.
        TipoSceltaModificaColori = CByte(FlagAnalysisType)

        Dim FormSceltaModificaColori As New FormSceltaModificaColori

        FormSceltaModificaColori.ShowDialog()

        AggiornaLabelColori()

        Application.DoEvents()

        ' Any single difference is enough: for example, if only the positive red range goes from
        ' 30 to 35, the first test is true and the image is re-thresholded.
        If CopiaRangePositivaOldR <> RangeSelezionePositivaRed Or
        CopiaRangePositivaOldG <> RangeSelezionePositivaGreen Or
        CopiaRangePositivaOldB <> RangeSelezionePositivaBlue Or
        CopiaOldColorFineTuningAA <> ColorFineTuningAA Or
        CopiaOldColorFineTuningBB <> ColorFineTuningBB Then

            SogliaOn()

            ' The magnified copies are taken from BitmapConSoglia, so they are rebuilt after
            ' SogliaOn to show the new threshold.
            If IngrandimentoOn Then
                ManagementBitmapIngrandimento()

                SettaBitmapIngrandimento()

                IngrandimentoBase.Visible = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' Talks to MyInputBox only through the shared fields MIBLabel, MIBDefValue and MIBOutputValue.
    ''' An empty result counts as cancel. Val turns non-numeric text into 0, so "abc" fails the 1-40
    ''' check, beeps and leaves the setting unchanged.
    ''' </summary>
    Private Sub ChangeColorFineTuningA()

        Dim NewColorFineTuning As String

        MIBLabel = "Color fine tuning A (range 1-40; default = 8)"
        MIBDefValue = Trim(Str(ColorFineTuningAA))

        Dim ObjMyInputBox As New MyInputBox
        ObjMyInputBox.ShowDialog()

        NewColorFineTuning = MIBOutputValue

        If NewColorFineTuning = "" Then

            Exit Sub

        Else

            If Val(NewColorFineTuning) < 1 Or Val(NewColorFineTuning) > 40 Then

                Beep()

                Exit Sub

            End If

        End If

        ColorFineTuningAA = Val(NewColorFineTuning)

        SalvaSetup()

        ' Holds the entered value across LoadImageData(1) and SetColorFlags and writes it back
        ' afterwards. Whatever those calls leave in ColorFineTuningAA therefore cannot replace it
        ' before SaveImageData(1) stores the image data.
        Dim PresaVecchiaColor As Short

        PresaVecchiaColor = ColorFineTuningAA

        LoadImageData(1)

        SetColorFlags()

        ColorFineTuningAA = PresaVecchiaColor

        SaveImageData(1)

        UpdateImageDataWinimage(1)

        SogliaOn()

        If IngrandimentoOn Then
            ManagementBitmapIngrandimento()

            SettaBitmapIngrandimento()

            IngrandimentoBase.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Follows the same steps as ChangeColorFineTuningA, but for ColorFineTuningBB with an accepted
    ''' range of 1 to 9. For example, 0 or 10 beeps and exits without saving.
    ''' </summary>
    Private Sub ChangeColorFineTuningB()

        Dim NewColorFineTuning As String

        MIBLabel = "Color fine tuning B (range 1-9; default = 5)"
        MIBDefValue = Trim(Str(ColorFineTuningBB))

        Dim ObjMyInputBox As New MyInputBox
        ObjMyInputBox.ShowDialog()

        NewColorFineTuning = MIBOutputValue

        If NewColorFineTuning = "" Then

            Exit Sub

        Else

            If Val(NewColorFineTuning) < 1 Or Val(NewColorFineTuning) > 9 Then

                Beep()

                Exit Sub

            End If

        End If

        ColorFineTuningBB = Val(NewColorFineTuning)

        SalvaSetup()

        ' Keeps the entered value across the load and flag steps, as in ChangeColorFineTuningA, so
        ' SaveImageData(1) stores the new B value.
        Dim PresaVecchiaColor As Integer

        PresaVecchiaColor = ColorFineTuningBB

        LoadImageData(1)

        SetColorFlags()

        ColorFineTuningBB = PresaVecchiaColor

        SaveImageData(1)

        UpdateImageDataWinimage(1)

        SogliaOn()

        If IngrandimentoOn Then
            ManagementBitmapIngrandimento()

            SettaBitmapIngrandimento()

            IngrandimentoBase.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Joins the justified help lines into one CR LF separated message and shows it through the
    ''' shared message form.
    ''' </summary>
    Private Sub MenuItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem40.Click
        Dim Indice As Integer
        Dim RigheHelp() As String = AutomorfHelpLabels.FORMSTABILO_TIPS_HELP()
        Dim ACapo As String = vbCrLf

        MyCommonJustifyHelpText(RigheHelp)

        MsgFormMessage = ""

        ' Starts at index 1, so element 0 of the help array never appears in the message.
        For Indice = 1 To UBound(RigheHelp, 1)
            MsgFormMessage = MsgFormMessage & RigheHelp(Indice) & ACapo
        Next

        ButtonsFormMessage = 255

        ApriFormMessage(1)
    End Sub

    Private Sub ImmagineFormStabilo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImmagineFormStabilo.MouseDown
        Dim numero As Short
        If DisabilitaMouseUpAndMove Then Exit Sub
        ' MouseButtons values are bit flags: Left is &H100000 and Right is &H200000, so integer
        ' division gives 1 for left and 2 for right. Middle gives 4 and matches no branch.
        numero = e.Button \ &H100000

        VerificaPressioneShiftAltCtrl()

        ' With the magnifier closed, a plain left click offers deletion and a right click opens
        ' the magnifier. With it open, only a right click does anything, and it closes the
        ' magnifier.
        Select Case IngrandimentoOn
            Case False

                If numero = 1 And Not CtrlPress Then

                    ' Redraws and retitles only when SelezionaRettangoloDaCancellare reports True.
                    If SelezionaRettangoloDaCancellare(e.X, e.Y) Then

                        DisplayImmagineFormStabilo(0)

                        AggiornaTitoloFormStabilo()

                        ImmagineFormStabilo.Focus()

                        Application.DoEvents()

                    End If

                ElseIf numero = 2 Then

                    IngrandisciPorzioneSchermo(e.X, e.Y)

                Else

                End If

            Case True

                If numero = 2 Then

                    ChiudiFinestraIngrandimento()

                Else

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Refuses to zoom over an area already measured, then clamps the click so the whole source
    ''' square fits inside BitmapConSoglia. It resets the magnifier's local measurement arrays,
    ''' builds the magnified bitmaps and places the magnifier and its close button on screen.
    ''' </summary>
    Private Sub IngrandisciPorzioneSchermo(ByVal X As Short, ByVal Y As Short)
        Dim NumeroRettangoloEsaminato As Integer
        Dim LarghezzaBitmap As Integer
        Dim AltezzaBitmap As Integer
        Dim MetaZoomSourceAreaSide As Integer

        For NumeroRettangoloEsaminato = 1 To NumeroRettangoliMisuratiGlob

            ' Entries with a count of -1 are single cells and are matched when the click is within
            ' 10 pixels of their X1,Y1 corner on both axes. Other entries are tested against the
            ' CentroXRettangolo/CentroYRettangolo fields, not against X and Y.
            If ArrayNumeroLinfocitiRettangoloGlob(NumeroRettangoloEsaminato) = -1 Then
                If Math.Abs(X - ArrayX1Glob(NumeroRettangoloEsaminato)) < 10 And Math.Abs(Y - ArrayY1Glob(NumeroRettangoloEsaminato)) < 10 Then

                    Beep()

                    MsgFormMessage = "WARNING: THE CELL HAS ALREADY BEEN SELECTED"

                    ButtonsFormMessage = 1

                    ApriFormMessage(1)

                    Exit Sub

                End If

            Else

                If CentroXRettangolo >= ArrayX1Glob(NumeroRettangoloEsaminato) And CentroXRettangolo <= ArrayX2Glob(NumeroRettangoloEsaminato) And CentroYRettangolo >= ArrayY1Glob(NumeroRettangoloEsaminato) And CentroYRettangolo <= ArrayY2Glob(NumeroRettangoloEsaminato) Then

                    Beep()

                    MsgFormMessage = "WARNING: THE AREA HAS ALREADY BEEN SELECTED"

                    ButtonsFormMessage = 1

                    ApriFormMessage(1)

                    Exit Sub

                End If

            End If

        Next

        LarghezzaBitmap = BitmapConSoglia.Width
        AltezzaBitmap = BitmapConSoglia.Height

        ' The division is floating point and the Integer assignment rounds half to even, so a side
        ' of 101 gives 50 and a side of 103 gives 52.
        MetaZoomSourceAreaSide = ZoomSourceAreaSide / 2

        ' With a side of 100 and a bitmap 800 wide, a click at X=20 becomes 50 and a click at
        ' X=780 becomes 750, so the 100-pixel window stays inside the image.
        If X - MetaZoomSourceAreaSide < 0 Then X = MetaZoomSourceAreaSide
        If X + MetaZoomSourceAreaSide > LarghezzaBitmap Then X = LarghezzaBitmap - MetaZoomSourceAreaSide

        If Y - MetaZoomSourceAreaSide < 0 Then Y = MetaZoomSourceAreaSide
        If Y + MetaZoomSourceAreaSide > AltezzaBitmap Then Y = AltezzaBitmap - MetaZoomSourceAreaSide

        PrivateX = X
        PrivateY = Y

        ' Empties the local arrays used for selections made inside the magnifier before a new
        ' magnified area is shown.
        NumeroRettangoliMisuratiLoc = 0
        ReDim ArrayNumeroLinfocitiRettangoloLoc(500)
        ReDim ArrayX1Loc(200)
        ReDim ArrayY1Loc(200)
        ReDim ArrayX2Loc(200)
        ReDim ArrayY2Loc(200)
        ReDim TotalAreaLoc(200)

        ManagementBitmapIngrandimento()

        SettaBitmapIngrandimento()

        ' X is in bitmap pixels but is compared with the screen width. A click past half the
        ' screen width centres the magnifier; otherwise it sits 50 pixels right of the click.
        If X > LarghezzaSchermoGlobale / 2 Then

            IngrandimentoBase.Left = LarghezzaSchermoGlobale / 2 - IngrandimentoBase.Width / 2

        Else

            IngrandimentoBase.Left = X + 50

        End If

        ' Puts the close button directly under the magnifier, centred on it horizontally.
        ButtonCloseWindow.Top = IngrandimentoBase.Top + IngrandimentoBase.Height
        ButtonCloseWindow.Left = IngrandimentoBase.Left + IngrandimentoBase.Width / 2 - ButtonCloseWindow.Width / 2
        ButtonCloseWindow.Visible = True
        IngrandimentoBase.Visible = True
        IngrandimentoOn = True
        ' Waits 100 ms and processes pending messages before moving focus to the magnifier.
        Sleep(100)

        Application.DoEvents()
        IngrandimentoBase.Focus()


    End Sub

    ''' <summary>
    ''' Copies a square of ZoomSourceAreaSide pixels around PrivateX/PrivateY from both the
    ''' thresholded and the unthresholded bitmap into two new 24bpp bitmaps. Both copies share the
    ''' same AA/BB destination indexes, so their pixels line up. FattoreIFraLeDueBitmap is the final
    ''' side divided by the source side; for example, 400 / 100 gives 4.
    ''' </summary>
    Private Sub ManagementBitmapIngrandimento()
        Dim ColorePixel As Color
        Dim ii As Integer
        Dim kk As Integer
        Dim AA As Integer
        Dim BB As Integer
        Dim LatoAreaSorgente As Integer
        Dim MetaSorgente As Integer
        Dim MenoUnoMetaSorgente As Integer

        LatoAreaSorgente = ZoomSourceAreaSide
        MetaSorgente = ZoomSourceAreaSide \ 2
        MenoUnoMetaSorgente = MetaSorgente - 1

        FattoreIFraLeDueBitmap = ZoomFinalAreaSide / ZoomSourceAreaSide

        ' Disposes the previous bitmaps before replacing them, so repeated rebuilds release their
        ' GDI resources.
        If DisplayBitmapBase IsNot Nothing Then DisplayBitmapBase.Dispose()
        If DisplayBitmapVuota IsNot Nothing Then DisplayBitmapVuota.Dispose()
        DisplayBitmapBase = New System.Drawing.Bitmap(LatoAreaSorgente, LatoAreaSorgente, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        DisplayBitmapVuota = New System.Drawing.Bitmap(LatoAreaSorgente, LatoAreaSorgente, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

        AA = 0
        BB = 0
        ' The window runs from centre minus half to centre plus half minus one. With a side of 100
        ' and PrivateX = 50, that is columns 0 to 99, exactly 100 pixels. With an odd side such as
        ' 101, only 100 columns are copied, so the last column and row of the new bitmap stay
        ' unset.
        PixelInizioCampionamentoX = PrivateX - MetaSorgente
        PixelFineCampionamentoX = PrivateX + MenoUnoMetaSorgente
        PixelInizioCampionamentoY = PrivateY - MetaSorgente
        PixelFineCampionamentoY = PrivateY + MenoUnoMetaSorgente

        If PixelInizioCampionamentoX < 0 Then PixelInizioCampionamentoX = 0
        If PixelInizioCampionamentoY < 0 Then PixelInizioCampionamentoY = 0

        If PixelFineCampionamentoX > BitmapConSoglia.Width - 1 Then PixelFineCampionamentoX = BitmapConSoglia.Width - 1
        If PixelFineCampionamentoY > BitmapConSoglia.Height - 1 Then PixelFineCampionamentoY = BitmapConSoglia.Height - 1

        ' The outer loop walks columns and the inner loop walks rows. BB is reset to 0 for each
        ' column and AA advances by one.
        For ii = PixelInizioCampionamentoX To PixelFineCampionamentoX

            For kk = PixelInizioCampionamentoY To PixelFineCampionamentoY

                ColorePixel = BitmapConSoglia.GetPixel(ii, kk)
                DisplayBitmapBase.SetPixel(AA, BB, ColorePixel)

                ColorePixel = BitmapSenzaSoglia.GetPixel(ii, kk)
                DisplayBitmapVuota.SetPixel(AA, BB, ColorePixel)

                BB = BB + 1

            Next

            BB = 0
            AA = AA + 1

        Next

    End Sub

    ''' <summary>
    ''' Normalises two drag corners into a rectangle with non-negative size, whatever the drag
    ''' direction. For example, p1 (50,40) and p2 (20,70) give X 20, Y 40, width 30, height 30. It
    ''' returns an empty Rectangle when the far corner lies past the magnifier's width or height.
    ''' </summary>
    Private Function RectangleFromPoints( _
ByVal p1 As Point, _
ByVal p2 As Point) _
        As System.Drawing.Rectangle

        Dim MinimoX As Integer
        Dim MinimoY As Integer
        Dim MassimoX As Integer
        Dim MassimoY As Integer

        ' Declare the result
        Dim result As New Rectangle

        ' Get the minimum value for the X coordinate
        If p1.X > p2.X Then
            MinimoX = p2.X
        Else
            MinimoX = p1.X
        End If

        ' Get the minimum value for the Y coordinate
        If p1.Y > p2.Y Then
            MinimoY = p2.Y
        Else
            MinimoY = p1.Y
        End If

        ' MinimoX plus the absolute difference equals the larger of the two X values, and the same
        ' holds for Y below.
        MassimoX = MinimoX + Math.Abs(p1.X - p2.X)
        ' Checking that the coordinates of the two points
        ' are inside the picture box
        MassimoY = MinimoY + Math.Abs(p1.Y - p2.Y)
        If MassimoX > IngrandimentoBase.Width Then

            Return result

        End If

        If MassimoY > IngrandimentoBase.Height Then

            Return result

        End If

        ' Calculate the Rectangle and return it
        Return New Rectangle(MinimoX, MinimoY, _
            Math.Abs(p1.X - p2.X), _
            Math.Abs(p1.Y - p2.Y))

    End Function

    ''' <summary>
    ''' Finds the first stored rectangle that contains the point and shows its lymphocyte count and
    ''' average area. For example, an area of 120 with 3 lymphocytes gives 40. If the user confirms,
    ''' the entry is removed and the stored totals and file are updated. Any runtime error only
    ''' beeps.
    ''' </summary>
    Private Sub OldSelezionaRettangoloDaCancellare(ByVal XLoc As Integer, ByVal YLoc As Integer)

        On Error GoTo ErrorHandler

        Dim StringaMsg1 As String
        Dim StringaMsg2 As String
        Dim StringaMsg3 As String
        Dim Dimensione As Double
        Dim NumeroLinfociti As Integer
        Dim Indice As Integer
        Dim AA As Integer
        Dim BB As Integer

        For Indice = 1 To NumeroRettangoliMisuratiGlob

            If XLoc >= ArrayX1Glob(Indice) And XLoc <= ArrayX2Glob(Indice) And YLoc >= ArrayY1Glob(Indice) And YLoc <= ArrayY2Glob(Indice) Then

                ' A count of -1 marks a single selected cell; Abs turns it into 1 for the message
                ' and the average.
                NumeroLinfociti = Math.Abs(ArrayNumeroLinfocitiRettangoloGlob(Indice))

                ' Only a positive total area gets the average shown. A zero or negative area gets
                ' the out-of-range warning instead.
                If Math.Sign(TotalAreaGlob(Indice)) = 1 Then

                    Dimensione = TotalAreaGlob(Indice) / NumeroLinfociti

                    StringaMsg1 = "No." & Str(NumeroLinfociti) & " LYMPHOCYTE" & UCase$(Plural(NumeroLinfociti))
                    StringaMsg2 = "AVERAGE LYMPHOCYTIC AREA = " & Str(CSng(Dimensione)) & " " & MicronChar & PotenzaChar

                    If ArrayNumeroLinfocitiRettangoloGlob(Indice) = -1 Then

                        StringaMsg3 = "DO YOU WANT TO ERASE SELECTED CELL?"

                    Else

                        StringaMsg3 = "DO YOU WANT TO ERASE SELECTED RECTANGLE?"

                    End If

                    MsgFormMessage = StringaMsg1 & Chr(10) & Chr(10) & StringaMsg2 & Chr(10) & Chr(10) & StringaMsg3

                Else

                    StringaMsg1 = "WARNING: CELL AREA IS OUT OF RANGE"
                    StringaMsg2 = "DO YOU WANT TO ERASE SELECTED RECTANGLE?"

                    MsgFormMessage = StringaMsg1 & Chr(10) & Chr(10) & StringaMsg2

                End If

                ButtonsFormMessage = 11

                ApriFormMessage(1)

                If ResponseFormMessage = 1 Then

                    BB = Indice

                    If BB < NumeroRettangoliMisuratiGlob Then

                        ' Moves later count, centroid, corner and area entries down one slot to
                        ' close the gap. Deleting the last entry needs no move.
                        For AA = BB To NumeroRettangoliMisuratiGlob - 1

                            ArrayNumeroLinfocitiRettangoloGlob(AA) = ArrayNumeroLinfocitiRettangoloGlob(AA + 1)
                            ArrayCentroideXGlob(AA) = ArrayCentroideXGlob(AA + 1)
                            ArrayCentroideYGlob(AA) = ArrayCentroideYGlob(AA + 1)

                            ArrayX1Glob(AA) = ArrayX1Glob(AA + 1)
                            ArrayY1Glob(AA) = ArrayY1Glob(AA + 1)
                            ArrayX2Glob(AA) = ArrayX2Glob(AA + 1)
                            ArrayY2Glob(AA) = ArrayY2Glob(AA + 1)
                            TotalAreaGlob(AA) = TotalAreaGlob(AA + 1)

                        Next

                    Else

                    End If

                    ' After the count is decremented, the totals are recomputed. The area file is
                    ' deleted when no rectangles remain; otherwise it is rewritten.
                    NumeroRettangoliMisuratiGlob = NumeroRettangoliMisuratiGlob - 1

                    OttieniTotaliRettangoliVideataAttiva()

                    If NumeroRettangoliMisuratiGlob = 0 Then

                        OnlyKill(1, NomeFileAreaLinfocitaria)

                    Else

                        SalvaFileAreeLinfocitarie(FlagAnalysisType)

                    End If

                    DisplayImmagineFormStabilo(0)

                    AggiornaTitoloFormStabilo()

                    ImmagineFormStabilo.Focus()

                    Application.DoEvents()

                End If

                Exit Sub

            End If

        Next

        Exit Sub

ErrorHandler:
        Beep()

    End Sub

    Private Sub IngrandimentoBase_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles IngrandimentoBase.MouseDown
        Dim numero As Short
        If DisabilitaMouseUpAndMove Then Exit Sub
        numero = e.Button \ &H100000

        VerificaPressioneShiftAltCtrl()

        ' A plain left press records the drag start, clears the previous selection and asks the
        ' magnifier to repaint. The move handler then extends the selection from this point.
        If numero = 1 And Not CtrlPress Then
            m_Start = e.Location
            RettangoloSelezionato = Nothing
            IngrandimentoBase.Invalidate()
            m_Drawing = True
        End If

        ' A plain right press closes the magnifier, matching the right click on the main image
        ' while zoomed.
        If numero = 2 And Not CtrlPress Then

            ChiudiFinestraIngrandimento()

            Application.DoEvents()

        End If

    End Sub

    Private Sub IngrandimentoBase_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles IngrandimentoBase.MouseMove
        If DisabilitaMouseUpAndMove Then Exit Sub

        ' While dragging, rebuilds the selection from the start point to the current pointer
        ' position. RectangleFromPoints returns an empty rectangle when the pointer passes the
        ' magnifier's right or bottom edge.
        If m_Drawing Then
            RettangoloSelezionato = RectangleFromPoints(m_Start, e.Location)
            IngrandimentoBase.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' Sets the flag that makes every mouse handler shown return early and also disables both
    ''' picture controls. Pending messages are then processed. The function always returns 0.
    ''' </summary>
    Private Function DisabilitaImmaginiFormStabilo() As Byte

        DisabilitaMouseUpAndMove = True
        ImmagineFormStabilo.Enabled = False
        IngrandimentoBase.Enabled = False

        Application.DoEvents()

        Return 0

    End Function

    ''' <summary>
    ''' Reverses DisabilitaImmaginiFormStabilo: it clears the flag, enables both controls again,
    ''' processes pending messages and always returns 0.
    ''' </summary>
    Private Function RiabilitaImmaginiFormStabilo() As Byte

        DisabilitaMouseUpAndMove = False
        ImmagineFormStabilo.Enabled = True
        IngrandimentoBase.Enabled = True

        Application.DoEvents()

        Return 0

    End Function

End Class
