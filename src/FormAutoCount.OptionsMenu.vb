' Finishes, confirms, stores and removes the exclusion rectangle the user marks on the test image,
' keeping its corners in thousandths of the picture box size. It also serves the option menus:
' border cropping, peripheral black or white background removal, help and image adjustments. Each
' option change is saved through SalvaSetup, then GestioneMenuItemsOptionsFormAutoCount refreshes
' check marks and enabled states from the shared form flags and calls SogliaOn, so a change in
' settings also reprocesses the image. The image adjustments entry hides the form while its dialog
' is open, then reloads either the test image or the active page if the dialog reports a change.
Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

#Region "Dichiarazione variabili e costanti"

#End Region

#Region "Gestione rettangolo da Immagine predefinita"

    ''' <summary>
    ''' Acts only while a test image file is loaded. An empty rectangle, or one with zero width or
    ''' height, ends drawing with no prompt. Otherwise the user is asked to confirm the selection.
    ''' </summary>
    Private Sub ImmagineFormAutoCount_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImmagineFormAutoCount.MouseUp
        If FlagTestImageFile = True Then
            ' Nothing is the default Rectangle here, so this matches the all-zero rectangle that
            ' RectangleFromPoints returns for a rejected drag.
            If RettangoloSelezionato = Nothing Then
                mr_Drawing = False
                Exit Sub
            End If
            If RettangoloSelezionato.Width = 0 Then
                mr_Drawing = False
                Exit Sub
            End If
            If RettangoloSelezionato.Height = 0 Then
                mr_Drawing = False
                Exit Sub
            End If
            Dim LeftX As Integer = RettangoloSelezionato.X
            Dim TopY As Integer = RettangoloSelezionato.Y
            ' Right and bottom edges are origin plus size, e.g. X 50 with Width 100 gives RightX
            ' 150.
            Dim RightX As Integer = LeftX + RettangoloSelezionato.Width
            Dim BottomY As Integer = TopY + RettangoloSelezionato.Height
            MsgFormMessage = "IS SELECTION OK?"
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            ' A response of 2 discards the selection, and any other response accepts it.
            If ResponseFormMessage = 2 Then
                mr_Drawing = False
                ImmagineFormAutoCount.Invalidate()
                RettangoloSelezionato = Nothing
                ' Integer 0 converts to False, so the remove option stays disabled when no
                ' rectangle was stored.
                MenuRimuoviRettangolo.Enabled = 0
                Exit Sub
            Else
                ' Corners are kept in thousandths of the picture box size, so they do not depend
                ' on its pixel dimensions, e.g. LeftX 150 in a 600-pixel-wide box gives 150 / 600
                ' * 1000 = 250.
                BlankTopX = LeftX / ImmagineFormAutoCount.Width * 1000
                BlankTopY = TopY / ImmagineFormAutoCount.Height * 1000
                BlankBottomX = RightX / ImmagineFormAutoCount.Width * 1000
                BlankBottomY = BottomY / ImmagineFormAutoCount.Height * 1000
                FlagBlankRectangle = True

                ' Settings are saved before SogliaOn reprocesses the image with the new exclusion
                ' area.
                SalvaSetup()
                mr_Drawing = False
                ImmagineFormAutoCount.Invalidate()
                ' Invalidate only queues a repaint, so clearing the selection here means the
                ' pending Paint finds Nothing and the preview disappears.
                RettangoloSelezionato = Nothing
                MenuRimuoviRettangolo.Enabled = 1
                SogliaOn()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the selection only while a test image is loaded: a fill with ColoreSfondo, then an
    ''' outline. The pen is disposed by Using after each paint.
    ''' </summary>
    Private Sub ImmagineFormAutoCount_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ImmagineFormAutoCount.Paint
        If FlagTestImageFile = True Then
            If RettangoloSelezionato = Nothing Then Exit Sub
            e.Graphics.FillRectangle(ColoreSfondo, RettangoloSelezionato)
            Using PennaBordo As New Pen(ColoreBordoRettangolo)
                e.Graphics.DrawRectangle(PennaBordo, RettangoloSelezionato)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Accepts only a drag that goes right and down and ends inside the picture box. Any other drag
    ''' returns Nothing, which MouseUp treats as no selection. For example, (10,20) to (110,70)
    ''' gives Rectangle(10, 20, 100, 50).
    ''' </summary>
    Private Function RectangleFromPoints(ByVal p1 As Point, ByVal p2 As Point) As Rectangle

        ' Return a rectangle using the two corner points
        If p1.X > p2.X Then Return Nothing
        If p1.Y > p2.Y Then Return Nothing
        Dim LeftX As Integer
        If p1.X <= p2.X Then
            LeftX = p1.X
        Else
            LeftX = p2.X
        End If
        Dim TopY As Integer
        If p1.Y <= p2.Y Then
            TopY = p1.Y
        Else
            TopY = p2.Y
        End If
        Dim RightX As Integer = LeftX + Math.Abs(p1.X - p2.X)
        Dim BottomY As Integer = TopY + Math.Abs(p1.Y - p2.Y)
        ' An edge equal to the box width or height is accepted, so a drag that stops exactly at
        ' the border still counts, but one pixel beyond it returns Nothing.
        If RightX > ImmagineFormAutoCount.Width Then Return Nothing
        If BottomY > ImmagineFormAutoCount.Height Then Return Nothing
        Return New Rectangle(LeftX, TopY, Math.Abs(p1.X - p2.X), Math.Abs(p1.Y - p2.Y))

    End Function

#End Region

#Region "(OK) Help di AutoCount"

    Private Sub MenuHelpTestImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHelpTestImage.Click
        TestImageFileHelp()
    End Sub

    ''' <summary>
    ''' The array has MaxI + 1 slots, and entries 1 to MaxI are joined with two line feeds each,
    ''' leaving a blank line between help items. A new item needs a higher MaxI.
    ''' </summary>
    Private Sub TestImageFileHelp()
        '******************************* < Help] = HELP FILE  ********************************
        Dim i As Integer
        Dim MaxI As Integer = 9
        Dim StrAppoggio(MaxI) As String
        FlagMessaggioProcessingInCorso = False
        StrAppoggio(1) = "<File -> History> = HISTORY OF TESTED IMAGES"
        '********************************** <Nuova selezione immagine test> = NEW TESTER IMAGE SELECTION ******************************************
        StrAppoggio(2) = "<File -> Exit> or <ESC> = RETURN TO MAIN WINDOW"
        '********************************** < File -> Esci> or <ESC> = ESCI ********************************
        StrAppoggio(3) = "<Setup -> Chromogen color> = CHANGE CHROMOGEN COLOR"
        '********************************** < Setup -> Colore cromogeno> = cambia colore cromogeno ********************************
        StrAppoggio(4) = "<Setup -> Display of color histogram> = HISTOGRAM OF COLOR OF POSITIVE PIXELS"
        '********************************** < Setup -> Visualizzazione istogramma dei colori attivi> = ISTOGRAMMA COLORI PIXEL ATTIVI ********************************
        StrAppoggio(5) = "<Setup -> Image adjustments> or <F2> = TUNE ATTRIBUTES OF IMAGE"
        '********************************** < Setup -> Aggiustamenti immagine> or <F2> = regola attributi immagine ********************************
        StrAppoggio(6) = "<Setup -> Options> = MANAGEMENT OF THE EXCLUSION OF AREAS FROM PROCESSING"
        '********************************** < Setup -> Options> = opzioni ********************************
        StrAppoggio(7) = "<Setup -> Tune settings> or <F1> = TUNE SETTINGS"
        '********************************** < Setup -> Soglie> or <F1> = regola soglie ********************************
        StrAppoggio(8) = "Move the mouse while holding down the left button = DRAW A RECTANGLE TO REMOVE AN AREA"
        '********************************** Mouse + pulsante sinistro premuto = tracciare rettangolo ********************************
        StrAppoggio(9) = "Space bar = BLINKING OF LAYER MASK DISPLAY"
        '********************************** Barra spazio = lampeggio visualizzazione maschera layer ********************************
        Dim Stringa1 As String = ""
        For i = 1 To MaxI
            Stringa1 = Stringa1 & StrAppoggio(i) & vbLf & vbLf
        Next
        MsgFormMessage = Stringa1
        ButtonsFormMessage = 130
        ApriFormMessage(1)
        '******************************* < Help] = HELP FILE  ********************************
    End Sub

#End Region

#Region "(OK) Rimozione di un rettangolo"

    ''' <summary>
    ''' Zeroes the flag and all four scaled corners, saves them, disables this option, and
    ''' reprocesses the image without the exclusion.
    ''' </summary>
    Private Sub MenuRimuoviRettangolo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRimuoviRettangolo.Click
        FlagBlankRectangle = 0
        BlankTopX = 0
        BlankTopY = 0
        BlankBottomX = 0
        BlankBottomY = 0
        SalvaSetup()
        MenuRimuoviRettangolo.Enabled = 0
        '*********************************** riprende l'elaborazione invertita: ****************************** 
        SogliaOn()
    End Sub

#End Region

#Region "(OK) Rimozione automatica del bordo"

    ''' <summary>
    ''' CropImageEdge may change FlagLarghezzaCropBordo, and settings are saved only when its value
    ''' actually changed. The menu refresh then reprocesses in either case.
    ''' </summary>
    Private Sub MenuCropBorders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCropBorders.Click
        Dim Prec As Byte = FlagLarghezzaCropBordo
        CropImageEdge()
        If FlagLarghezzaCropBordo <> Prec Then
            'must recalculate test image:
            SalvaSetup()
        End If
        GestioneMenuItemsOptionsFormAutoCount()
    End Sub
#End Region

#Region "(OK) RIMOZIONE BACKGROUND PERIFERICO"

    ''' <summary>
    ''' FlagGestioneBackgroundPeriferico holds 0 for off, 1 for white and 2 for black. Choosing
    ''' black while white is on switches straight to black, so the two removals exclude each other.
    ''' A message appears only when black removal is turned on.
    ''' </summary>
    Private Sub MenuPeripheralBlackBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPeripheralBlackBackground.Click
        If FlagGestioneBackgroundPeriferico = 2 Then
            FlagGestioneBackgroundPeriferico = 0
        Else
            FlagGestioneBackgroundPeriferico = 2
        End If
        SalvaSetup()
        GestioneMenuItemsOptionsFormAutoCount()
        If FlagGestioneBackgroundPeriferico = 2 Then
            MsgFormMessage = "PERIPHERAL BLACK BACKGROUND REMOVAL: ON"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the black handler with value 1, and choosing white while black is on switches
    ''' straight to white.
    ''' </summary>
    Private Sub MenuPeripheralWhiteBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPeripheralWhiteBackground.Click
        If FlagGestioneBackgroundPeriferico = 1 Then
            FlagGestioneBackgroundPeriferico = 0
        Else
            FlagGestioneBackgroundPeriferico = 1
        End If
        SalvaSetup()
        GestioneMenuItemsOptionsFormAutoCount()
        If FlagGestioneBackgroundPeriferico = 1 Then
            MsgFormMessage = "PERIPHERAL WHITE BACKGROUND REMOVAL: ON"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If
    End Sub

#End Region

#Region "(OK) Gestione Menu Option"

    ''' <summary>
    ''' Forwards the value 3 to the shared options routine, then resyncs the menus.
    ''' </summary>
    Private Sub MenuItem43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem43.Click
        GestioneComuneMenuOptions(3)
        GestioneMenuItemsOptionsFormAutoCount()
    End Sub

    ''' <summary>
    ''' Sets the menu state from the flags. A background value outside 0 to 2 leaves both background
    ''' check marks as they were. The final SogliaOn means every caller also triggers reprocessing.
    ''' </summary>
    Private Sub GestioneMenuItemsOptionsFormAutoCount()
        If FlagBlankRectangle = False Then
            MenuRimuoviRettangolo.Enabled = 0
        Else
            MenuRimuoviRettangolo.Enabled = 1
        End If
        If FlagLarghezzaCropBordo = 0 Then
            MenuCropBorders.Checked = 0
        Else
            MenuCropBorders.Checked = 1
        End If
        Select Case FlagGestioneBackgroundPeriferico
            Case 0
                MenuPeripheralBlackBackground.Checked = 0
                MenuPeripheralWhiteBackground.Checked = 0
            Case 1
                MenuPeripheralBlackBackground.Checked = 0
                MenuPeripheralWhiteBackground.Checked = 1
            Case 2
                MenuPeripheralBlackBackground.Checked = 1
                MenuPeripheralWhiteBackground.Checked = 0
        End Select
        SogliaOn()
    End Sub

#End Region

#Region "(OK) Image adjustments"

    ''' <summary>
    ''' FlagReturnFromAdjustment is reset before the dialog, so only a change reported during this
    ''' dialog, not a stale True from an earlier one, leads to reprocessing. ShowDialog is called
    ''' late-bound through an Object variable.
    ''' </summary>
    Private Sub MenuItemAdjustmentsTestImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemImageAdjustmentsTestImage.Click
        FlagEnableApplyImageAdjustments = True
        FlagReturnFromAdjustment = False
        Dim NewForm As Object = New FormCambiaAttributiImmagine
        Me.Visible = False
        NewForm.showdialog()
        Me.Visible = True
        ' The wait form is shown whatever the dialog returned and is closed at the end on every
        ' branch.
        GlobalWaitForm = New FormAttendereNew
        TipoFormAttendere = 2 'image processing!
        GlobalWaitForm.Show()
        If FlagReturnFromAdjustment = True Then
            If FlagTestImageFile = True Then
                '***************************** Acquisizione immagine: *****************     
                ReadBMPFormAutoCount()

                '**************************************** Attivazione soglie: ******************************** 
                SogliaOn()
                ' DoEvents lets the wait form and picture box repaint while processing finishes.
                Application.DoEvents()
            Else
                'SOGLIE 
                FlagForceTester = True
                PassaAllaVideataSelezionata(NumeroPaginaAttiva)
                Application.DoEvents()
                FlagForceTester = False
            End If
        End If
        GlobalWaitForm.Close()
    End Sub

#End Region

End Class
