' Lets the user calibrate one of six magnification slots by drawing a reference line on a
' micrometer image, one axis at a time, and lets the user switch the active calibration slot. Menu
' handlers lead either to AttivaMenu, which copies a slot's stored pixel sizes into the active
' values and closes the form, or to CaricaImmagine, which clears the chosen axis of a slot, saves
' that and loads the image. Mouse clicks on PictureBox1 then mark two points whose order and
' alignment depend on FlagDirezione. SegnaUnPunto draws a marker at each point and TracciaUnaLinea
' measures the line between them. A right click with both points set hands over to
' PassoSuccessivoMisurazione, while the click count, the stored points, the zoom and the edge
' margin are fields shared by the mouse handler and the marker drawing.
Partial Friend Class FormCalibration
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Image-pixel coordinates of the first marked point. MemX2 and MemY2 hold the second point and
    ''' are set to -1 while only the first exists; the mouse handler tests this before measuring the
    ''' line.
    ''' </summary>
    Private MemX1 As Integer
    Private MemY1 As Integer
    Private MemX2 As Integer
    Private MemY2 As Integer
    ''' <summary>
    ''' Display zoom as a percentage. It scales mouse positions back to image pixels and picks the
    ''' marker size in SegnaUnPunto, where only multiples of ten from 20 to 100 have their own
    ''' sizes.
    ''' </summary>
    Private ZoomLoc As Integer
    ''' <summary>
    ''' Axis being calibrated on the loaded image: 1 for the horizontal line (X axis), anything else
    ''' for the vertical line (Y axis) when clearing; the mouse handler acts only on 1 and 2.
    ''' </summary>
    Private FlagDirezione As Byte
    ''' <summary>
    ''' Number of points marked on the current image, 0 to 2. The mouse handler sets it back to 2
    ''' when a third left click arrives, and resets it to 0 when a point is rejected or the step
    ''' finishes.
    ''' </summary>
    Private ContatorePuntiSegnati As Integer
    ''' <summary>
    ''' Suffixes appended to the magnification name in the window title once an image for the
    ''' horizontal or vertical calibration has loaded.
    ''' </summary>
    Private HorizontalCalibrationText As String
    Private VerticalCalibrationText As String
    ''' <summary>
    ''' Margin in image pixels that a click must keep from every edge. SegnaUnPunto sets it to the
    ''' marker arm length for the current zoom, so each click is checked with the margin left by the
    ''' previous marker drawn.
    ''' </summary>
    Private BorderShift As Integer
    ''' <summary>
    ''' Zoom description shown in the title bar and in the instruction message.
    ''' </summary>
    Private ZoomString As String

    ' ------------------------------------
    ' menu
    ' ------------------------------------

    Private Sub QuartoMenuAttiva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuartoMenuAttiva.Click
        ' Each activate handler passes its own slot number to AttivaMenu.
        Call AttivaMenu(4)
    End Sub

    Private Sub QuintoMenuAttiva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuintoMenuAttiva.Click
        Call AttivaMenu(5)
    End Sub

    Private Sub SestoMenuAttiva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SestoMenuAttiva.Click
        Call AttivaMenu(6)
    End Sub

    ''' <summary>
    ''' Makes slot IndiceLoc the active calibration. It marks the slot's menu with asterisks,
    ''' disables its activate item and loads the slot's stored X and Y pixel sizes into the active
    ''' and current pixel sizes. It then records the slot in FlagCalibrazioneAttiva and closes the
    ''' form. An index outside 1 to 6 matches no Case, so the active sizes keep their previous
    ''' values while the slot number is still recorded.
    ''' </summary>
    Private Sub AttivaMenu(ByVal IndiceLoc As Integer)
        Dim TitoloLoc As String
        Call DisabilitaMenuCambia()
        Call RipristinaMenuCalibrazione(1)
        ' The same title is written to this form and to the main AutoMorf form.
        TitoloLoc = Automorf1.TitoloSinteticoProgramma & "  -  calibration: " & Automorf1.Magnification(IndiceLoc)
        Text = TitoloLoc
        AutoMorf.Text = TitoloLoc
        Select Case IndiceLoc
            Case 1
                PrimoMenu.Text = "* " & Automorf1.Magnification(IndiceLoc) & " *"
                PrimoMenuAttiva.Enabled = False
                Automorf1.PixelXAttivo = Automorf1.PixelXCal1
                Automorf1.PixelYAttivo = Automorf1.PixelYCal1
            Case 2
                SecondoMenu.Text = "* " & Automorf1.Magnification(IndiceLoc) & " *"
                SecondoMenuAttiva.Enabled = False
                Automorf1.PixelXAttivo = Automorf1.PixelXCal2
                Automorf1.PixelYAttivo = Automorf1.PixelYCal2
            Case 3
                TerzoMenu.Text = "* " & Automorf1.Magnification(IndiceLoc) & " *"
                TerzoMenuAttiva.Enabled = False
                Automorf1.PixelXAttivo = Automorf1.PixelXCal3
                Automorf1.PixelYAttivo = Automorf1.PixelYCal3
            Case 4
                QuartoMenu.Text = "* " & Automorf1.Magnification(IndiceLoc) & " *"
                QuartoMenuAttiva.Enabled = False
                Automorf1.PixelXAttivo = Automorf1.PixelXCal4
                Automorf1.PixelYAttivo = Automorf1.PixelYCal4
            Case 5
                QuintoMenu.Text = "* " & Automorf1.Magnification(IndiceLoc) & " *"
                QuintoMenuAttiva.Enabled = False
                Automorf1.PixelXAttivo = Automorf1.PixelXCal5
                Automorf1.PixelYAttivo = Automorf1.PixelYCal5
            Case 6
                SestoMenu.Text = "* " & Automorf1.Magnification(IndiceLoc) & " *"
                SestoMenuAttiva.Enabled = False
                Automorf1.PixelXAttivo = Automorf1.PixelXCal6
                Automorf1.PixelYAttivo = Automorf1.PixelYCal6
        End Select
        Automorf1.TextIngrandimento = Automorf1.Magnification(IndiceLoc)
        PictureBox1.Visible = False
        ' Copy the active pixel sizes into the current ones and record the slot. The stored
        ' per-slot values are not changed here.
        Automorf1.PixelX = Automorf1.PixelXAttivo
        Automorf1.PixelY = Automorf1.PixelYAttivo
        Automorf1.FlagCalibrazioneAttiva = IndiceLoc

        Me.Visible = True
        ' The resize percentage is restored from its saved copy before
        ' TrovaValoreAssolutoIngrandimento runs, and only after that is the form closed.
        Automorf1.PercentageResize = Automorf1.MemoriaPercentageResize
        Call Automorf1.TrovaValoreAssolutoIngrandimento()

        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Load handlers take two arguments: the first is the slot (1 to 6), and the second is the
    ''' axis, 1 for the horizontal line and 2 for the vertical line.
    ''' </summary>
    Private Sub PrimoMenuCaricaH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrimoMenuCaricaH.Click
        Call CaricaImmagine(1, 1)
    End Sub

    Private Sub PrimoMenuCaricaV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrimoMenuCaricaV.Click
        Call CaricaImmagine(1, 2)
    End Sub

    Private Sub SecondoMenuCaricaH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondoMenuCaricaH.Click
        Call CaricaImmagine(2, 1)
    End Sub

    Private Sub SecondoMenuCaricaV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondoMenuCaricaV.Click
        Call CaricaImmagine(2, 2)
    End Sub

    Private Sub TerzoMenuCaricaH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TerzoMenuCaricaH.Click
        Call CaricaImmagine(3, 1)
    End Sub

    Private Sub TerzoMenuCaricaV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TerzoMenuCaricaV.Click
        Call CaricaImmagine(3, 2)
    End Sub

    Private Sub QuartoMenuCaricaH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuartoMenuCaricaH.Click
        Call CaricaImmagine(4, 1)
    End Sub

    Private Sub QuartoMenuCaricaV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuartoMenuCaricaV.Click
        Call CaricaImmagine(4, 2)
    End Sub

    Private Sub QuintoMenuCaricaH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuintoMenuCaricaH.Click
        Call CaricaImmagine(5, 1)
    End Sub

    Private Sub QuintoMenuCaricaV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuintoMenuCaricaV.Click
        Call CaricaImmagine(5, 2)
    End Sub


    Private Sub SestoMenuCaricaH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SestoMenuCaricaH.Click
        Call CaricaImmagine(6, 1)
    End Sub

    Private Sub SestoMenuCaricaV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SestoMenuCaricaV.Click
        Call CaricaImmagine(6, 2)
    End Sub

    ''' <summary>
    ''' Starts a new calibration of one axis of slot IndiceLoc. It refuses when a resize factor is
    ''' set and asks for confirmation when the slot may already hold data. It then clears the chosen
    ''' axis, saves that and loads the micrometer image. On a successful load the form is maximized,
    ''' the instructions are shown and the title names the slot and axis; otherwise the group box is
    ''' shown again.
    ''' </summary>
    Private Sub CaricaImmagine(ByVal IndiceLoc As Integer, ByVal DirezioneLinea As Byte)
        Dim TitoloLoc As String
        TitoloLoc = ""
        ' Any nonzero resize factor stops the method before anything is changed, and the message
        ' tells the user to adjust the setup.
        If Automorf1.FattoreRidimensionamento <> 0 Then
            Automorf1.MsgFormMessage = "CALIBRATION CAN NOT BE PERFORMED ON RESIZED IMAGES." & vbLf & "ADJUST PROGRAM SETUP."
            Automorf1.ButtonsFormMessage = 1
            Call Automorf1.ApriFormMessage(1)
            Exit Sub
        End If
        ' FlagDirezione is kept for the mouse handler, which uses it to decide how the two points
        ' must be placed.
        FlagDirezione = DirezioneLinea
        Call HideGroupBox()
        Call RipristinaMenuCalibrazione(IndiceLoc)
        Automorf1.TextIngrandimento = Automorf1.Magnification(IndiceLoc)
        ' Confirmation is asked when the slot is not the active one, or when it is active and its
        ' X pixel size is nonzero; the X value is tested for both axes. A return of 1 from
        ' ConfermaSceltaTaratura cancels: the group box comes back and nothing is cleared.
        ' Example: slot 2 active with PixelXCal2 = 0 skips the question and goes straight to
        ' clearing.
        Select Case IndiceLoc
            Case 1
                If PrimoMenuAttiva.Enabled Or (Not PrimoMenuAttiva.Enabled And Automorf1.PixelXCal1 <> 0) Then
                    If ConfermaSceltaTaratura(IndiceLoc, DirezioneLinea) = 1 Then
                        Call DisplayGroupBox()
                        Exit Sub
                    End If
                End If
            Case 2
                If SecondoMenuAttiva.Enabled Or (Not SecondoMenuAttiva.Enabled And Automorf1.PixelXCal2 <> 0) Then
                    If ConfermaSceltaTaratura(IndiceLoc, DirezioneLinea) = 1 Then
                        Call DisplayGroupBox()
                        Exit Sub
                    End If
                End If
            Case 3
                If TerzoMenuAttiva.Enabled Or (Not TerzoMenuAttiva.Enabled And Automorf1.PixelXCal3 <> 0) Then
                    If ConfermaSceltaTaratura(IndiceLoc, DirezioneLinea) = 1 Then
                        Call DisplayGroupBox()
                        Exit Sub
                    End If
                End If
            Case 4
                If QuartoMenuAttiva.Enabled Or (Not QuartoMenuAttiva.Enabled And Automorf1.PixelXCal4 <> 0) Then
                    If ConfermaSceltaTaratura(IndiceLoc, DirezioneLinea) = 1 Then
                        Call DisplayGroupBox()
                        Exit Sub
                    End If
                End If
            Case 5
                If QuintoMenuAttiva.Enabled Or (Not QuintoMenuAttiva.Enabled And Automorf1.PixelXCal5 <> 0) Then
                    If ConfermaSceltaTaratura(IndiceLoc, DirezioneLinea) = 1 Then
                        Call DisplayGroupBox()
                        Exit Sub
                    End If
                End If
            Case 6
                If SestoMenuAttiva.Enabled Or (Not SestoMenuAttiva.Enabled And Automorf1.PixelXCal6 <> 0) Then
                    If ConfermaSceltaTaratura(IndiceLoc, DirezioneLinea) = 1 Then
                        Call DisplayGroupBox()
                        Exit Sub
                    End If
                End If
        End Select
        ' Clears only the chosen axis of the slot: its pixel size and image calibration size
        ' become 0 and its DPI resolution becomes -96, while the other axis keeps its values.
        ' Example: slot 3 with DirezioneLinea 2 resets PixelYCal3, ImageHeightCalibration(3) and
        ' ImageVerticalDPIResolution(3).
        Select Case IndiceLoc
            Case 1
                If DirezioneLinea = 1 Then
                    Automorf1.PixelXCal1 = 0
                    Automorf1.ImageWidthCalibration(IndiceLoc) = 0
                    Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
                Else
                    Automorf1.PixelYCal1 = 0
                    Automorf1.ImageHeightCalibration(IndiceLoc) = 0
                    Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
                End If
            Case 2
                If DirezioneLinea = 1 Then
                    Automorf1.PixelXCal2 = 0
                    Automorf1.ImageWidthCalibration(IndiceLoc) = 0
                    Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
                Else
                    Automorf1.PixelYCal2 = 0
                    Automorf1.ImageHeightCalibration(IndiceLoc) = 0
                    Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
                End If
            Case 3
                If DirezioneLinea = 1 Then
                    Automorf1.PixelXCal3 = 0
                    Automorf1.ImageWidthCalibration(IndiceLoc) = 0
                    Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
                Else
                    Automorf1.PixelYCal3 = 0
                    Automorf1.ImageHeightCalibration(IndiceLoc) = 0
                    Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
                End If
            Case 4
                If DirezioneLinea = 1 Then
                    Automorf1.PixelXCal4 = 0
                    Automorf1.ImageWidthCalibration(IndiceLoc) = 0
                    Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
                Else
                    Automorf1.PixelYCal4 = 0
                    Automorf1.ImageHeightCalibration(IndiceLoc) = 0
                    Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
                End If
            Case 5
                If DirezioneLinea = 1 Then
                    Automorf1.PixelXCal5 = 0
                    Automorf1.ImageWidthCalibration(IndiceLoc) = 0
                    Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
                Else
                    Automorf1.PixelYCal5 = 0
                    Automorf1.ImageHeightCalibration(IndiceLoc) = 0
                    Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
                End If
            Case 6
                If DirezioneLinea = 1 Then
                    Automorf1.PixelXCal6 = 0
                    Automorf1.ImageWidthCalibration(IndiceLoc) = 0
                    Automorf1.ImageHorizontalDPIResolution(IndiceLoc) = -96
                Else
                    Automorf1.PixelYCal6 = 0
                    Automorf1.ImageHeightCalibration(IndiceLoc) = 0
                    Automorf1.ImageVerticalDPIResolution(IndiceLoc) = -96
                End If
        End Select

        ' The cleared values are saved before the image is loaded, so the axis stays cleared even
        ' when LoadImageFormCalibration does not succeed. If the cleared slot was the active one,
        ' FlagCalibrazioneAttiva becomes 0 before the setup is saved, leaving no slot active.
        Automorf1.SalvaCalibrazione()
        If IndiceLoc = Automorf1.FlagCalibrazioneAttiva Then
            Automorf1.FlagCalibrazioneAttiva = 0
        End If
        Automorf1.SalvaSetup()
        Call SetMenuFlags()
        Call UpdateMagnificationMenusFormCalibration() ' aggiornamento opzioni menu calibrazioni e archivi
        ' A result of 0 from LoadImageFormCalibration means the image loaded; any other value just
        ' restores the group box.
        If CByte(LoadImageFormCalibration(IndiceLoc, FlagDirezione)) = 0 Then
            Me.WindowState = FormWindowState.Maximized
            TopMost = False

            Call NascondiItemMenuForm()
            Call DisplayMessaggioIniziale(Automorf1.Magnification(IndiceLoc), DirezioneLinea)
            ' Marks the micrometer image as loaded, which the mouse handler requires before it
            ' accepts clicks.
            Automorf1.FlagRetinoCaricato = True

            ' In this slot's menu only the change item for the axis being calibrated is enabled,
            ' and the title gets the matching horizontal or vertical suffix.
            Select Case IndiceLoc
                Case 1
                    If DirezioneLinea = 1 Then
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & HorizontalCalibrationText
                        PrimoMenuCambiaH.Enabled = True
                        PrimoMenuCambiaV.Enabled = False
                    Else
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & VerticalCalibrationText
                        PrimoMenuCambiaH.Enabled = False
                        PrimoMenuCambiaV.Enabled = True
                    End If
                Case 2
                    If DirezioneLinea = 1 Then
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & HorizontalCalibrationText
                        SecondoMenuCambiaH.Enabled = True
                        SecondoMenuCambiaV.Enabled = False
                    Else
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & VerticalCalibrationText
                        SecondoMenuCambiaH.Enabled = False
                        SecondoMenuCambiaV.Enabled = True
                    End If
                Case 3
                    If DirezioneLinea = 1 Then
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & HorizontalCalibrationText
                        TerzoMenuCambiaH.Enabled = True
                        TerzoMenuCambiaV.Enabled = False
                    Else
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & VerticalCalibrationText
                        TerzoMenuCambiaH.Enabled = False
                        TerzoMenuCambiaV.Enabled = True
                    End If
                Case 4
                    If DirezioneLinea = 1 Then
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & HorizontalCalibrationText
                        QuartoMenuCambiaH.Enabled = True
                        QuartoMenuCambiaV.Enabled = False
                    Else
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & VerticalCalibrationText
                        QuartoMenuCambiaH.Enabled = False
                        QuartoMenuCambiaV.Enabled = True
                    End If
                Case 5
                    If DirezioneLinea = 1 Then
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & HorizontalCalibrationText
                        QuintoMenuCambiaH.Enabled = True
                        QuintoMenuCambiaV.Enabled = False
                    Else
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & VerticalCalibrationText
                        QuintoMenuCambiaH.Enabled = False
                        QuintoMenuCambiaV.Enabled = True
                    End If
                Case 6
                    If DirezioneLinea = 1 Then
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & HorizontalCalibrationText
                        SestoMenuCambiaH.Enabled = True
                        SestoMenuCambiaV.Enabled = False
                    Else
                        TitoloLoc = Automorf1.Magnification(IndiceLoc) & VerticalCalibrationText
                        SestoMenuCambiaH.Enabled = False
                        SestoMenuCambiaV.Enabled = True
                    End If
            End Select

            ' Str puts a leading space before a positive number, which Trim removes. With ZoomLoc
            ' = 50 the title ends in "    (50%)      (" followed by ZoomString and ")".
            Text = TitoloLoc & "    (" & Trim(Str(ZoomLoc)) & "%)      (" & ZoomString & ")"
            ' Focus goes to the picture box so the clicks and keys that follow reach it.
            PictureBox1.Focus()
        Else
            Call DisplayGroupBox()
        End If
    End Sub

    ''' <summary>
    ''' Shows the instructions for marking the line: a heading naming the axis, the mouse and Enter
    ''' usage, and the zoom text, all joined with CRLF. A direction other than 1 or 2 leaves the
    ''' heading empty.
    ''' </summary>
    Private Sub DisplayMessaggioIniziale(ByVal IngrandimentoLoc As String, ByVal DirezioneLinea As Byte)
        Dim MessageLocInizializzazione As String
        Dim MessageLocInfo As String
        Dim MessageLocInfoEnter As String
        Dim MessageLocInfoESC As String
        Dim MessageLocInfoZoom As String
        Dim Localcapo As String

        MessageLocInizializzazione = ""
        MessageLocInfo = ""
        MessageLocInfoEnter = ""
        MessageLocInfoESC = ""
        MessageLocInfoZoom = ""
        Localcapo = vbCrLf

        Select Case DirezioneLinea
            Case 1
                MessageLocInizializzazione = "X AXIS CALIBRATION:  HORIZONTAL LINE SETTING"
            Case 2
                MessageLocInizializzazione = "Y AXIS CALIBRATION:  VERTICAL LINE SETTING"
        End Select

        MessageLocInfo = "INFO:"
        MessageLocInfoEnter = "Mouse left button = Set the two extreme points of line;"
        MessageLocInfoESC = "Enter or mouse right button = Proceed with calibration;"
        MessageLocInfoZoom = ZoomString & " (Range: 20% - 100%)"

        Automorf1.MsgFormMessage = MessageLocInizializzazione & Localcapo & Localcapo & MessageLocInfo & Localcapo & MessageLocInfoEnter & Localcapo & MessageLocInfoESC & Localcapo & MessageLocInfoZoom
        Automorf1.ButtonsFormMessage = 129
        Call Automorf1.ApriFormMessage(1)
    End Sub

    ''' <summary>
    ''' Handles clicks on the image. A left click converts the position to image pixels, rejects
    ''' points near the edge and records the first and then the second point, forcing the line to be
    ''' exactly horizontal or vertical. A right click either offers to stop or, once two points
    ''' exist, moves on to PassoSuccessivoMisurazione. Any runtime error jumps to Errore, which ends
    ''' the handler without a message.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        On Error GoTo Errore
        Dim messaggio As String
        Dim messaggio2 As String
        Dim messaggio3 As String
        Dim Localcapo As String
        Dim LineaAppoggioLoc As Double

        messaggio = ""
        messaggio2 = ""
        messaggio3 = ""
        Localcapo = vbCrLf
        LineaAppoggioLoc = 0
        ' Clicks are refused until CaricaImmagine has flagged a successfully loaded image.
        If Automorf1.FlagRetinoCaricato = 0 Then
            Automorf1.MsgFormMessage = "YOU MUST RELOAD MICROMETER IMAGE"
            Automorf1.ButtonsFormMessage = 1
            Call Automorf1.ApriFormMessage(1)
            Exit Sub
        End If

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim XLoc As Integer
            Dim YLoc As Integer
            Dim attu As String
            Dim ImageHeightLoc As Integer
            Dim ImageWidthLoc As Integer
            attu = "MAGNIFICATION " & Automorf1.TextIngrandimento
            Me.Text = attu & "      (" & ZoomString & ")"
            ' The displayed size is the bitmap size scaled by the zoom, and the click is taken as
            ' a fraction of that size and scaled to the real image size. Example: bitmap width
            ' 1000, ZoomLoc 50 and RealWidthImmagine 1000 give a displayed width of 500, so e.X =
            ' 200 maps to 200 / 500 * 1000 = 400.
            ImageWidthLoc = CInt(Automorf1.MyBitmapOutput.Width * ZoomLoc / 100)
            ImageHeightLoc = CInt(Automorf1.MyBitmapOutput.Height * ZoomLoc / 100)
            XLoc = CInt(e.X / ImageWidthLoc * Automorf1.RealWidthImmagine)
            YLoc = CInt(e.Y / ImageHeightLoc * Automorf1.RealHeightImmagine)
            Automorf1.InitialX = XLoc
            Automorf1.InitialY = YLoc
            ' A point closer than BorderShift to any edge is refused before the counter moves, so
            ' the user just clicks again. The next If tests the exact opposite condition, so it
            ' always holds when this point is reached.
            If XLoc < BorderShift Or XLoc > Automorf1.RealWidthImmagine - BorderShift Or YLoc < BorderShift Or YLoc > Automorf1.RealHeightImmagine - BorderShift Then
                Call Beep()
                Automorf1.MsgFormMessage = "WARNING: TOO CLOSE TO THE EDGE!"
                Automorf1.ButtonsFormMessage = 1
                Call Automorf1.ApriFormMessage(1)
                Exit Sub
            End If
            If XLoc >= BorderShift And XLoc <= Automorf1.RealWidthImmagine - BorderShift And YLoc >= BorderShift And YLoc <= Automorf1.RealHeightImmagine - BorderShift Then
                ContatorePuntiSegnati = ContatorePuntiSegnati + 1
                ' The first point is stored the same way for both axes. MemX2 and MemY2 are set to
                ' -1 to show that the second point is still missing, and the point is drawn in
                ' blue.
                If ContatorePuntiSegnati = 1 Then
                    Select Case FlagDirezione
                        Case 1
                            attu = "Now you can set the second point"
                            MemX1 = XLoc
                            MemY1 = YLoc
                            MemX2 = -1
                            MemY2 = -1
                        Case 2
                            attu = "Now you can set the second point"
                            MemX1 = XLoc
                            MemY1 = YLoc
                            MemX2 = -1
                            MemY2 = -1
                    End Select
                    Call SegnaUnPunto(XLoc, YLoc, ContatorePuntiSegnati, FlagDirezione)
                    Me.Text = attu & "      (" & ZoomString & ")"
                End If
                ' For the horizontal line the second point must lie to the right of the first, and
                ' its Y is replaced by the first point's Y. For the vertical line it must lie
                ' below the first, and its X is replaced by the first point's X. Example: with a
                ' first point at (100, 250) on a horizontal line, a second click at (400, 262) is
                ' stored as (400, 250).
                If ContatorePuntiSegnati = 2 Then
                    Select Case FlagDirezione
                        Case 1
                            If XLoc > MemX1 Then
                                YLoc = MemY1
                                MemX2 = XLoc
                                MemY2 = YLoc
                            Else
                                Call Beep()
                                messaggio = "WARNING: THE SECOND POINT MUST BE ON THE RIGHT OF THE FIRST POINT!"
                                messaggio2 = "INSERT AGAIN THE FIRST POINT OF THE LINE"
                                Automorf1.MsgFormMessage = messaggio & Localcapo & Localcapo & messaggio2
                                Automorf1.ButtonsFormMessage = 129
                                Call Automorf1.ApriFormMessage(1)
                                ' A badly placed second point sets the count back to 0 and reloads
                                ' the bitmap through RicaricaBitmapFormCalibration, so the user
                                ' starts again from the first point.
                                ContatorePuntiSegnati = 0
                                Call RicaricaBitmapFormCalibration()
                                Exit Sub
                            End If
                        Case 2
                            If YLoc > MemY1 Then
                                XLoc = MemX1
                                MemX2 = XLoc
                                MemY2 = YLoc
                            Else
                                Call Beep()
                                messaggio = "WARNING: THE SECOND POINT MUST BE LOWER OF THE FIRST POINT!"
                                messaggio2 = "INSERT AGAIN THE FIRST POINT OF THE LINE"
                                Automorf1.MsgFormMessage = messaggio & Localcapo & Localcapo & messaggio2
                                Automorf1.ButtonsFormMessage = 129
                                Call Automorf1.ApriFormMessage(1)
                                ContatorePuntiSegnati = 0
                                Call RicaricaBitmapFormCalibration()
                                Exit Sub
                            End If
                    End Select

                    ' The red marker is drawn at the snapped position, not where the mouse was.
                    ' TracciaUnaLinea runs only once both X values are set, and its result is what
                    ' LineaTracciata receives below.
                    Call SegnaUnPunto(XLoc, YLoc, ContatorePuntiSegnati, FlagDirezione)
                    If MemX1 <> -1 And MemX2 <> -1 Then
                        LineaAppoggioLoc = TracciaUnaLinea(MemX1, MemY1, MemX2, MemY2)
                    End If
                End If
            End If

            ' A third left click pushes the count to 3. It is set back to 2 and the existing line
            ' is kept, with a hint to refine it with the function keys. The handler leaves before
            ' the image and LineaTracciata are updated.
            If ContatorePuntiSegnati > 2 Then
                ContatorePuntiSegnati = 2
                messaggio = "WARNING: THE LINE HAS JUST BEEN DRAWN."
                messaggio2 = "YOU CAN REFINE LINE LENGTH USING F3-F4-F5-F6 KEYS."
                messaggio3 = "THEN IT IS NECESSARY TO PRESS THE RIGHT MOUSE BUTTON TO PROCEED OR ESC BUTTON TO ABORT."
                Automorf1.MsgFormMessage = messaggio & vbLf & vbLf & messaggio2 & vbLf & vbLf & messaggio3
                Automorf1.ButtonsFormMessage = 129
                Call Automorf1.ApriFormMessage(1)
                PictureBox1.Focus()
                System.Windows.Forms.Application.DoEvents()

                Exit Sub
            End If

            ' The picture box gets the bitmap with the new marks, and pending messages are
            ' processed so it repaints. After a first point LineaAppoggioLoc is still 0, so
            ' LineaTracciata is 0 until the second point is stored.
            PictureBox1.Image = Automorf1.MyBitmapOutput
            System.Windows.Forms.Application.DoEvents()
            Automorf1.LineaTracciata = LineaAppoggioLoc
        End If

        ' A right click acts on the point count. With 0 or 1 point it asks whether to stop: a
        ' response of 1 resets the count and the window position, and any other answer leaves the
        ' state as it was. With 2 points it runs the next measuring step and resets the count.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Select Case ContatorePuntiSegnati
                Case 0
                    messaggio = "WARNING: NO POINT HAS BEEN TRACED"
                    messaggio2 = "DO YOU WANT TO STOP THE CALIBRATION?"
                    Automorf1.MsgFormMessage = messaggio & vbLf & vbLf & messaggio2
                    Automorf1.ButtonsFormMessage = 139
                    Call Automorf1.ApriFormMessage(1)
                    If Automorf1.ResponseFormMessage = 1 Then
                        ContatorePuntiSegnati = 0
                        Call ResetPosizioneWindowFormCalibrazione()
                        Exit Sub
                    End If
                Case 1
                    messaggio = "WARNING: THE SECOND POINT IS MISSING (USE THE LEFT MOUSE BUTTON)"
                    messaggio2 = "DO YOU WANT TO STOP THE CALIBRATION?"
                    Automorf1.MsgFormMessage = messaggio & vbLf & vbLf & messaggio2
                    Automorf1.ButtonsFormMessage = 139
                    Call Automorf1.ApriFormMessage(1)
                    If Automorf1.ResponseFormMessage = 1 Then
                        ContatorePuntiSegnati = 0
                        Call ResetPosizioneWindowFormCalibrazione()
                        Exit Sub
                    End If

                Case Else
                    PassoSuccessivoMisurazione()
                    ContatorePuntiSegnati = 0
                    Exit Sub
            End Select
        End If

        Exit Sub
Errore:
    End Sub

    ''' <summary>
    ''' Draws a cross-shaped marker into MyBitmapOutput at image pixel (PXLoc, PYLoc): blue for
    ''' point 1, red for point 2, while any other number leaves the colour at its default value. A
    ''' broad bar runs across the line being calibrated and a narrower, shorter bar runs along it.
    ''' The size comes from ZoomLoc, and nothing is drawn unless the point is at least one arm
    ''' length from every edge.
    ''' </summary>
    Private Sub SegnaUnPunto(ByVal PXLoc As Integer, ByVal PYLoc As Integer, ByVal NumeroPunto As Integer, ByVal DirezioneLineaLoc As Byte)
        Dim CrsColor As System.Drawing.Color
        Dim Messaggio As String
        Dim messaggio2 As String
        Dim CiSonoProblemi As Byte
        Dim LunghezzaCrsLoc As Integer
        Dim ShiftCrsLoc As Integer
        Dim ShiftCrsLocMezzi As Integer

        On Error GoTo Errore
        CiSonoProblemi = 0

        Select Case NumeroPunto
            Case 1
                CrsColor = Color.Blue
            Case 2
                CrsColor = Color.Red
        End Select

        ' Each zoom sets an arm length L and a band from -S to S. Every 10% less zoom adds 3
        ' pixels to the length and 1 to the half-width, so a smaller zoom gives a larger marker. A
        ' zoom not listed keeps L = 10 and S = 1.
        LunghezzaCrsLoc = 10
        ShiftCrsLoc = -1
        ShiftCrsLocMezzi = 1
        Select Case ZoomLoc
            Case 20
                LunghezzaCrsLoc = 36
                ShiftCrsLoc = -10
                ShiftCrsLocMezzi = 10
            Case 30
                LunghezzaCrsLoc = 33
                ShiftCrsLoc = -9
                ShiftCrsLocMezzi = 9
            Case 40
                LunghezzaCrsLoc = 30
                ShiftCrsLoc = -8
                ShiftCrsLocMezzi = 8
            Case 50
                LunghezzaCrsLoc = 27
                ShiftCrsLoc = -7
                ShiftCrsLocMezzi = 7
            Case 60
                LunghezzaCrsLoc = 24
                ShiftCrsLoc = -6
                ShiftCrsLocMezzi = 6
            Case 70
                LunghezzaCrsLoc = 21
                ShiftCrsLoc = -5
                ShiftCrsLocMezzi = 5
            Case 80
                LunghezzaCrsLoc = 18
                ShiftCrsLoc = -4
                ShiftCrsLocMezzi = 4
            Case 90
                LunghezzaCrsLoc = 15
                ShiftCrsLoc = -3
                ShiftCrsLocMezzi = 3
            Case 100
                LunghezzaCrsLoc = 12
                ShiftCrsLoc = -2
                ShiftCrsLocMezzi = 2
        End Select

        ' The arm length becomes the edge margin that the mouse handler applies to the next click.
        BorderShift = LunghezzaCrsLoc


        ' The band half-width S never exceeds L in any case above, so L is the reach of the marker
        ' from the point in every direction, and this test requires that distance to each edge of
        ' the real image size.
        If PXLoc >= LunghezzaCrsLoc And PXLoc <= Automorf1.RealWidthImmagine - LunghezzaCrsLoc And PYLoc >= LunghezzaCrsLoc And PYLoc <= Automorf1.RealHeightImmagine - LunghezzaCrsLoc Then
            Select Case DirezioneLineaLoc
                Case 1
                    ' orizzontale
                    CiSonoProblemi = 1
                    ' The horizontal line first gets a bar 2S+1 pixels wide and 2L+1 tall, centred
                    ' on the point. Example at zoom 50 (L = 27, S = 7): columns PXLoc-7 to PXLoc+7
                    ' and rows PYLoc-27 to PYLoc+27.
                    For J = ShiftCrsLoc To ShiftCrsLocMezzi
                        Automorf1.MyBitmapOutput.SetPixel(PXLoc + J, PYLoc, CrsColor)
                    Next J
                    For J = ShiftCrsLoc To ShiftCrsLocMezzi
                        For K = 1 To LunghezzaCrsLoc
                            Automorf1.MyBitmapOutput.SetPixel(PXLoc + J, PYLoc - K, CrsColor)
                            Automorf1.MyBitmapOutput.SetPixel(PXLoc + J, PYLoc + K, CrsColor)
                        Next K
                    Next J
                    CiSonoProblemi = 0

                    Automorf1.I = (ShiftCrsLocMezzi - ShiftCrsLoc) / 4
                    LunghezzaCrsLoc = LunghezzaCrsLoc / 3 * 2
                    ' CiSonoProblemi is 1 only while pixels are being written, so the error
                    ' handler can tell a drawing failure from any other error.
                    CiSonoProblemi = 1
                    For J = ShiftCrsLoc + Automorf1.I To ShiftCrsLocMezzi - Automorf1.I
                        Automorf1.MyBitmapOutput.SetPixel(PXLoc, PYLoc + J, CrsColor)
                    Next J
                    For J = ShiftCrsLoc + Automorf1.I To ShiftCrsLocMezzi - Automorf1.I
                        For K = 1 To LunghezzaCrsLoc
                            Automorf1.MyBitmapOutput.SetPixel(PXLoc - K, PYLoc + J, CrsColor)
                            Automorf1.MyBitmapOutput.SetPixel(PXLoc + K, PYLoc + J, CrsColor)
                        Next K
                    Next J
                    CiSonoProblemi = 0

                Case 2
                    ' verticale
                    CiSonoProblemi = 1
                    ' The vertical line gets the same two bars with the axes swapped: a broad
                    ' horizontal bar across the line and a narrower vertical bar along it.
                    For J = ShiftCrsLoc To ShiftCrsLocMezzi
                        Automorf1.MyBitmapOutput.SetPixel(PXLoc, PYLoc + J, CrsColor)
                    Next J
                    For J = ShiftCrsLoc To ShiftCrsLocMezzi
                        For K = 1 To LunghezzaCrsLoc
                            Automorf1.MyBitmapOutput.SetPixel(PXLoc - K, PYLoc + J, CrsColor)
                            Automorf1.MyBitmapOutput.SetPixel(PXLoc + K, PYLoc + J, CrsColor)
                        Next K
                    Next J
                    CiSonoProblemi = 0

                    Automorf1.I = (ShiftCrsLocMezzi - ShiftCrsLoc) / 4
                    LunghezzaCrsLoc = LunghezzaCrsLoc / 3 * 2
                    CiSonoProblemi = 1
                    For J = ShiftCrsLoc + Automorf1.I To ShiftCrsLocMezzi - Automorf1.I
                        Automorf1.MyBitmapOutput.SetPixel(PXLoc + J, PYLoc, CrsColor)
                    Next J
                    For J = ShiftCrsLoc + Automorf1.I To ShiftCrsLocMezzi - Automorf1.I
                        For K = 1 To LunghezzaCrsLoc
                            Automorf1.MyBitmapOutput.SetPixel(PXLoc + J, PYLoc - K, CrsColor)
                            Automorf1.MyBitmapOutput.SetPixel(PXLoc + J, PYLoc + K, CrsColor)
                        Next K
                    Next J
                    CiSonoProblemi = 0

            End Select
        End If

        Exit Sub
Errore:
        ' A failure while writing pixels is reported as an image format error, and the End
        ' statement then stops the whole program. Bitmap.SetPixel raises an exception on indexed
        ' pixel formats, which is one way to reach this branch. An error at any other point
        ' returns without a message.
        If CiSonoProblemi = 1 Then
            Call Beep()
            Me.Visible = False
            Messaggio = "WARNING:  IMAGE FORMAT ERROR"
            messaggio2 = "(The images must have the 24-bit RGB format)"
            Automorf1.MsgFormMessage = Messaggio & vbLf & vbLf & messaggio2
            Automorf1.ButtonsFormMessage = 1
            Call Automorf1.ApriFormMessage(1)
            End
        End If
    End Sub
End Class
