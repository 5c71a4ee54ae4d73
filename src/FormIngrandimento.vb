' Shows an enlarged image in one of two modes chosen by Automorf1.TipoFormIngrandimento. Mode 0 is
' a 500-pixel preview: a left click, Esc or losing focus closes it, and a right click reports the
' screen colour under the cursor. Mode 1 is a 600-pixel measuring view. Each pair of left clicks
' defines a horizontal diameter and derives a vertical one, and both are kept in parallel arrays.
' A right click shows the mean ellipse area, then can append the results to Automorf1's global
' arrays, rewrite the area file and close. Overlays are drawn straight onto the picture box, so
' each Refresh erases them and RidisegnaCroci must repaint them from the stored arrays.
Option Strict On

Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Math

Public Class FormIngrandimento


    ''' <summary>
    ''' While this is False, every mouse click in the picture box only beeps and is otherwise
    ''' ignored.
    ''' </summary>
    Private FlagStopDisplayAlternatoFormIngrandimento As Boolean = True

    ''' <summary>
    ''' Spacebar state in mode 1: True means the overlays have been wiped by a Refresh, and False
    ''' means they have been redrawn from the stored arrays.
    ''' </summary>
    Private FlagToggleDisplay As Boolean = False

    ''' <summary>
    ''' Points of the measurement in progress: 1 and 2 are the ends of the horizontal diameter, and
    ''' 3 and 4 are the ends of the vertical diameter built from them.
    ''' </summary>
    Private X1 As Integer = 0
    Private Y1 As Integer = 0
    Private X2 As Integer = 0
    Private Y2 As Integer = 0
    Private X3 As Integer = 0
    Private Y3 As Integer = 0
    Private X4 As Integer = 0
    Private Y4 As Integer = 0

    ''' <summary>
    ''' Number of left clicks taken for the measurement in progress: 0 when idle, 1 after the first
    ''' point. Every path through the second click sets it back to 0.
    ''' </summary>
    Private PointsCounter As Byte = 0
    Private PointsCounter2 As Byte = 0

    ''' <summary>
    ''' Diameters of the measurement in progress, scaled from pixels by Automorf1.PixelX / 6.
    ''' </summary>
    Private DiametroOrizzontaleLoc As Single = 0
    Private DiametroVerticaleLoc As Single = 0
    ''' <summary>
    ''' Count of completed measurements in this session, and the highest filled index of every
    ''' per-measurement array.
    ''' </summary>
    Private NumeroRettangoliMisuratiLoc As Integer

    ''' <summary>
    ''' Indexes from 1 up hold measurements. Index 0 is never written, because the count is raised
    ''' before each store.
    ''' </summary>
    Dim ArrayDiametriOrizzontaliLoc() As Single
    Dim ArrayDiametriVerticaliLoc() As Single

    ''' <summary>
    ''' Pixel coordinates of the four points of each stored measurement, indexed like the diameter
    ''' arrays. RidisegnaCroci redraws from them, and the Ctrl editing path searches and changes
    ''' them.
    ''' </summary>
    Dim AccumulaX1() As Integer
    Dim AccumulaX2() As Integer
    Dim AccumulaX3() As Integer
    Dim AccumulaX4() As Integer
    Dim AccumulaY1() As Integer
    Dim AccumulaY2() As Integer
    Dim AccumulaY3() As Integer
    Dim AccumulaY4() As Integer

    Dim PixelColor As Color

    ''' <summary>
    ''' Set while the colour message box is open, so the Deactivate it causes does not close the
    ''' mode-0 form.
    ''' </summary>
    Dim FlagInibizioneChiusura As Boolean = False


    ''' <summary>
    ''' Taken from the picture box image at load; MouseDown reads its size on every click.
    ''' </summary>
    Dim FormIngrandimentoLocalBitmap As Bitmap


    ''' <summary>
    ''' Clears Automorf1's modifier flags and return code, and gives every per-measurement array
    ''' indexes 0 to 200 (201 slots).
    ''' </summary>
    Private Sub FormIngrandimento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Automorf1.AltPress = False
        Automorf1.CtrlPress = False
        Automorf1.ReturnFormIngrandimento = 0

        NumeroRettangoliMisuratiLoc = 0

        ReDim ArrayDiametriOrizzontaliLoc(200)
        ReDim ArrayDiametriVerticaliLoc(200)

        ReDim AccumulaX1(200)
        ReDim AccumulaX2(200)
        ReDim AccumulaX3(200)
        ReDim AccumulaX4(200)
        ReDim AccumulaY1(200)
        ReDim AccumulaY2(200)
        ReDim AccumulaY3(200)
        ReDim AccumulaY4(200)

        SettaColoriForm()


        Me.TopMost = True

        ImmagineFormImmagineIngrandita.Top = 0
        ImmagineFormImmagineIngrandita.Left = 0

        ' Only modes 0 and 1 size the picture box and the form. Any other value leaves the sizes
        ' unchanged and the bitmap unset.
        Select Case Automorf1.TipoFormIngrandimento

            Case 0

                ImmagineFormImmagineIngrandita.Visible = True

                ImmagineFormImmagineIngrandita.Width = 500
                ImmagineFormImmagineIngrandita.Height = 500
                Me.Width = ImmagineFormImmagineIngrandita.Width
                Me.Height = ImmagineFormImmagineIngrandita.Height

                FormIngrandimentoLocalBitmap = CType(ImmagineFormImmagineIngrandita.Image, Bitmap)

            Case 1

                ImmagineFormImmagineIngrandita.Visible = True

                ImmagineFormImmagineIngrandita.Width = 600
                ImmagineFormImmagineIngrandita.Height = 600
                Me.Width = ImmagineFormImmagineIngrandita.Width
                Me.Height = ImmagineFormImmagineIngrandita.Height

                FormIngrandimentoLocalBitmap = CType(ImmagineFormImmagineIngrandita.Image, Bitmap)

        End Select

        ImmagineFormImmagineIngrandita.Focus()

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImmagineFormImmagineIngrandita.MouseDown

        ' PressedButtonLoc is the MouseButtons value divided by 1048576, which gives 1 for left, 2
        ' for right, 4 for middle, 8 and 16 for the extra buttons; e.g. Right is 2097152 \ 1048576
        ' = 2.
        Dim PressedButtonLoc As Short
        Dim OnMouseXLoc As Integer
        Dim OnMouseYLoc As Integer

        Dim PointSquareLoc As Integer
        Dim PointRectangleLoc As Integer

        Dim i As Integer = 0
        Dim ip As Integer

        Dim LabelCountRectangles As String
        Dim LabelMeanAreaEstimated As String

        Dim MeanAreaLoc As Single = 0.0

        Dim DeltaXLoc As Double
        Dim DeltaYLoc As Double

        Dim NumeroCroceLoc As Integer
        Dim NumeroPuntoLoc As Byte

        Dim ImageWidthLocal As Integer = CInt(FormIngrandimentoLocalBitmap.Width) ' Dimensions of image
        Dim ImageHeightLocal As Integer = CInt(FormIngrandimentoLocalBitmap.Height)


        '*** verifico che non sta avvenendo 
        '*** uno stop di display periodico alternato dovuto ad altro form attivo

        If FlagStopDisplayAlternatoFormIngrandimento = False Then
            Beep()
            Exit Sub
        End If


        'Your program should check for various conditions such as right mouse button or middle mouse button generating the event. For this purpose, it can use the Button enumerator in the MouseEventArgs arguments.

        PressedButtonLoc = CType(e.Button \ 1048576, Short)
        '1 = left mouse button
        '2 = right mouse button
        '4 = middle mouse button
        '8 = XButton1
        '16 = XButton2

        OnMouseXLoc = e.X
        OnMouseYLoc = e.Y

        ' PointSquareLoc is half of Automorf1.PointSquareGlob, rounded, and PointRectangleLoc
        ' starts at five times that. The second-point branch overwrites PointRectangleLoc before
        ' using it.
        PointSquareLoc = CInt(Automorf1.PointSquareGlob / 2.0)
        PointRectangleLoc = PointSquareLoc * 5


        ' Updates Automorf1.CtrlPress, which chooses between the measuring path and the
        ' point-editing path below.
        Automorf1.VerificaPressioneShiftAltCtrl()


        Select Case Automorf1.TipoFormIngrandimento

            Case 0

                'left -> close of form
                If PressedButtonLoc = 1 Then

                    Me.Close()

                ElseIf PressedButtonLoc = 2 Then    'get color

                    ' Keeps Deactivate from closing the form while the MsgBox takes the focus.
                    FlagInibizioneChiusura = True

                    ' Copies the single screen pixel at the current cursor position into a 1x1
                    ' bitmap, so the colour is read from the screen rather than from the picture
                    ' box image.
                    Dim pos As Point = System.Windows.Forms.Control.MousePosition

                    Dim b As New Bitmap(1, 1)
                    Dim g As Graphics = Graphics.FromImage(b)
                    g.CopyFromScreen(pos, New Point(0, 0), New Size(1, 1))

                    Dim c As Color = b.GetPixel(0, 0)
                    g.Dispose()
                    b.Dispose()
                    Dim sRGB As String = c.ToString()

                    MsgBox(sRGB)

                    FlagInibizioneChiusura = False

                Else

                    'other button no action

                End If


            Case 1

                '1 = left mouse button
                '2 = right mouse button


                If Automorf1.CtrlPress = False Then


#Region "          **** MANAGEMENT MEASURING RECTANGLES *****"


                    ' Left clicks build one measurement in two steps. The first click stores point
                    ' 1, and the second validates point 2 and then derives, stores and redraws the
                    ' whole measurement.
                    If PressedButtonLoc = 1 Then

                        PointsCounter = CByte(PointsCounter + 1)

                        Select Case PointsCounter

                            Case 1

                                X1 = e.X
                                Y1 = e.Y

                                ' A click in pixel column 0 is treated as no point and cancels the
                                ' measurement.
                                If X1 = 0 Then
                                    Call RiinizializzaPunti()
                                    Exit Sub
                                End If

                                Call MyDrawCross(X1, Y1, Color.Red)
                                Exit Sub

                            Case 2

                                ' Point 2 must be at least 5 pixels to the right of point 1 and
                                ' within 5 pixels vertically. Otherwise a warning is shown, the
                                ' counter resets, and the stored overlays are repainted after the
                                ' Refresh.
                                If e.X - X1 < 5 Then
                                    Beep()
                                    Automorf1.MsgFormMessage = "WARNING: SECOND POINT MUST BE TO THE RIGHT OF THE FIRST POINT"
                                    Automorf1.ButtonsFormMessage = 31
                                    Automorf1.ApriFormMessage(1)
                                    PointsCounter = 0
                                    ImmagineFormImmagineIngrandita.Refresh()
                                    Call RidisegnaCroci()
                                    Exit Sub
                                End If


                                If Abs(Y1 - e.Y) > 5 Then
                                    Beep()
                                    Automorf1.MsgFormMessage = "WARNING: SECOND POINT MUST BE ALONG A HORIZONTAL LINE"
                                    Automorf1.ButtonsFormMessage = 31
                                    Automorf1.ApriFormMessage(1)
                                    PointsCounter = 0
                                    ImmagineFormImmagineIngrandita.Refresh()
                                    Call RidisegnaCroci()
                                    Exit Sub
                                End If

                                ' Y2 is snapped to Y1, so the horizontal diameter has no vertical
                                ' component.
                                X2 = e.X
                                Y2 = Y1


                                If X2 = 0 Then
                                    Call RiinizializzaPunti()
                                    Exit Sub
                                End If

                                ' Pixel distances are scaled by PixelX / 6; e.g. X1 = 100, X2 =
                                ' 160 and PixelX = 0.5 give DeltaX = 60 * 0.5 / 6 = 5 and DeltaY =
                                ' 0, so the diameter is 5.
                                DeltaXLoc = Abs(X1 - X2) * Automorf1.PixelX / 6.0
                                DeltaYLoc = Abs(Y1 - Y2) * Automorf1.PixelX / 6.0

                                DiametroOrizzontaleLoc = CSng(Sqrt(Pow(DeltaXLoc, 2) + Pow(DeltaYLoc, 2)))

                                If DiametroOrizzontaleLoc = 0 Then
                                    Call RiinizializzaPunti()
                                    Exit Sub
                                End If

                                Call MyDrawCross(X2, Y2, Color.Red)

                                Call MyDrawLine(X1, Y1, X2, Y2, Color.Red)

                                ' Builds a vertical segment as long as the horizontal one,
                                ' crossing it at its midpoint. E.g. X1 = 100, Y1 = 200, X2 = 160
                                ' gives a half length of 30, X3 = X4 = 130, Y3 = 170, Y4 = 230.
                                PointRectangleLoc = CInt(Abs(X2 - X1) / 2.0)

                                X3 = X1 + PointRectangleLoc
                                X4 = X3

                                Y3 = Y1 - PointRectangleLoc
                                Y4 = Y3 + PointRectangleLoc * 2


                                Call MyDrawCross(X3, Y3, Color.LightGreen)
                                Call MyDrawCross(X4, Y4, Color.LightGreen)

                                MyDrawLine(X3, Y3, X4, Y4, Color.LightGreen)


                                DeltaXLoc = Abs(X3 - X4) * Automorf1.PixelX / 6.0
                                DeltaYLoc = Abs(Y3 - Y4) * Automorf1.PixelX / 6.0

                                DiametroVerticaleLoc = CSng(Sqrt(Pow(DeltaXLoc, 2) + Pow(DeltaYLoc, 2)))

                                If DiametroVerticaleLoc = 0 Then
                                    Call RiinizializzaPunti()
                                    Exit Sub
                                End If

                                ' The count is raised before storing, so data sits at indexes 1 to
                                ' count.
                                NumeroRettangoliMisuratiLoc = NumeroRettangoliMisuratiLoc + 1

                                ' When the count passes the upper bound, all ten arrays double
                                ' together and keep their contents. E.g. measurement 201 finds
                                ' bound 200 and grows every array to bound 400, so indexes stay
                                ' aligned across them.
                                If NumeroRettangoliMisuratiLoc > UBound(ArrayDiametriOrizzontaliLoc) Then
                                    Dim NuovoLimiteLoc As Integer = UBound(ArrayDiametriOrizzontaliLoc) * 2
                                    ReDim Preserve ArrayDiametriOrizzontaliLoc(NuovoLimiteLoc)
                                    ReDim Preserve ArrayDiametriVerticaliLoc(NuovoLimiteLoc)
                                    ReDim Preserve AccumulaX1(NuovoLimiteLoc)
                                    ReDim Preserve AccumulaX2(NuovoLimiteLoc)
                                    ReDim Preserve AccumulaX3(NuovoLimiteLoc)
                                    ReDim Preserve AccumulaX4(NuovoLimiteLoc)
                                    ReDim Preserve AccumulaY1(NuovoLimiteLoc)
                                    ReDim Preserve AccumulaY2(NuovoLimiteLoc)
                                    ReDim Preserve AccumulaY3(NuovoLimiteLoc)
                                    ReDim Preserve AccumulaY4(NuovoLimiteLoc)
                                End If

                                ArrayDiametriOrizzontaliLoc(NumeroRettangoliMisuratiLoc) = DiametroOrizzontaleLoc
                                ArrayDiametriVerticaliLoc(NumeroRettangoliMisuratiLoc) = DiametroVerticaleLoc

                                AccumulaX1(NumeroRettangoliMisuratiLoc) = X1
                                AccumulaX2(NumeroRettangoliMisuratiLoc) = X2
                                AccumulaX3(NumeroRettangoliMisuratiLoc) = X3
                                AccumulaX4(NumeroRettangoliMisuratiLoc) = X4
                                AccumulaY1(NumeroRettangoliMisuratiLoc) = Y1
                                AccumulaY2(NumeroRettangoliMisuratiLoc) = Y2
                                AccumulaY3(NumeroRettangoliMisuratiLoc) = Y3
                                AccumulaY4(NumeroRettangoliMisuratiLoc) = Y4

                                RidisegnaCroci()

                                Call RiinizializzaPunti()
                                Exit Sub

                        End Select

                    End If

                    ' A right click with at least one stored measurement summarises and optionally
                    ' saves. With none, it does nothing.
                    If PressedButtonLoc = 2 Then  'rigth mouse

                        If NumeroRettangoliMisuratiLoc > 0 Then

                            MeanAreaLoc = 0.0

                            ' Each measurement counts as an ellipse with area π·(h/2)·(v/2); e.g.
                            ' diameters 10 and 6 give 5·3·π ≈ 47.12. The session mean is the sum
                            ' divided by the count.
                            For i = 1 To NumeroRettangoliMisuratiLoc

                                '*** ELLISSE
                                Dim EllipseAreaLoc As Single = CSng((ArrayDiametriOrizzontaliLoc(i) / 2) * (ArrayDiametriVerticaliLoc(i) / 2) * Math.PI)
                                MeanAreaLoc = MeanAreaLoc + EllipseAreaLoc

                            Next


                            Dim MeanAreaRounded As Single = CSng(MeanAreaLoc / NumeroRettangoliMisuratiLoc)

                            LabelCountRectangles = "N° OF MEASURES =" & Str(NumeroRettangoliMisuratiLoc)

                            LabelMeanAreaEstimated = "ESTIMATED MEAN AREA =" & Str(MeanAreaRounded) & " µ²"

                            Automorf1.MsgFormMessage = LabelCountRectangles & Chr(10) & LabelMeanAreaEstimated
                            Automorf1.ButtonsFormMessage = 11
                            Automorf1.ApriFormMessage(1)

                            ' A response of 1 saves. Any other response discards this session's
                            ' measurements.
                            If Automorf1.ResponseFormMessage = 1 Then

                                'record measured

                                ip = Automorf1.NumeroRettangoliMisuratiGlob + 1


                                ' Appends the session's diameters after the global entries already
                                ' present, starting at index NumeroRettangoliMisuratiGlob + 1.
                                For i = 1 To NumeroRettangoliMisuratiLoc

                                    Automorf1.ArrayDiametriOrizzontaliGlob(ip) = ArrayDiametriOrizzontaliLoc(i)
                                    Automorf1.ArrayDiametriVerticaliGlob(ip) = ArrayDiametriVerticaliLoc(i)

                                    ip = ip + 1

                                Next


                                ' The global count must grow only after the copy, because the
                                ' copy's start index is derived from the old count.
                                Automorf1.NumeroRettangoliMisuratiGlob = Automorf1.NumeroRettangoliMisuratiGlob + NumeroRettangoliMisuratiLoc

                                Dim hf As Integer

                                hf = FreeFile()

                                ' The binary file holds the common header, then the global count,
                                ' then each global measurement as a horizontal and a vertical
                                ' Single, in that order.
                                FileOpen(hf, Automorf1.NomeFileAreaLinfocitaria, OpenMode.Binary, OpenAccess.Write)

                                Automorf1.WriteFileCommonHeader(hf)
                                FilePut(hf, Automorf1.NumeroRettangoliMisuratiGlob)

                                MeanAreaLoc = 0.0

                                ' The saved mean area is recomputed over every global measurement,
                                ' not only over this session.
                                For i = 1 To Automorf1.NumeroRettangoliMisuratiGlob

                                    FilePut(hf, Automorf1.ArrayDiametriOrizzontaliGlob(i))
                                    FilePut(hf, Automorf1.ArrayDiametriVerticaliGlob(i))


                                    '*** ELLISSE
                                    Dim EllipseAreaLoc As Single = CSng((Automorf1.ArrayDiametriOrizzontaliGlob(i) / 2) * (Automorf1.ArrayDiametriVerticaliGlob(i) / 2) * Math.PI)

                                    MeanAreaLoc = MeanAreaLoc + EllipseAreaLoc

                                Next

                                FileClose(hf)


                                ' Stored as a trimmed string of the global mean, after
                                ' Automorf1.ArrotondaADueCifre.
                                Automorf1.MeanAreaGlobalString = Automorf1.ArrotondaADueCifre(Trim(Str(CSng(MeanAreaLoc / Automorf1.NumeroRettangoliMisuratiGlob))))

                                Call RiinizializzaPunti()


                                ' A return code of 1 marks that measurements were saved. The
                                ' decline path sets it to 0.
                                Automorf1.ReturnFormIngrandimento = 1

                                Me.Close()
                                Exit Sub

                            Else

                                ' Declining erases the overlays and sets the count to 0. Old array
                                ' values stay but are overwritten by later measurements.
                                ImmagineFormImmagineIngrandita.Refresh()

                                Call RiinizializzaPunti()

                                NumeroRettangoliMisuratiLoc = 0

                                Automorf1.ReturnFormIngrandimento = 0

                                Exit Sub

                            End If


                        End If

                    End If

#End Region

                Else    '*** (If Automorf1.CtrlPress = False Then)
                    '*******************************************************
                    '*** Automorf1.CtrlPress = True - TASTO CTRL PREMUTO ***
                    '*******************************************************


                    If Automorf1.CtrlPress = True Then

                        ' With Ctrl held, a left click drops any half-built measurement and moves
                        ' the stored point nearest the cursor to the click position.
                        If PressedButtonLoc = 1 Then

                            PointsCounter = 0

                            RidisegnaCroci()

                            If NumeroRettangoliMisuratiLoc > 0 Then

                                TrovaPuntoPiuVicinoAlMouse(e.X, e.Y, NumeroCroceLoc, NumeroPuntoLoc)

                                If NumeroCroceLoc <> 0 And NumeroPuntoLoc <> 0 Then

                                    ModificaPuntoCroce(e.X, e.Y, NumeroCroceLoc, NumeroPuntoLoc)

                                    RidisegnaCroci()

                                    NumeroCroceLoc = 0

                                    Exit Sub

                                End If

                            End If

                        End If

                        ' With Ctrl held, a right click closes without saving.
                        If PressedButtonLoc = 2 Then
                            Me.Close()
                        End If

                    End If
                End If  '*** (If Automorf1.CtrlPress = False Then)

        End Select

    End Sub

    '******************************************************************
    '*** MODULE 2
    '******************************************************************


    '******************************************************************
    '*** MODULE 2.1
    '******************************************************************



    Private Sub MyDrawCross(ByVal X1 As Integer, ByVal Y1 As Integer, ByVal ColorLoc As Color)

        ' Drawing through CreateGraphics is not kept by the picture box, so any Refresh or repaint
        ' erases it. The cross spans 9 pixels each way with a 3-pixel pen.
        Dim g As Graphics = Me.ImmagineFormImmagineIngrandita.CreateGraphics()   'crea una isola di pixel sopra il picturebox 
        Dim p As New Pen(ColorLoc, 3)

        g.DrawLine(p, X1 - 4, Y1, X1 + 4, Y1)
        g.DrawLine(p, X1, Y1 - 4, X1, Y1 + 4)
        p.Dispose()
        g.Dispose()


    End Sub

    Private Sub MyDrawLine(ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer, _
                            ByVal ColorLoc As Color)

        Dim g As Graphics = Me.ImmagineFormImmagineIngrandita.CreateGraphics()   'crea una isola di pixel sopra il picturebox 
        Dim p As New Pen(ColorLoc, 3)

        g.DrawLine(p, X1, Y1, X2, Y2)
        p.Dispose()
        g.Dispose()


    End Sub

    ''' <summary>
    ''' Clears only the measurement in progress. Stored measurements and their count are untouched.
    ''' </summary>
    Private Sub RiinizializzaPunti()

        '**************
        ' inizializazione punti
        '*************

        PointsCounter = 0

        DiametroOrizzontaleLoc = 0
        DiametroVerticaleLoc = 0


        X1 = 0
        Y1 = 0
        X2 = 0
        Y2 = 0

        X3 = 0
        Y3 = 0
        X4 = 0
        Y4 = 0


    End Sub

#Region "Modify Point"

    ''' <summary>
    ''' Uses Manhattan distance, |dx| + |dy|, over all four points of every stored measurement.
    ''' Because only a strictly smaller distance replaces the best so far, a tie keeps the earlier
    ''' measurement and the lower point number. Both outputs stay 0 when there are no measurements.
    ''' </summary>
    Private Sub TrovaPuntoPiuVicinoAlMouse(ByVal XLoc As Integer, ByVal YLoc As Integer, ByRef NumeroCroceLoc As Integer, ByRef NumeroPuntoLoc As Byte)

        '
        '
        ' TrovaPuntoPiuVicinoAlMouse: cerca tra le croci dei rettangoli misurati
        '                       il punto piu vicino al puntatore del mouse e
        '                       setta la variabile con il numero di croce piu vicina al 
        '                       mouse e la variabile col numero di punto piu vicino al mouse sulla 
        '                       croce.
        ' Viene chiamata da: PictureBox1_MouseDown                      
        
        Dim NumeroRettangoloLoc As Integer
        Dim DeltaX1 As Integer
        Dim DeltaX2 As Integer
        Dim DeltaX3 As Integer
        Dim DeltaX4 As Integer
        Dim DeltaY1 As Integer
        Dim DeltaY2 As Integer
        Dim DeltaY3 As Integer
        Dim DeltaY4 As Integer

        Dim DeltaPunto1 As Integer
        Dim DeltaPunto2 As Integer
        Dim DeltaPunto3 As Integer
        Dim DeltaPunto4 As Integer

        Dim MenoreDelta As Integer

        ' Starts at 999999 so that the first point checked always becomes the nearest.
        MenoreDelta = 999999
        NumeroPuntoLoc = 0
        NumeroCroceLoc = 0

        '*********

        For NumeroRettangoloLoc = 1 To NumeroRettangoliMisuratiLoc


            DeltaX1 = Abs(AccumulaX1(NumeroRettangoloLoc) - XLoc)
            DeltaX2 = Abs(AccumulaX2(NumeroRettangoloLoc) - XLoc)
            DeltaX3 = Abs(AccumulaX3(NumeroRettangoloLoc) - XLoc)
            DeltaX4 = Abs(AccumulaX4(NumeroRettangoloLoc) - XLoc)

            DeltaY1 = Abs(AccumulaY1(NumeroRettangoloLoc) - YLoc)
            DeltaY2 = Abs(AccumulaY2(NumeroRettangoloLoc) - YLoc)
            DeltaY3 = Abs(AccumulaY3(NumeroRettangoloLoc) - YLoc)
            DeltaY4 = Abs(AccumulaY4(NumeroRettangoloLoc) - YLoc)

            DeltaPunto1 = DeltaX1 + DeltaY1
            DeltaPunto2 = DeltaX2 + DeltaY2
            DeltaPunto3 = DeltaX3 + DeltaY3
            DeltaPunto4 = DeltaX4 + DeltaY4

            If DeltaPunto1 < MenoreDelta Then
                MenoreDelta = DeltaPunto1
                NumeroCroceLoc = NumeroRettangoloLoc
                NumeroPuntoLoc = 1
            End If
            If DeltaPunto2 < MenoreDelta Then
                MenoreDelta = DeltaPunto2
                NumeroCroceLoc = NumeroRettangoloLoc
                NumeroPuntoLoc = 2
            End If
            If DeltaPunto3 < MenoreDelta Then
                MenoreDelta = DeltaPunto3
                NumeroCroceLoc = NumeroRettangoloLoc
                NumeroPuntoLoc = 3
            End If
            If DeltaPunto4 < MenoreDelta Then
                MenoreDelta = DeltaPunto4
                NumeroCroceLoc = NumeroRettangoloLoc
                NumeroPuntoLoc = 4
            End If
        Next

        '********

    End Sub

    Private Sub ModificaPuntoCroce(ByVal PuntoXLoc As Integer, ByVal PuntoYLoc As Integer, ByVal NumeroCroceLoc As Integer, ByVal NumeroPuntoLoc As Byte)

        '
        '
        ' ModificaPuntoCroce: sposta il punto scelto della croce
        '   punti 1 e 2 = x del diametro orizzontale
        '   punti 3 e 4 = y del diametro verticale
        '               
        ' viene chiamata da: PictureBox1_MouseDown           

        ImmagineFormImmagineIngrandita.Refresh()

        Select Case NumeroPuntoLoc
            Case 1
                AccumulaX1(NumeroCroceLoc) = PuntoXLoc
            Case 2
                AccumulaX2(NumeroCroceLoc) = PuntoXLoc
            Case 3
                AccumulaY3(NumeroCroceLoc) = PuntoYLoc
            Case 4
                AccumulaY4(NumeroCroceLoc) = PuntoYLoc

        End Select

    End Sub

#End Region

#Region "Ridisegna Croci"
    ''' <summary>
    ''' Repaints every stored measurement: red crosses and line for the horizontal diameter, green
    ''' for the vertical one, then a yellow filled ellipse drawn last on top of them.
    ''' </summary>
    Private Sub RidisegnaCroci()

        Dim i As Integer
        Dim X_Ellipse As Single
        Dim Y_Ellipse As Single
        Dim Width_Ellipse As Single
        Dim Height_Ellipse As Single

        For i = 1 To NumeroRettangoliMisuratiLoc

            MyDrawCross(AccumulaX1(i), AccumulaY1(i), Color.Red)
            MyDrawCross(AccumulaX2(i), AccumulaY2(i), Color.Red)

            MyDrawLine(AccumulaX1(i), AccumulaY1(i), AccumulaX2(i), AccumulaY2(i), Color.Red)

            MyDrawCross(AccumulaX3(i), AccumulaY3(i), Color.LightGreen)
            MyDrawCross(AccumulaX4(i), AccumulaY4(i), Color.LightGreen)

            MyDrawLine(AccumulaX3(i), AccumulaY3(i), AccumulaX4(i), AccumulaY4(i), Color.LightGreen)

            ' The ellipse's bounding box runs horizontally from point 1 to point 2 and vertically
            ' from point 3 to point 4; e.g. X 100 to 160 and Y 170 to 230 give a 60 by 60 box at
            ' (100, 170).
            X_Ellipse = AccumulaX1(i)
            Y_Ellipse = AccumulaY3(i)
            Width_Ellipse = AccumulaX2(i) - AccumulaX1(i)
            Height_Ellipse = AccumulaY4(i) - AccumulaY3(i)

            Dim BrushLoc As SolidBrush

            BrushLoc = New SolidBrush(Color.Yellow)

            Using gLoc As Graphics = ImmagineFormImmagineIngrandita.CreateGraphics()
                gLoc.FillEllipse(BrushLoc, _
                            New Rectangle(CInt(X_Ellipse), CInt(Y_Ellipse), CInt(Width_Ellipse), CInt(Height_Ellipse)))
            End Using

            BrushLoc.Dispose()

        Next

        ' Lets pending window messages be processed before the handler returns.
        Application.DoEvents()

    End Sub

#End Region

    ''' <summary>
    ''' Only mode 0 closes when it loses focus, and only while no colour message box is open. Mode 1
    ''' stays open.
    ''' </summary>
    Private Sub FormIngrandimento_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate


        Select Case Automorf1.TipoFormIngrandimento

            Case 0


                If FlagInibizioneChiusura = False Then
                    Me.Close()
                End If
            Case 1

        End Select


    End Sub

    Private Sub SettaColoriForm()

        ' The shared background colour is kept as an OLE colour value and converted here.
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)

    End Sub

    ''' <summary>
    ''' Both button handlers set return code 1 and close, the same signal as a completed save.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Automorf1.ReturnFormIngrandimento = 1
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Automorf1.ReturnFormIngrandimento = 1
        Me.Close()

    End Sub

    ''' <summary>
    ''' Esc (key code 27) closes mode 0 at once. In mode 1 it asks for confirmation only when
    ''' unsaved measurements exist, and spacebar (32) toggles the overlays.
    ''' </summary>
    Private Sub FormIngrandimento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim KeyCodeLoc As Short

        KeyCodeLoc = CShort(e.KeyCode)

        '**********************************
        '*** ESC=27                      

        '********************************

        Select Case Automorf1.TipoFormIngrandimento

            Case 0
                If KeyCodeLoc = 27 Then
                    Me.Close()
                End If

            Case 1

                '**********************************
                '*** ESC=27  
                If KeyCodeLoc = 27 Then

                    If NumeroRettangoliMisuratiLoc > 0 Then

                        Automorf1.MsgFormMessage = "DO YOU WANT TO EXIT WITHOUT SAVING?"
                        Automorf1.ButtonsFormMessage = 11
                        Automorf1.ApriFormMessage(1)

                        ' A response of 1 closes and discards the measurements. Otherwise the
                        ' overlays are repainted, because the message box's Refresh cleared them.
                        If Automorf1.ResponseFormMessage = 1 Then
                            Me.Close()
                        Else
                            ImmagineFormImmagineIngrandita.Refresh()
                            Call RidisegnaCroci()
                        End If

                    Else

                        Me.Close()

                    End If

                End If

                ' Hiding uses Refresh to wipe the overlays, and showing redraws them from the
                ' arrays. Nothing stored changes either way.
                If KeyCodeLoc = 32 Then      'SPACEBAR

                    If FlagToggleDisplay = False Then

                        FlagToggleDisplay = True

                        ImmagineFormImmagineIngrandita.Refresh()

                    Else

                        FlagToggleDisplay = False

                        Call RidisegnaCroci()

                    End If

                End If

                '********************************        

        End Select


    End Sub


End Class
