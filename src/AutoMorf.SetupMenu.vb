' Handles two jobs for the main form: measuring a line between two points clicked on the output
' image, and the setup menus. In the measurement, a left click sets the first point and a right
' click sets the second. Each click draws a cross on MyBitmapOutput. Once both points exist, the
' handler also draws the segment between them and shows its calibrated length in the caption. Most
' menu handlers follow the same pattern: set a shared flag, check the clicked item and uncheck its
' siblings, then persist with SalvaSetup. Calibration, enhancement and the no-calibration item
' also reload through CaricaAutomorf. Objective selection goes through
' CommonSetCalibrationAtStartup, which refuses an objective whose stored pixel sizes are zero.
Option Compare Text

Partial Public Class AutoMorf
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu items for illumination colour and image enhancement. Declaring them WithEvents is what
    ''' lets the Handles clauses of the handlers further down bind to their Click events.
    ''' </summary>
    Friend WithEvents MenuItem170 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem171 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem173 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem172 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem176 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem177 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem178 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem174 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem175 As System.Windows.Forms.MenuItem

#Region " FUNZIONI UTENTE "
    'IMMISSIONE DEL PRIMO O DEL SECONDO PUNTO (RIFERIMENTO)
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        ' Any runtime error, such as SetPixel called with a coordinate outside the bitmap, jumps
        ' to MyErr and ends the sub silently. The image refresh and the final caption update are
        ' then skipped, and any pixels already set stay drawn.
        On Error GoTo MyErr

        ' Length starts at 0 and is only assigned inside the line-drawing block, so a click that
        ' does not complete a pair reports a length of 0.
        Dim MyColor As Color, Length As Double
        Dim Nsq As Integer, X1 As Integer, Y1 As Integer, X2 As Integer, Y2 As Integer
        Dim DX As Integer, DY As Integer, MyX As Integer, MyY As Integer, Title As String
        Dim OppX As Double, OppY As Double
        Dim Xq As Integer, Yq As Integer

        ' The unit shown in the caption depends only on FlagRetinoCaricato: "micron" when it is
        ' false, "pixel" when it is true.
        If Not (FlagRetinoCaricato) Then
            Title = "micron"
        Else
            Title = "pixel"
        End If

        MyX = e.X
        MyY = e.Y
        ' InitialX and InitialY keep the raw click position in control coordinates, before any
        ' doubling.
        InitialX = MyX : InitialY = MyY

        ' Both bounds are inclusive, so a click exactly at Width or Height still passes. Clicks
        ' outside skip all drawing but still reach the caption update below.
        If (MyX >= 0 And MyX <= MyBitmapOutput.Width) And (MyY >= 0 And MyY <= MyBitmapOutput.Height) Then

            ' Buttons other than left and right match no case, so both stored points stay as they
            ' were and MyColor keeps its default value.
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    MyColor = Color.Blue
                    Me.Text = "X = " & Str(MyX) & " -  Y = " & Str(MyY)
                    Point1X = MyX : Point1Y = MyY
                    ' Clearing the second point means the segment is drawn again only after a new
                    ' right click. This makes a left click always start a new measurement.
                    Point2X = -1 : Point2Y = -1

                Case MouseButtons.Right
                    MyColor = Color.Red
                    Me.Text = "X = " & Str(MyX) & " -  Y = " & Str(MyY)
                    ' A right click replaces only the second point, so repeated right clicks
                    ' re-measure from the same first point.
                    Point2X = MyX : Point2Y = MyY
            End Select

            'Trasformo le coordinate
            Xq = MyX * 2
            ' Drawing uses doubled coordinates. For example, a click at (10, 20) becomes the
            ' centre (20, 40) on the bitmap.
            Yq = MyY * 2

            'TRACCIO LE CROCI (QUADRATO DI MATRICE 13X13 PIXEL)
            If (MyX >= 6 And MyX < (MyBitmapOutput.Width - 6)) And (MyY >= 6 And MyY < (MyBitmapOutput.Height - 6)) Then

                ' The cross has a centre pixel plus four diagonal arms and four straight arms of 6
                ' pixels each, giving a 13x13 footprint. With centre (20, 40) it spans x 14..26
                ' and y 34..46. The guard keeps the click at least 6 from the left and top edges
                ' and more than 6 from the right and bottom edges.
                MyBitmapOutput.SetPixel(Xq, Yq, MyColor)

                'X
                MyBitmapOutput.SetPixel(Xq - 1, Yq - 1, MyColor)
                MyBitmapOutput.SetPixel(Xq - 2, Yq - 2, MyColor)
                MyBitmapOutput.SetPixel(Xq - 3, Yq - 3, MyColor)
                MyBitmapOutput.SetPixel(Xq - 4, Yq - 4, MyColor)
                MyBitmapOutput.SetPixel(Xq - 5, Yq - 5, MyColor)
                MyBitmapOutput.SetPixel(Xq - 6, Yq - 6, MyColor)

                MyBitmapOutput.SetPixel(Xq + 1, Yq + 1, MyColor)
                MyBitmapOutput.SetPixel(Xq + 2, Yq + 2, MyColor)
                MyBitmapOutput.SetPixel(Xq + 3, Yq + 3, MyColor)
                MyBitmapOutput.SetPixel(Xq + 4, Yq + 4, MyColor)
                MyBitmapOutput.SetPixel(Xq + 5, Yq + 5, MyColor)
                MyBitmapOutput.SetPixel(Xq + 6, Yq + 6, MyColor)

                MyBitmapOutput.SetPixel(Xq + 1, Yq - 1, MyColor)
                MyBitmapOutput.SetPixel(Xq + 2, Yq - 2, MyColor)
                MyBitmapOutput.SetPixel(Xq + 3, Yq - 3, MyColor)
                MyBitmapOutput.SetPixel(Xq + 4, Yq - 4, MyColor)
                MyBitmapOutput.SetPixel(Xq + 5, Yq - 5, MyColor)
                MyBitmapOutput.SetPixel(Xq + 6, Yq - 6, MyColor)

                MyBitmapOutput.SetPixel(Xq - 1, Yq + 1, MyColor)
                MyBitmapOutput.SetPixel(Xq - 2, Yq + 2, MyColor)
                MyBitmapOutput.SetPixel(Xq - 3, Yq + 3, MyColor)
                MyBitmapOutput.SetPixel(Xq - 4, Yq + 4, MyColor)
                MyBitmapOutput.SetPixel(Xq - 5, Yq + 5, MyColor)
                MyBitmapOutput.SetPixel(Xq - 6, Yq + 6, MyColor)


                'Y
                MyBitmapOutput.SetPixel(Xq, Yq - 1, MyColor)
                MyBitmapOutput.SetPixel(Xq, Yq - 2, MyColor)
                MyBitmapOutput.SetPixel(Xq, Yq - 3, MyColor)
                MyBitmapOutput.SetPixel(Xq, Yq - 4, MyColor)
                MyBitmapOutput.SetPixel(Xq, Yq - 5, MyColor)
                MyBitmapOutput.SetPixel(Xq, Yq - 6, MyColor)

                MyBitmapOutput.SetPixel(Xq, Yq + 1, MyColor)
                MyBitmapOutput.SetPixel(Xq, Yq + 2, MyColor)
                MyBitmapOutput.SetPixel(Xq, Yq + 3, MyColor)
                MyBitmapOutput.SetPixel(Xq, Yq + 4, MyColor)
                MyBitmapOutput.SetPixel(Xq, Yq + 5, MyColor)
                MyBitmapOutput.SetPixel(Xq, Yq + 6, MyColor)

                MyBitmapOutput.SetPixel(Xq - 1, Yq, MyColor)
                MyBitmapOutput.SetPixel(Xq - 2, Yq, MyColor)
                MyBitmapOutput.SetPixel(Xq - 3, Yq, MyColor)
                MyBitmapOutput.SetPixel(Xq - 4, Yq, MyColor)
                MyBitmapOutput.SetPixel(Xq - 5, Yq, MyColor)
                MyBitmapOutput.SetPixel(Xq - 6, Yq, MyColor)

                MyBitmapOutput.SetPixel(Xq + 1, Yq, MyColor)
                MyBitmapOutput.SetPixel(Xq + 2, Yq, MyColor)
                MyBitmapOutput.SetPixel(Xq + 3, Yq, MyColor)
                MyBitmapOutput.SetPixel(Xq + 4, Yq, MyColor)
                MyBitmapOutput.SetPixel(Xq + 5, Yq, MyColor)
                MyBitmapOutput.SetPixel(Xq + 6, Yq, MyColor)

            End If

            'TRACCIO RETTA
            If (Point1X <> -1) And (Point2X <> -1) Then

                ' This block runs only when both points are set, since -1 marks an unset point.
                ' The segment is drawn in black, so it is distinguishable from the blue and red
                ' crosses.
                MyColor = Color.Black
                ' The stored points are in control coordinates, so they are doubled here to match
                ' the crosses. DX and DY are therefore measured in doubled pixels.
                X1 = Point1X * 2 : X2 = Point2X * 2
                Y1 = Point1Y * 2 : Y2 = Point2Y * 2
                DX = (X2 - X1) : DY = (Y2 - Y1)
                ' Adding 1 counts both end pixels. For example, first point (10, 10) and second
                ' (13, 14) give X1=20, X2=26, Y1=20, Y2=28, so DX=6 and DY=8. OppX is then 7 *
                ' PixelXAttivo and OppY is 9 * PixelYAttivo.
                OppX = (Math.Abs(DX) + 1) * PixelXAttivo : OppY = (Math.Abs(DY) + 1) * PixelYAttivo  'considero anche il pixel delle estremita
                ' Continuing the example with PixelXAttivo = PixelYAttivo = 1, Length = Sqrt(49 +
                ' 81) ≈ 11.40. The active pixel sizes scale each axis separately, so non-square
                ' pixels are handled.
                Length = Math.Sqrt(OppX ^ 2 + OppY ^ 2)

                'Calcolo nuovo Nsq
                If (Math.Abs(DX) > Math.Abs(DY)) Then  'numero di pixel per coordinata X

                    ' The loop steps one pixel at a time along the axis with the larger extent,
                    ' and derives the other coordinate proportionally. DX is never 0 in this
                    ' branch, because it is strictly larger than |DY|.
                    If (Math.Sign(DX) = 1) Then

                        If (Math.Sign(DY) = 1) Then

                            For Xq = X1 To X2
                                Nsq += 1
                                ' Nsq starts at 1 on the first pixel. For example, with X1=0,
                                ' X2=6, Y1=0 and DY=2, the Y values are Int(2/6)=0, Int(4/6)=0,
                                ' Int(6/6)=1 and so on, up to Int(14/6)=2 at Xq=6.
                                Yq = Y1 + Int((DY * Nsq) / DX)
                                MyBitmapOutput.SetPixel(Xq, Yq, MyColor)
                            Next

                        Else

                            ' When the line goes up, or is horizontal with DY=0, DY is made
                            ' positive and the offset is subtracted instead. This keeps Int
                            ' working on non-negative values.
                            DY = Math.Abs(DY)

                            For Xq = X1 To X2
                                Nsq += 1
                                Yq = Y1 - Int((DY * Nsq) / DX)
                                MyBitmapOutput.SetPixel(Xq, Yq, MyColor)
                            Next

                        End If

                    Else

                        ' DX is made positive before the loop, so the division yields a
                        ' non-negative step. Step -1 walks from X1 down to X2.
                        DX = Math.Abs(DX)

                        If (Math.Sign(DY) = 1) Then

                            For Xq = X1 To X2 Step -1
                                Nsq += 1
                                Yq = Y1 + Int((DY * Nsq) / DX) ' DY a zero
                                MyBitmapOutput.SetPixel(Xq, Yq, MyColor)
                            Next

                        Else
                            DY = Math.Abs(DY)
                            For Xq = X1 To X2 Step -1
                                Nsq += 1
                                Yq = Y1 - Int((DY * Nsq) / DX) ' DY a Zero
                                MyBitmapOutput.SetPixel(Xq, Yq, MyColor)
                            Next
                        End If

                    End If

                Else 'numero di pixel per coordinata Y, nel caso di rette verticali

                    ' This branch also takes the exact diagonal case |DX| = |DY|, and the case
                    ' where both points coincide. Y becomes the stepping axis.
                    If (Math.Sign(DY) = 1) Then

                        If (Math.Sign(DX) = 1) Then

                            For Yq = Y1 To Y2
                                Nsq += 1
                                Xq = X1 + Int((DX * Nsq) / DY)
                                MyBitmapOutput.SetPixel(Xq, Yq, MyColor)
                            Next

                        Else

                            DX = Math.Abs(DX)

                            For Yq = Y1 To Y2
                                Nsq += 1
                                Xq = X1 - Int((DX * Nsq) / DY)
                                MyBitmapOutput.SetPixel(Xq, Yq, MyColor)
                            Next

                        End If

                    Else

                        DY = Math.Abs(DY)

                        If (Math.Sign(DX) = 1) Then

                            For Yq = Y1 To Y2 Step -1
                                Nsq += 1
                                ' DY cannot be 0 here: DX is positive and |DY| is at least |DX|,
                                ' so the division is always defined.
                                Xq = X1 + Int((DX * Nsq) / DY) ' DY a zero
                                MyBitmapOutput.SetPixel(Xq, Yq, MyColor)
                            Next

                        Else

                            DX = Math.Abs(DX)

                            For Yq = Y1 To Y2 Step -1
                                Nsq += 1
                                ' This is the only branch that can reach DX = DY = 0, when both
                                ' clicks hit the same point. The loop then runs once, and Math.Max
                                ' turns 0/0 into 0/1, so a single pixel is set at (X1, Y1).
                                Xq = X1 - Int((DX * Nsq) / Math.Max(DY, 1)) ' DY a Zero
                                MyBitmapOutput.SetPixel(Xq, Yq, MyColor)
                            Next

                        End If

                    End If

                End If

            End If

            ' DoEvents lets the PictureBox repaint with the new crosses and segment before the
            ' handler returns.
            PictureBox1.Image = MyBitmapOutput : Application.DoEvents()

        End If

        ' Either branch stores Length unchanged, so LineaTracciata always equals the computed
        ' length.
        If (FattoreRidimensionamento = 0) Then
            LineaTracciata = Length
        Else
            LineaTracciata = Length * 1
        End If

        ' This caption replaces the X/Y text set in the button cases. Those coordinates stay
        ' visible only when an error exits the handler first.
        Me.Text = "MAGNIFICATION = " & TextIngrandimento & "  -  Line length = " & Str(LineaTracciata) & " " & Title
        Exit Sub

MyErr:
    End Sub

    ' IMPOSTAZIONI DI DEFAULT
    Private Sub _MenuSett_9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _MenuSett_9.Click
        'ALCUNI VALORI NON VENGONO RIPRISTINATI (NOMI CARTELLE, .....)

        Dim MsgLoc1 As String, MsgLoc2 As String
        ' Folder names, labels and calibration are listed as kept. Everything else is restored by
        ' CaricaDefaults.
        MsgLoc1 = "ARE YOU SURE TO RESET SETTINGS TO DEFAULT?"
        MsgLoc2 = "INFO: ALL DATA ABOUT FOLDERS, LABELS AND CALIBRATION WILL BE MAINTAINED."

        MsgFormMessage = MsgLoc1 & vbLf & vbLf & MsgLoc2
        ' ResponseFormMessage = 1 is the only answer that proceeds. Any other answer leaves the
        ' settings untouched.
        ButtonsFormMessage = 11 : ApriFormMessage(1)

        If (ResponseFormMessage = 1) Then

            ' The order matters: defaults are loaded into memory, written with SalvaSetup, and
            ' read back with CaricaSetup. The stored settings and the in-memory state therefore
            ' match before the program stops.
            CaricaDefaults(1)
            SalvaSetup()
            CaricaSetup()
            ' After the restart message, End terminates the whole process, so the new settings
            ' take effect on the next launch.
            MsgRestartMyProgramBasic("")
            End

        End If

    End Sub

#Region "CALIBRATION MENUITEMS"
    ' SOTTOMENU CALIBRAZIONE ----------------------------------------------------------------------
    Private Sub MenuItem226_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem226.Click
        'NO CALIBRATION
        FlagCalibrazioneAttiva = 0
        ' FlagCalibrazioneAttiva = 0 selects no objective. All six objective items are unchecked,
        ' so this item and the objectives act as one exclusive group.
        MenuItem226.Checked = True
        MenuItem66.Checked = False
        MenuItem72.Checked = False
        MenuItem78.Checked = False
        MenuItem84.Checked = False
        MenuItem90.Checked = False
        MenuItem96.Checked = False
        SalvaSetup() : CaricaAutomorf(e)
    End Sub
    ''' <summary>
    ''' Items 66, 72, 78, 84, 90 and 96 map to calibration indices 1 to 6 in that order. The same
    ''' index selects Magnification(n) and PixelXCaln/PixelYCaln.
    ''' </summary>
    Private Sub MenuItem66_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem66.Click
        'CALIBRATION Objective 6,3 X
        CommonSetCalibrationAtStartup(1, e)
    End Sub
    Private Sub MenuItem72_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem72.Click
        'CALIBRATION Objective 10 X
        CommonSetCalibrationAtStartup(2, e)
    End Sub
    Private Sub MenuItem78_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem78.Click
        'CALIBRATION Objective 20 X
        CommonSetCalibrationAtStartup(3, e)
    End Sub
    Private Sub MenuItem84_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem84.Click
        'CALIBRATION Objective 40 X
        CommonSetCalibrationAtStartup(4, e)
    End Sub
    Private Sub MenuItem90_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem90.Click
        'CALIBRATION Objective  63 X
        CommonSetCalibrationAtStartup(5, e)
    End Sub
    Private Sub MenuItem96_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem96.Click
        'CALIBRATION Objective 100 X
        CommonSetCalibrationAtStartup(6, e)
    End Sub
    ''' <summary>
    ''' All six cases share one shape, differing only in the index, the menu item and the
    ''' PixelXCal/PixelYCal pair they test. An index outside 1 to 6 matches no case but still saves
    ''' and reloads.
    ''' </summary>
    Private Sub CommonSetCalibrationAtStartup(ByVal IndiceLoc As Byte, ByVal EventLoc As System.EventArgs)

        Select Case IndiceLoc
            Case 1 'CALIBRATION Objective 6,3 X

                ' If the item is already checked, the flag and caption are left alone. Execution
                ' goes straight to unchecking the siblings, saving and reloading.
                If Not (MenuItem66.Checked) Then

                    ' Both pixel sizes must be non-zero before the objective can become active.
                    ' Because of the earlier check, this applies only when the item is not yet
                    ' checked.
                    If Not (PixelXCal1 = 0) And Not (PixelYCal1 = 0) Then

                        '"MessageAppActivation" contains a Key Press
                        FlagCalibrazioneAttiva = 1
                        MenuItem66.Checked = True
                        Me.Text = TitoloSinteticoProgramma & "  -  calibration: " & Magnification(FlagCalibrazioneAttiva) & MessageAppActivation

                    Else

                        'messaggio: le impostazioni non vengono cambiate
                        MsgFormMessage = "WARNING: YOU MUST FIRST SET CALIBRATION!"
                        ' Exit Sub here skips the sibling unchecking, SalvaSetup and
                        ' CaricaAutomorf, so the previous selection and the stored setup stay
                        ' intact.
                        ButtonsFormMessage = 1 : ApriFormMessage(1)
                        Exit Sub

                    End If

                End If

                ' The other five objective items and the no-calibration item are cleared, so at
                ' most one calibration item stays checked.
                MenuItem226.Checked = False
                MenuItem72.Checked = False
                MenuItem78.Checked = False
                MenuItem84.Checked = False
                MenuItem90.Checked = False
                MenuItem96.Checked = False

            Case 2 'CALIBRATION Objective 10 X

                If Not (MenuItem72.Checked) Then

                    If Not (PixelXCal2 = 0) And Not (PixelYCal2 = 0) Then

                        '"MessageAppActivation" contains a Key Press
                        FlagCalibrazioneAttiva = 2
                        MenuItem72.Checked = True
                        Me.Text = TitoloSinteticoProgramma & "  -  calibration: " & Magnification(FlagCalibrazioneAttiva) & MessageAppActivation

                    Else

                        'messaggio: le impostazioni non vengono cambiate
                        MsgFormMessage = "WARNING: YOU MUST FIRST SET CALIBRATION!"
                        ButtonsFormMessage = 1 : ApriFormMessage(1)
                        Exit Sub

                    End If

                End If

                MenuItem226.Checked = False
                MenuItem66.Checked = False
                MenuItem78.Checked = False
                MenuItem84.Checked = False
                MenuItem90.Checked = False
                MenuItem96.Checked = False

            Case 3 'CALIBRATION Objective 20 X

                If Not (MenuItem78.Checked) Then

                    If Not (PixelXCal3 = 0) And Not (PixelYCal3 = 0) Then


                        '"MessageAppActivation" contains a Key Press
                        FlagCalibrazioneAttiva = 3
                        MenuItem78.Checked = True
                        Me.Text = TitoloSinteticoProgramma & "  -  calibration: " & Magnification(FlagCalibrazioneAttiva) & MessageAppActivation

                    Else

                        'messaggio: le impostazioni non vengono cambiate
                        MsgFormMessage = "WARNING: YOU MUST FIRST SET CALIBRATION!"
                        ButtonsFormMessage = 1 : ApriFormMessage(1)
                        Exit Sub

                    End If

                End If

                MenuItem226.Checked = False
                MenuItem66.Checked = False
                MenuItem72.Checked = False
                MenuItem84.Checked = False
                MenuItem90.Checked = False
                MenuItem96.Checked = False

            Case 4 'CALIBRATION Objective 40 X

                If Not (MenuItem84.Checked) Then

                    If Not (PixelXCal4 = 0) And Not (PixelYCal4 = 0) Then


                        '"MessageAppActivation" contains a Key Press
                        FlagCalibrazioneAttiva = 4
                        MenuItem84.Checked = True
                        Me.Text = TitoloSinteticoProgramma & "  -  calibration: " & Magnification(FlagCalibrazioneAttiva) & MessageAppActivation

                    Else

                        'messaggio: le impostazioni non vengono cambiate
                        MsgFormMessage = "WARNING: YOU MUST FIRST SET CALIBRATION!"
                        ButtonsFormMessage = 1 : ApriFormMessage(1)
                        Exit Sub

                    End If

                End If

                MenuItem226.Checked = False
                MenuItem66.Checked = False
                MenuItem72.Checked = False
                MenuItem78.Checked = False
                MenuItem90.Checked = False
                MenuItem96.Checked = False

            Case 5 'CALIBRATION Objective 63 X

                If Not (MenuItem90.Checked) Then

                    If Not (PixelXCal5 = 0) And Not (PixelYCal5 = 0) Then


                        '"MessageAppActivation" contains a Key Press
                        FlagCalibrazioneAttiva = 5
                        MenuItem90.Checked = True
                        Me.Text = TitoloSinteticoProgramma & "  -  calibration: " & Magnification(FlagCalibrazioneAttiva) & MessageAppActivation

                    Else

                        'messaggio: le impostazioni non vengono cambiate
                        MsgFormMessage = "WARNING: YOU MUST FIRST SET CALIBRATION!"
                        ButtonsFormMessage = 1 : ApriFormMessage(1)
                        Exit Sub

                    End If

                End If

                MenuItem226.Checked = False
                MenuItem66.Checked = False
                MenuItem72.Checked = False
                MenuItem78.Checked = False
                MenuItem84.Checked = False
                MenuItem96.Checked = False

            Case 6 'CALIBRATION Objective 100 X

                If Not (MenuItem96.Checked) Then

                    If Not (PixelXCal6 = 0) And Not (PixelYCal6 = 0) Then


                        '"MessageAppActivation" contains a Key Press
                        FlagCalibrazioneAttiva = 6
                        MenuItem96.Checked = True
                        Me.Text = TitoloSinteticoProgramma & "  -  calibration: " & Magnification(FlagCalibrazioneAttiva) & MessageAppActivation

                    Else

                        'messaggio: le impostazioni non vengono cambiate
                        MsgFormMessage = "WARNING: YOU MUST FIRST SET CALIBRATION!"
                        ButtonsFormMessage = 1 : ApriFormMessage(1)
                        Exit Sub

                    End If

                End If

                MenuItem226.Checked = False
                MenuItem66.Checked = False
                MenuItem72.Checked = False
                MenuItem78.Checked = False
                MenuItem84.Checked = False
                MenuItem90.Checked = False

        End Select

        ' Runs for every accepted selection, including re-clicking the active objective, so the
        ' current setup is persisted and the form reloaded each time.
        SalvaSetup() : CaricaAutomorf(EventLoc)

    End Sub
#End Region

    ' RIDIMENSIONAMENTO ARRAY AREA E PERIMETRO
    Private Sub MenuItem126_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem126.Click

        'TENERE AGGIORNATO DA INFORMA AUTOMORF
        MsgFormMessage = "ARE YOU SURE TO REDIM ARRAYS?"
        ' Nothing changes unless the user confirms with response 1.
        ButtonsFormMessage = 11 : ApriFormMessage(1)
        If (ResponseFormMessage <> 1) Then Exit Sub

        Dim NumMaxGruppiLocal As String, NumMaxOggettiLocal As String, NumMaxNumeriNRigaLoc As String, MaxPuntiProfiloLoc As String

        ' MyInputBox exchanges data through the shared fields MIBLabel, MIBDefValue and
        ' MIBOutputValue. Each prompt overwrites them before its dialog opens, and the answer is
        ' read right after the dialog closes.
        MIBLabel = "Groups number (default = 500)" : MIBDefValue = Str(NumMaxGruppi)
        Dim MyInputBox1 As New MyInputBox : MyInputBox1.ShowDialog()
        ' Trim also removes the leading space that Str puts before positive numbers. A blank or
        ' space-only answer cancels the whole operation.
        NumMaxGruppiLocal = Trim(MIBOutputValue) : If (NumMaxGruppiLocal = "") Then Exit Sub

        MIBLabel = "Nuclei/objects number (default = 400)" : MIBDefValue = Str(NumeroMassimoNuclei)
        Dim MyInputBox2 As New MyInputBox : MyInputBox2.ShowDialog()
        NumMaxOggettiLocal = Trim(MIBOutputValue) : If (NumMaxOggettiLocal = "") Then Exit Sub

        MIBLabel = "Numbers in a row (default = 11)" : MIBDefValue = Str(NumMaxNumeriNellaRiga)
        Dim MyInputBox3 As New MyInputBox : MyInputBox3.ShowDialog()
        NumMaxNumeriNRigaLoc = Trim(MIBOutputValue) : If (NumMaxNumeriNRigaLoc = "") Then Exit Sub

        MIBLabel = "Profile points (default = 175000)" : MIBDefValue = Str(MaxPuntiProfilo)
        Dim MyInputBox4 As New MyInputBox : MyInputBox4.ShowDialog()
        MaxPuntiProfiloLoc = Trim(MIBOutputValue) : If (MaxPuntiProfiloLoc = "") Then Exit Sub

        ' The new limits are assigned only after all four answers are collected, so cancelling at
        ' any prompt leaves every limit unchanged.
        NumMaxGruppi = MyVal(NumMaxGruppiLocal)
        NumeroMassimoNuclei = MyVal(NumMaxOggettiLocal)
        NumMaxNumeriNellaRiga = MyVal(NumMaxNumeriNRigaLoc)
        ' MaxPuntiProfiloAccumulo is kept equal to MaxPuntiProfilo whenever the profile limit is
        ' set here.
        MaxPuntiProfilo = MyVal(MaxPuntiProfiloLoc) : MaxPuntiProfiloAccumulo = MaxPuntiProfilo

        SalvaSetup()

    End Sub

    ' CARATTERE DECIMALE/SEPARATORE
    Private Sub MenuItem151_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem151.Click
        ' SeparatoreNumerico is 0 for this item and 1 for MenuItem152. The two items act as a
        ' checked pair and are saved without reloading the form.
        SeparatoreNumerico = 0
        MenuItem151.Checked = True
        MenuItem152.Checked = False
        SalvaSetup()
    End Sub
    Private Sub MenuItem152_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem152.Click
        SeparatoreNumerico = 1
        MenuItem151.Checked = False
        MenuItem152.Checked = True
        SalvaSetup()
    End Sub
    'TIPO ROI
    Private Sub MenuItem155_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem155.Click
        ' FlagTipoAOI is 0 for this item and 1 for MenuItem156, saved immediately. As with the
        ' separator, the form is not reloaded.
        FlagTipoAOI = 0
        MenuItem155.Checked = True
        MenuItem156.Checked = False
        SalvaSetup()
    End Sub
    Private Sub MenuItem156_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem156.Click
        FlagTipoAOI = 1
        MenuItem155.Checked = False
        MenuItem156.Checked = True
        SalvaSetup()
    End Sub

    ' REVISIONS -----------------------------------------------------------------------------------------
    Private Sub MenuItem167_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem167.Click
        ' The main form is hidden while the registration dialog runs modally, and shown again only
        ' after ShowDialog returns.
        Visible = False : Dim myRegistration As New FormRegistration() : myRegistration.ShowDialog() : Visible = True
    End Sub


    ' COLORE ILLUMINAZIONE
    Private Sub MenuItem170_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem170.Click
        ' FlagIlluminazione is 1 here and 2 in MenuItem171. The flag is set before the colour
        ' routines run, and the choice is saved last.
        FlagIlluminazione = 1
        MenuItem170.Checked = True
        MenuItem171.Checked = False
        ImpostaColoriAttivi(1)
        SettaColoriFormAutomorf()
        SalvaSetup()
    End Sub
    Private Sub MenuItem171_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem171.Click
        FlagIlluminazione = 2
        MenuItem170.Checked = False
        MenuItem171.Checked = True
        ' Both illumination handlers pass the same argument to ImpostaColoriAttivi. They differ
        ' only in FlagIlluminazione and in which item is checked.
        ImpostaColoriAttivi(1)
        SettaColoriFormAutomorf()
        SalvaSetup()
    End Sub

    ''' <summary>
    ''' Syncs the six objective items with the Magnification labels, using the same index-to-item
    ''' mapping as the click handlers above.
    ''' </summary>
    Public Sub UpdateMagnificationMenusFormAutomorf()

        ' A non-empty label becomes the item text and enables the item.
        If Magnification(1) <> "" Then
            MenuItem66.Text = Magnification(1)
            MenuItem66.Enabled = True
        Else
            ' An objective without a label shows "Not Set" and is disabled, so it cannot be
            ' clicked and routed to CommonSetCalibrationAtStartup.
            MenuItem66.Text = "Not Set"
            MenuItem66.Enabled = False
        End If

        If Magnification(2) <> "" Then
            MenuItem72.Text = Magnification(2)
            MenuItem72.Enabled = True
        Else
            MenuItem72.Text = "Not Set"
            MenuItem72.Enabled = False
        End If

        If Magnification(3) <> "" Then
            MenuItem78.Text = Magnification(3)
            MenuItem78.Enabled = True
        Else
            MenuItem78.Text = "Not Set"
            MenuItem78.Enabled = False
        End If

        If Magnification(4) <> "" Then
            MenuItem84.Text = Magnification(4)
            MenuItem84.Enabled = True
        Else
            MenuItem84.Text = "Not Set"
            MenuItem84.Enabled = False
        End If

        If Magnification(5) <> "" Then
            MenuItem90.Text = Magnification(5)
            MenuItem90.Enabled = True
        Else
            MenuItem90.Text = "Not Set"
            MenuItem90.Enabled = False
        End If

        If Magnification(6) <> "" Then
            MenuItem96.Text = Magnification(6)
            MenuItem96.Enabled = True
        Else
            MenuItem96.Text = "Not Set"
            MenuItem96.Enabled = False
        End If

    End Sub
    Private Sub MenuItem173_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem173.Click
        ' FlagEnhance = 0 with FlagKernel = 0 turns enhancement off. All seven enhancement items
        ' form one exclusive group, and each handler saves and reloads.
        FlagEnhance = 0 : FlagKernel = 0
        MenuItem173.Checked = True
        MenuItem176.Checked = False
        MenuItem177.Checked = False
        MenuItem178.Checked = False
        MenuItem174.Checked = False
        MenuItem175.Checked = False
        MenuItem172.Checked = False
        SalvaSetup() : CaricaAutomorf(e)
    End Sub
    Private Sub MenuItem176_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem176.Click
        ' With enhancement on, the items map to FlagKernel values in this order: MenuItem176 → 1,
        ' 177 → 2, 178 → 3, 174 → 4, 175 → 5, 172 → 6. The menu numbers do not follow the kernel
        ' order.
        FlagEnhance = 1 : FlagKernel = 1
        MenuItem173.Checked = False
        MenuItem176.Checked = True
        MenuItem177.Checked = False
        MenuItem178.Checked = False
        MenuItem174.Checked = False
        MenuItem175.Checked = False
        MenuItem172.Checked = False
        SalvaSetup() : CaricaAutomorf(e)
    End Sub
    Private Sub MenuItem177_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem177.Click
        FlagEnhance = 1 : FlagKernel = 2
        MenuItem173.Checked = False
        MenuItem176.Checked = False
        MenuItem177.Checked = True
        MenuItem178.Checked = False
        MenuItem174.Checked = False
        MenuItem175.Checked = False
        MenuItem172.Checked = False
        SalvaSetup() : CaricaAutomorf(e)
    End Sub
    Private Sub MenuItem178_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem178.Click
        FlagEnhance = 1 : FlagKernel = 3
        MenuItem173.Checked = False
        MenuItem176.Checked = False
        MenuItem177.Checked = False
        MenuItem178.Checked = True
        MenuItem174.Checked = False
        MenuItem175.Checked = False
        MenuItem172.Checked = False
        SalvaSetup() : CaricaAutomorf(e)
    End Sub
    Private Sub MenuItem174_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem174.Click
        FlagEnhance = 1 : FlagKernel = 4
        MenuItem173.Checked = False
        MenuItem176.Checked = False
        MenuItem177.Checked = False
        MenuItem178.Checked = False
        MenuItem174.Checked = True
        MenuItem175.Checked = False
        MenuItem172.Checked = False
        SalvaSetup() : CaricaAutomorf(e)
    End Sub
    Private Sub MenuItem175_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem175.Click
        FlagEnhance = 1 : FlagKernel = 5
        MenuItem173.Checked = False
        MenuItem176.Checked = False
        MenuItem177.Checked = False
        MenuItem178.Checked = False
        MenuItem174.Checked = False
        MenuItem175.Checked = True
        MenuItem172.Checked = False
        SalvaSetup() : CaricaAutomorf(e)
    End Sub
    Private Sub MenuItem172_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem172.Click
        FlagEnhance = 1 : FlagKernel = 6
        MenuItem173.Checked = False
        MenuItem176.Checked = False
        MenuItem177.Checked = False
        MenuItem178.Checked = False
        MenuItem174.Checked = False
        MenuItem175.Checked = False
        MenuItem172.Checked = True
        SalvaSetup() : CaricaAutomorf(e)
    End Sub
#End Region

End Class
