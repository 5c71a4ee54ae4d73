' Handles clicks on the magnifier view and the setup around it. A left click averages the accepted
' pixels of a small square of DisplayBitmapBase and appends the average to the
' RedColoreSelezionato, GreenColoreSelezionato and BlueColoreSelezionato arrays. A right click
' confirms, reviews or rolls back those selections, and Ctrl plus right click reports one pixel's
' RGB and HSL values. ContaSelezioniColori counts the entries in the arrays, and
' NumeroSelezioniFormIngrandimento counts the ones added in the current magnifier session. Every
' path that changes the selections or the tuning values then calls SaveImageData(1),
' UpdateImageDataWinimage(1), sets ColorAttivo to 1 and calls ConteggiaAreeTrovate(0). The zoom
' menu handlers set the two zoom sides, re-lay out the three magnifier boxes and save the setup.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Imaging
Imports System.Threading
Imports Microsoft.VisualBasic.ControlChars
Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mouse handler for IngrandimentoBase. Any runtime error in the body, including a GetPixel
    ''' outside the bitmap, jumps to CheckInputErr, which closes the magnifier windows.
    ''' </summary>
    Private Sub IngrandimentoBase_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles IngrandimentoBase.MouseDown
        Dim xxxintx, xxxinty, xxxintz As Double
        Dim Hue, Saturation, Lightness As Double

        Dim FlagError As Boolean = True
        Dim rect As Rectangle, mypen As System.Drawing.Pen, RedBarsImage As System.Drawing.Graphics '------blu lato mysquare
        Dim ColorePiccolo As Color
        Dim Diff1 As Integer
        Dim SideSquare As Integer
        Dim ModeZoom As Single
        Dim J, I As Integer, kk As Integer
        Dim Left, Top As Integer '-------------------------------------Parametri per il rettangolo rosso
        Dim ri, vi, bi, Mesg As String, Mesg1 As String
        Dim sumR, sumG, sumB, Responso As Object
        Dim BloccoMaschere As Byte

        Dim InputString As String '------------------------------------------Variabile stringa per MYINPUTBOX
        Dim ColoreSelez_rou As String
        Dim PuntoSelezSuccevRed As Integer, PuntoSelezSuccevGreen As Integer, PuntoSelezSuccevBlue As Integer
        Dim NumeroPixelSelezionati, SommaRed, SommaGreen, SommaBlue As Integer
        Dim FondoChiaro, ControlloColoreTessuto As Byte
        Dim Colore, ColoreSelez As Color

        On Error GoTo CheckInputErr

        ' Clicks count only while FlagStopDisplayAlternatoFormAutocount is set. Otherwise the
        ' click is ignored with a beep.
        If Not FlagStopDisplayAlternatoFormAutocount Then
            Beep()
            Exit Sub
        End If

        ' MouseButtons.Left is &H100000 and MouseButtons.Right is &H200000, so the integer
        ' division gives 1 for left, 2 for right and 0 when no button is reported. Only the values
        ' 1 and 2 are tested below.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim X As Integer = eventArgs.X
        Dim Y As Integer = eventArgs.Y

        ' Ratio between the magnifier's on-screen side and the source side it shows. For example,
        ' a final side of 400 and a source side of 100 give 4, so one source pixel spans four
        ' magnifier pixels.
        ModeZoom = ZoomFinalAreaSide / ZoomSourceAreaSide
        If Not FlagImmagineIngranditaInvertita Then
            ' Diff1 is the half-width of the sampling square in source pixels. In the inverted
            ' view the half-width is four times larger, so PointSquareGlob 5 gives 10 instead of
            ' 2.5 rounded to an Integer.
            Diff1 = PointSquareGlob / 2 'area di selezione confine
        Else
            Diff1 = PointSquareGlob * 4 / 2
        End If
        ' Half-side of the outline in magnifier pixels. With Diff1 2 and ModeZoom 4 it is 8, so
        ' the drawn square is 16 pixels wide.
        SideSquare = CInt(Diff1 * ModeZoom)

        'AltPress momentaneamente messo falso: non prevediamo commandi da tastiera sull' IngrandimentoBase

        ColoreSelez = Automorf1.ImpostaColoreLinfocitiTrovati()

        'Selezione improvvisata - maschere ----------------------------------------------------

        Automorf1.VerificaPressioneShiftAltCtrl()

        '----------------------------SELEZIONE COLORE POSITIVO
        If Button = 1 And Not Automorf1.AltPress And Not Automorf1.CtrlPress And Not Automorf1.FlagActiveReview Then
            'click sinistro
            Left = X / ModeZoom
            Top = Y / ModeZoom

            ' Keeps Left-Diff1 to Left+Diff1 within 0..Width-1 of DisplayBitmapBase. Any
            ' GetPixel outside DisplayBitmapBase raises an error handled at CheckInputErr.
            If Left - Diff1 < 0 Then Left = Diff1
            ' Example: with Width 100 and Diff1 2, a Left of 99 becomes 97, so the loop reads
            ' columns 95 to 99.
            If Left + Diff1 > Automorf1.DisplayBitmapBase.Width - 1 Then Left = Automorf1.DisplayBitmapBase.Width - (Diff1 + 1)

            If Top - Diff1 < 0 Then Top = Diff1
            If Top + Diff1 > Automorf1.DisplayBitmapBase.Height - 1 Then Top = Automorf1.DisplayBitmapBase.Height - (Diff1 + 1)

            ' The sums are reset on every click, so each selection averages only the pixels of its
            ' own square.
            NumeroPixelSelezionati = 0
            SommaRed = 0
            SommaGreen = 0
            SommaBlue = 0

            If FlagImmagineIngranditaInvertita Then

                ' Walks a (2*Diff1+1) by (2*Diff1+1) square, 25 pixels when Diff1 is 2. Only
                ' pixels for which CheckPixelColorMask returns 0 go into the count and the channel
                ' sums, tested against the inverted mask color.
                For I = Left - Diff1 To Left + Diff1
                    For J = Top - Diff1 To Top + Diff1
                        Colore = Automorf1.DisplayBitmapBase.GetPixel(I, J)

                        Select Case Automorf1.CheckPixelColorMask(Colore, Automorf1.ColoreAreeMyInvertedMASK, ColoreSelez) 'panavision

                            Case 0
                                NumeroPixelSelezionati = NumeroPixelSelezionati + 1
                                SommaRed = SommaRed + Colore.R
                                SommaGreen = SommaGreen + Colore.G
                                SommaBlue = SommaBlue + Colore.B

                            Case 1, 2
                                'do nothing

                        End Select
                    Next J
                Next I
            Else


                ' Same sampling as the inverted branch, but each pixel is tested against
                ' ColoreAreeMyMASK.
                For I = Left - Diff1 To Left + Diff1
                    For J = Top - Diff1 To Top + Diff1
                        Colore = Automorf1.DisplayBitmapBase.GetPixel(I, J)

                        Select Case Automorf1.CheckPixelColorMask(Colore, Automorf1.ColoreAreeMyMASK, ColoreSelez) 'panavision

                            Case 0
                                NumeroPixelSelezionati = NumeroPixelSelezionati + 1
                                SommaRed = SommaRed + Colore.R
                                SommaGreen = SommaGreen + Colore.G
                                SommaBlue = SommaBlue + Colore.B

                            Case 1, 2
                                'do nothing

                        End Select
                    Next J
                Next I
            End If

            ' No accepted pixel means every sampled pixel returned 1 or 2. The click is then
            ' refused before the averages are computed, which also avoids dividing by zero, and no
            ' outline is drawn.
            If NumeroPixelSelezionati = 0 Then
                Beep()
                MsgFormMessage = "WARNING: YOU CANNOT SELECT THE LAYER MASK"
                ButtonsFormMessage = 31
                ApriFormMessage(1)
                System.Windows.Forms.Application.DoEvents()

                Exit Sub

            End If

            ' Integer averages, rounded when assigned back. For example, a red sum of 1000 over 3
            ' pixels gives 333.33, stored as 333.
            SommaRed = SommaRed / NumeroPixelSelezionati
            SommaGreen = SommaGreen / NumeroPixelSelezionati
            SommaBlue = SommaBlue / NumeroPixelSelezionati

            ' The averages are compared with the two form background colors, BackFormDark1 and
            ' BackFormLight1. An exact match with either one sets FondoChiaro and refuses the
            ' selection.
            FondoChiaro = 0
            ColoreSelez = Color.FromArgb(BackFormDark1)
            If ColoreSelez.B = SommaRed And ColoreSelez.G = SommaGreen And ColoreSelez.R = SommaBlue Then
                FondoChiaro = 1
            End If
            ColoreSelez = Color.FromArgb(BackFormLight1)
            If ColoreSelez.R = SommaRed And ColoreSelez.G = SommaGreen And ColoreSelez.B = SommaBlue Then
                FondoChiaro = 1
            End If


            If FondoChiaro = 1 Then
                Beep()
                MsgFormMessage = "WARNING: YOU CANNOT SELECT THE BACKGROUND"
                ButtonsFormMessage = 31
                ApriFormMessage(1)
                System.Windows.Forms.Application.DoEvents()

                Exit Sub

            End If

            ' The outline is centred on the raw click position rather than on the clamped sampling
            ' centre. It is red in the normal view and blue in the inverted view.
            Left = X
            Top = Y

            rect = New Rectangle(Left - SideSquare, Top - SideSquare, SideSquare * 2, SideSquare * 2)        '------------------------------------------------------Quadrato blue

            mypen = New System.Drawing.Pen(Color.Salmon) '--------------------------------------------------------------Font blue quadrato

            If FlagImmagineIngranditaInvertita = 0 Then
                mypen.Color = Color.Red
            Else
                mypen.Color = Color.Blue
            End If
            '---------------------------------------------------------------------------------------------------------Disegna quadrato blue
            RedBarsImage = IngrandimentoBase.CreateGraphics
            RedBarsImage.DrawRectangle(mypen, rect)
            RedBarsImage.Dispose()
            mypen.Dispose()

            ' An all-zero average is refused. The jump redraws the same square in
            ' ColoreGrigioChiaro over the coloured outline.
            If SommaRed = 0 And SommaGreen = 0 And SommaBlue = 0 Then
                '----------'----------------------------------------------------------------------------------------Controlla se può prendere colore nuovo
                Beep()
                MsgFormMessage = "WARNING: INVALID SELECTION"
                ButtonsFormMessage = 31
                ApriFormMessage(1)
                System.Windows.Forms.Application.DoEvents()

                GoTo SkipOtherSelection3
            End If

            'controlli di colore e tolleranza RGB
            Select Case FlagImmagineIngranditaInvertita
                Case 0
                    Select Case FlagCromogeno
                        Case 0 'rosso

                            ' Each channel has its own ceiling. For example, (180, 150, 130) is
                            ' stored, while (200, 150, 130) is refused and outlined in grey.
                            If SommaRed <= 190 And SommaGreen <= 160 And SommaBlue <= 140 Then
                                ' ContaSelezioniColori is the 1-based index of the new array
                                ' entry. NumeroSelezioniFormIngrandimento counts this session's
                                ' additions, which AnnullaSelezioniColore removes again from the
                                ' top of the arrays.
                                ContaSelezioniColori = ContaSelezioniColori + 1
                                NumeroSelezioniFormIngrandimento = NumeroSelezioniFormIngrandimento + 1
                                RedColoreSelezionato(ContaSelezioniColori) = SommaRed
                                GreenColoreSelezionato(ContaSelezioniColori) = SommaGreen
                                BlueColoreSelezionato(ContaSelezioniColori) = SommaBlue

                                System.Windows.Forms.Application.DoEvents()
                            Else
                                Beep()
                                MsgFormMessage = "WARNING: INVALID SELECTION"
                                ButtonsFormMessage = 31
                                ApriFormMessage(1)
                                System.Windows.Forms.Application.DoEvents()

                                GoTo SkipOtherSelection3
                            End If
                        Case 1, 2 'marron

                            ' Only the sum of the three channels is limited here. For example,
                            ' (200, 200, 169) sums to 569 and is stored, while 570 or more is
                            ' refused.
                            If CInt(SommaRed + SommaGreen + SommaBlue) < 570 Then
                                ContaSelezioniColori = ContaSelezioniColori + 1
                                NumeroSelezioniFormIngrandimento = NumeroSelezioniFormIngrandimento + 1
                                RedColoreSelezionato(ContaSelezioniColori) = SommaRed
                                GreenColoreSelezionato(ContaSelezioniColori) = SommaGreen
                                BlueColoreSelezionato(ContaSelezioniColori) = SommaBlue

                                System.Windows.Forms.Application.DoEvents()
                            Else
                                Beep()
                                MsgFormMessage = "WARNING: INVALID SELECTION"
                                ButtonsFormMessage = 31
                                ApriFormMessage(1)
                                System.Windows.Forms.Application.DoEvents()

                                GoTo SkipOtherSelection3
                            End If

                        Case Else

                    End Select
                Case 1
                    ' In the inverted view every non-zero average is stored without a threshold.
                    ' The red average is stored negated, so 120 is kept as -120.
                    ContaSelezioniColori = ContaSelezioniColori + 1 '----------------------------------------------------------Selezione Mask negativa
                    NumeroSelezioniFormIngrandimento = NumeroSelezioniFormIngrandimento + 1
                    RedColoreSelezionato(ContaSelezioniColori) = SommaRed * (-1)
                    GreenColoreSelezionato(ContaSelezioniColori) = SommaGreen
                    BlueColoreSelezionato(ContaSelezioniColori) = SommaBlue

                    System.Windows.Forms.Application.DoEvents()

            End Select

            '-----end of maschere'---------------------------------------------------------------------------------------------------------------------------------

        End If

        '----------------TREBBO DETTO
        If Button = 1 And Not Automorf1.AltPress And Not Automorf1.CtrlPress And Automorf1.FlagActiveReview Then
            Mesg = "WARNING: WHILE REVIEWING THE IMAGE, ONLY EXISTING MASKS CAN BE MODIFIED"
            Mesg1 = "USE <Tuning> COMMANDS. SEE <Help> TO LEARN MODIFYING THE MASKS WITH THE KEYBOARD."

            MsgFormMessage = Mesg & vbLf & vbLf & Mesg1
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            Exit Sub
        End If

        '----------------FINE SELEZIONE COLORE POSITIVO

        '----------------CONFERMA________---------------------------------------------------------------------------------------------------------
        If Button = 2 And Not Automorf1.AltPress And Not Automorf1.CtrlPress Then
            If NumeroSelezioniFormIngrandimento > 0 Then

                ButtonCloseWindow.Visible = False
                ButtonOKWindow.Visible = False

                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)

                Automorf1.ColorAttivo = 1
                ConteggiaAreeTrovate(0)
                Automorf1.AltPress = False

                ManagementBitmapIngrandimento(AltPress)
                SettaBitmapIngrandimento()

                IngrandimentoBase.Visible = True

                Mesg = "IS MASK SELECTION OK?"
                MsgFormMessage = Mesg
                ButtonsFormMessage = 12
                ApriFormMessage(1)

                ' The answer is read from ResponseFormMessage after the magnifier windows are
                ' closed. Answer 1 keeps the selections, answer 2 offers to undo the tuning
                ' changes and then drops this session's selections, and answer 3 starts a review.
                ChiudiFinestreIngrandimento()
                System.Windows.Forms.Application.DoEvents()

                Select Case ResponseFormMessage

                    Case 1
                        IngrandimentoOn = False 'nuova scelta rovesciata
                        FlagActiveReview = False

                    Case 2
                        BloccoMaschere = ScegliMaskUndo()
                        IngrandimentoOn = False 'nuova scelta rovesciata
                        FlagActiveReview = False
                        AnnullaSelezioniColore()

                    Case 3
                        ' Review mode stores the session count in
                        ' MemoriaNumeroSelezioniFormIngrandimento, shows the close and OK buttons
                        ' and reopens the magnifier at PrivateX and PrivateY.
                        FlagActiveReview = True
                        MemoriaNumeroSelezioniFormIngrandimento = NumeroSelezioniFormIngrandimento
                        IngrandimentoBase.Visible = False
                        TextButtonClose = "Review in progress"
                        ButtonCloseWindow.Visible = True
                        ButtonOKWindow.Visible = True
                        IngrandisciPorzioneSchermo(CShort(PrivateX), CShort(PrivateY))
                End Select

            Else '---------------------------------------------------------------------------------------------------------------------------------------ALTRI CASI
                ' With no selections in this session, the only step left is the offer to undo
                ' tuning changes before the magnifier closes.
                BloccoMaschere = ScegliMaskUndo()
                IngrandimentoOn = False
                FlagActiveReview = False
                ChiudiFinestreIngrandimento()
                System.Windows.Forms.Application.DoEvents()
            End If
            GoTo SkipOtherSelection4
        End If

        ' Paths that reach this point without a refused selection skip both the grey outline and
        ' the pause.
        GoTo SkipOtherSelection5

' Reached only through GoTo from a refused selection. It then falls through into the short pause
' below.
SkipOtherSelection3:
        'mensola rossa
        Left = X
        Top = Y
        rect = New Rectangle(Left - SideSquare, Top - SideSquare, SideSquare * 2, SideSquare * 2)        '------------------------------------------------------Quadrato blue


        mypen = New System.Drawing.Pen(Color.Salmon) '--------------------------------------------------------------Font blue quadrato

        If FlagImmagineIngranditaInvertita = 0 Then
            ' Both branches use ColoreGrigioChiaro, so a refused square looks the same in either
            ' view.
            mypen.Color = ColoreGrigioChiaro
        Else
            mypen.Color = ColoreGrigioChiaro
        End If
        '---------------------------------------------------------------------------------------------------------Disegna quadrato blue
        RedBarsImage = IngrandimentoBase.CreateGraphics
        RedBarsImage.DrawRectangle(mypen, rect)
        RedBarsImage.Dispose()
        mypen.Dispose()

SkipOtherSelection4:
        ' Pumps pending messages around a 150 ms pause after the outline or the confirmation.
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(150)
        System.Windows.Forms.Application.DoEvents()

SkipOtherSelection5:
        'VEDIAMO COSA SUCCEDE AL CASINO SELEZIONATO ______
        If Button = 2 And Not Automorf1.AltPress And Automorf1.CtrlPress Then
            Left = Int(X / ModeZoom)
            Top = Int(Y / ModeZoom) '--------------------------------------------------------------------------------coordinata punta

            ColorePiccolo = Automorf1.DisplayBitmapBase.GetPixel(Left, Top)

            xxxintx = CDbl(ColorePiccolo.R)
            xxxinty = CDbl(ColorePiccolo.G)
            xxxintz = CDbl(ColorePiccolo.B)
            ' RGBtoHSLnew returns its results through Hue, Saturation and Lightness, which are
            ' then shown next to the raw channels.
            RGBtoHSLnew(xxxintx, xxxinty, xxxintz, Hue, Saturation, Lightness)

            Mesg = "RED = " & Trim(Str(xxxintx)) & "; GREEN = " & Trim(Str(xxxinty)) & "; BLUE = " & Trim(Str(xxxintz))
            Mesg1 = "HUE = " & Trim(Str(Hue)) & "; SATURATION = " & Trim(Str(Saturation)) & "; LIGHTNESS = " & Trim(Str(Lightness))

            MsgFormMessage = Mesg & vbLf & vbLf & Mesg1
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            Exit Sub
        End If

        Exit Sub

CheckInputErr:
        ' Error 5 is the Visual Basic code for an invalid argument, as raised by an out-of-range
        ' GetPixel. It alone gets the edge warning.
        If Err.Number = 5 Then
            MsgFormMessage = "WARNING: TOO CLOSE TO THE EDGE!"
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            Beep()
            IngrandimentoOn = False
            FlagActiveReview = False
            ChiudiFinestreIngrandimento()
            System.Windows.Forms.Application.DoEvents()

            Exit Sub
        End If

        ' Any other error closes the magnifier silently except for the beep, leaving the
        ' selections as they were.
        Beep()
        IngrandimentoOn = False
        FlagActiveReview = False
        ChiudiFinestreIngrandimento()
        System.Windows.Forms.Application.DoEvents()

        Exit Sub

    End Sub
    ''' <summary>
    ''' Compares the three RGB ranges and the two fine-tuning values with their Mem copies. If any
    ''' differ, it asks whether to undo; answer 1 restores all five values, saves the setup and
    ''' recounts the areas, and answer 2 keeps the changes. The returned Byte is 0 on every path.
    ''' </summary>
    Private Function ScegliMaskUndo() As Byte
        Dim FlagChangesMaschera As Byte


        'Opzione BloccoMaschere
        FlagChangesMaschera = 0

        If RangeSelezionePositivaRed <> MemRangeSelezionePositivaRed Then
            FlagChangesMaschera = 1
        End If

        If RangeSelezionePositivaGreen <> MemRangeSelezionePositivaGreen Then
            FlagChangesMaschera = 1
        End If

        If RangeSelezionePositivaBlue <> MemRangeSelezionePositivaBlue Then
            FlagChangesMaschera = 1
        End If

        If ColorFineTuningAA <> MemColorFineTuningAA Then
            FlagChangesMaschera = 1
        End If

        If ColorFineTuningBB <> MemColorFineTuningBB Then
            FlagChangesMaschera = 1
        End If


        If FlagChangesMaschera = 1 Then


            MsgFormMessage = "DO YOU WANT TO UNDO MASK CHANGES?"
            ButtonsFormMessage = 11
            ApriFormMessage(1)

            Select Case ResponseFormMessage

                Case 1
                    '--------Blocco Maschere

                    RangeSelezionePositivaRed = MemRangeSelezionePositivaRed
                    RangeSelezionePositivaGreen = MemRangeSelezionePositivaGreen
                    RangeSelezionePositivaBlue = MemRangeSelezionePositivaBlue
                    ColorFineTuningAA = MemColorFineTuningAA
                    ColorFineTuningBB = MemColorFineTuningBB
                    ' The restored values are shown and persisted before the image data is
                    ' rebuilt, so the setup file and the recount use the same values.
                    AggiornaLabelGroupBoxTuning()
                    SalvaSetup()
                    SaveImageData(1)
                    UpdateImageDataWinimage(1)

                    ColorAttivo = 1
                    ConteggiaAreeTrovate(0)

                    System.Windows.Forms.Application.DoEvents()

                Case 2

            End Select

        End If

        Return 0
    End Function
    ''' <summary>
    ''' Lays out the image box, the two scroll bars, the corner button and the side frames for an
    ''' image of the given pixel size. It does nothing while PrimoPuntoLineaX is non-zero or the
    ''' form is minimised.
    ''' </summary>
    Private Sub InizializzaScrollImmagine(ByVal NumeroPixelXImmagine As Integer, ByVal NumeroPixelYImmagine As Integer)
        Dim vv As Short, WidthDesFrame As Integer, HeightDesFrame As Integer, XEmme As Integer, YEmme As Integer, TopImmagine As Integer
        Dim X1ScrollBar As Integer, Y1ScrollBar As Integer, Width1, Height1, X0Img As Integer, Y0Img As Integer, sust As Integer

        If PrimoPuntoLineaX <> 0 Then Exit Sub

        ' sust is the width reserved at the right edge for the two side frames, twice the width of
        ' FrameLabels.
        sust = FrameLabels.Width * 2

        If WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            'do nothing
        Else

            ' SetScrollVisibility returning 0 hides both bars and the corner button. A resize
            ' percentage other than 100 hides them in any case.
            If SetScrollVisibility(LarghezzaSchermoGlobale - sust, AltezzaSchermoGlobale, NumeroPixelXImmagine, NumeroPixelYImmagine) = 0 Then
                HScroll1.Visible = False
                VScroll1.Visible = False

                Command9.Visible = False
            Else
                HScroll1.Visible = True
                VScroll1.Visible = True

                Command9.Visible = True
            End If

            If PercentageResize <> 100 Then
                HScroll1.Visible = False
                VScroll1.Visible = False

                Command9.Visible = False
            End If

            Y1ScrollBar = VScroll1.Width
            X1ScrollBar = HScroll1.Height

            Width1 = NumeroPixelXImmagine
            ImmagineFormAutoCount.Left = 0
            ImmagineFormAutoCount.Width = Width1

            ' Scrollable extents are the image size minus the space taken by the bar and the
            ' frames. Abs is used below, so a negative extent is treated as positive.
            WidthDesFrame = ImmagineFormAutoCount.Width - (Y1ScrollBar + sust)

            Height1 = NumeroPixelYImmagine
            ImmagineFormAutoCount.Top = 0
            ImmagineFormAutoCount.Height = Height1

            HeightDesFrame = ImmagineFormAutoCount.Height - X1ScrollBar

            System.Windows.Forms.Application.DoEvents()

            VScroll1.Width = Y1ScrollBar
            VScroll1.Minimum = 0

            ' The reachable Value of a WinForms scroll bar is Maximum - LargeChange + 1, so the
            ' first assignment makes the reachable value equal the extent. The next three lines
            ' make the page one quarter of that extent while keeping the same reachable value. For
            ' example, an extent of 800 with LargeChange 10 gives 809, then vv 200, then Maximum
            ' 999 and LargeChange 200, so the reachable value is 999 - 200 + 1 = 800.
            VScroll1.Maximum = CInt(System.Math.Abs(HeightDesFrame) + VScroll1.LargeChange - 1)
            vv = (VScroll1.Maximum - VScroll1.LargeChange + 1) / 4
            VScroll1.Maximum = VScroll1.Maximum + vv - VScroll1.LargeChange
            VScroll1.LargeChange = CInt(vv)

            ' Small step is one twelfth of the reachable range, so 800 gives 66.67, stored as 67.
            VScroll1.SmallChange = CInt((VScroll1.Maximum - VScroll1.LargeChange + 1) / 12)
            VScroll1.Left = LarghezzaSchermoGlobale - VScroll1.Width - sust '------------------------------------------- sist. VScroll1
            VScroll1.Top = 0
            VScroll1.Height = AltezzaSchermoGlobale - X1ScrollBar


            HScroll1.Height = X1ScrollBar
            HScroll1.Minimum = 0

            HScroll1.Maximum = CInt(System.Math.Abs(WidthDesFrame) + HScroll1.LargeChange - 1)
            ' The horizontal bar uses half the extent as its page and a quarter of the range as
            ' its small step. For example, 1000 gives a page of 500 and a step of 250, and the
            ' reachable value stays 1000.
            vv = (HScroll1.Maximum - HScroll1.LargeChange + 1) / 2
            HScroll1.Maximum = HScroll1.Maximum + vv - HScroll1.LargeChange
            HScroll1.LargeChange = CInt(vv)

            HScroll1.SmallChange = CInt((HScroll1.Maximum - HScroll1.LargeChange + 1) / 4)
            HScroll1.Left = 0
            HScroll1.Top = AltezzaSchermoGlobale - HScroll1.Height '------------- sist HScroll1
            ' The horizontal bar stops where the vertical bar begins, and Command9 fills the
            ' corner square between the two.
            HScroll1.Width = VScroll1.Left

            Command9.Text = ""
            Command9.Height = HScroll1.Height
            Command9.Width = VScroll1.Width
            Command9.Top = VScroll1.Height
            Command9.Left = HScroll1.Width

            FrameLabels.Height = AltezzaSchermoGlobale
            FrameComandi.Height = AltezzaSchermoGlobale

            FrameComandi.Left = LarghezzaSchermoGlobale - sust
            ' FrameComandi starts at the reserved strip, and FrameLabels sits half the strip
            ' further right.
            FrameLabels.Left = FrameComandi.Left + (sust / 2)

            TopImmagine = ImmagineFormAutoCount.Top

            FrameLabels.Top = TopImmagine
            FrameComandi.Top = TopImmagine

            ImmagineFormAutoCount.Width = Width1 'flag
            ComandoFrecciaSu.Visible = True
            ComandoFrecciaGiù.Visible = True


            ImmagineFormAutoCount.Height = Height1

            ' Caches the reachable vertical range as Short values for use elsewhere in the form.
            ValoreMinimoVScroll = CShort(VScroll1.Minimum)
            ValoreMassimoVScroll = CShort(VScroll1.Maximum - VScroll1.LargeChange + 1) '-----positivo

            ' Re-centres and hides the magnifier boxes after the screen layout has been set.
            MagnificationZoomManagement()

            If FlagTestImageFile Then
                CancellaBarreScroll()
            End If

            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub
    ''' <summary>
    ''' Sizes the three magnifier boxes as the same square of side ZoomFinalAreaSide, stacked and
    ''' centred on the screen, then hides them. For example, on a 1920 by 1080 screen with side 400,
    ''' Left is 760 and Top is 340.
    ''' </summary>
    Private Sub MagnificationZoomManagement()

        IngrandimentoBase.Width = CInt(ZoomFinalAreaSide)
        IngrandimentoBase.Height = CInt(ZoomFinalAreaSide)
        IngrandimentoBase.Left = CInt(LarghezzaSchermoGlobale / 2 - IngrandimentoBase.Width / 2)
        IngrandimentoBase.Top = CInt(AltezzaSchermoGlobale / 2 - IngrandimentoBase.Height / 2)


        IngrandimentoConSoglia.Width = IngrandimentoBase.Width
        IngrandimentoConSoglia.Height = IngrandimentoBase.Height
        IngrandimentoConSoglia.Left = IngrandimentoBase.Left
        IngrandimentoConSoglia.Top = IngrandimentoBase.Top

        IngrandimentoSenzaSoglia.Width = IngrandimentoBase.Width
        IngrandimentoSenzaSoglia.Height = IngrandimentoBase.Height
        IngrandimentoSenzaSoglia.Left = IngrandimentoBase.Left
        IngrandimentoSenzaSoglia.Top = IngrandimentoBase.Top

        ' All three stay hidden after any zoom change. The selection handler also uses
        ' ZoomFinalAreaSide and ZoomSourceAreaSide to map clicks back to the bitmap.
        IngrandimentoBase.Visible = False
        IngrandimentoConSoglia.Visible = False
        IngrandimentoSenzaSoglia.Visible = False


    End Sub
    ''' <summary>
    ''' Drops the selections added in the current session by lowering the count. This works because
    ''' those entries were appended at the top of the colour arrays.
    ''' </summary>
    Private Sub AnnullaSelezioniColore()
        'Annullo selezioni

        If NumeroSelezioniFormIngrandimento > 0 Then
            ' The array slots above the new count are not cleared.
            ' NumeroSelezioniFormIngrandimento keeps its value here.
            ContaSelezioniColori = ContaSelezioniColori - NumeroSelezioniFormIngrandimento
            SaveImageData(1)
            UpdateImageDataWinimage(1)

            ColorAttivo = 1
            ConteggiaAreeTrovate(0)

            ImmagineFormAutoCount.Focus()
        End If

        ' Once no selection is left, Button4 is hidden and Button14 is disabled.
        If ContaSelezioniColori = 0 Then
            Button4.Visible = False
            Button14.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' Source-side choices of 100, 150, 200 and 250 pixels. With a final side of 400 they give zoom
    ''' ratios of 4, about 2.67, 2 and 1.6, and the check marks behave like a radio group.
    ''' </summary>
    Private Sub MenuItem36_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem36.Click
        ZoomSourceAreaSide = 100

        MagnificationZoomManagement()
        MenuItem36.Checked = True
        MenuItem37.Checked = False
        MenuItem38.Checked = False
        MenuItem44.Checked = False
        SalvaSetup()

    End Sub
    Private Sub MenuItem37_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem37.Click

        ZoomSourceAreaSide = 150
        MagnificationZoomManagement()
        MenuItem36.Checked = False
        MenuItem37.Checked = True
        MenuItem38.Checked = False
        MenuItem44.Checked = False
        SalvaSetup()

    End Sub
    Private Sub MenuItem38_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem38.Click

        ZoomSourceAreaSide = 200
        MagnificationZoomManagement()
        MenuItem36.Checked = False
        MenuItem37.Checked = False
        MenuItem38.Checked = True
        MenuItem44.Checked = False
        SalvaSetup()

    End Sub
    Private Sub MenuItem44_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem44.Click

        ZoomSourceAreaSide = 250
        MagnificationZoomManagement()
        MenuItem36.Checked = False
        MenuItem37.Checked = False
        MenuItem38.Checked = False
        MenuItem44.Checked = True
        SalvaSetup()
    End Sub
    ''' <summary>
    ''' Final-side choices of 400, 600, 800 and 1000 pixels set the size of the on-screen magnifier
    ''' square. Each choice is saved through SalvaSetup.
    ''' </summary>
    Private Sub MenuItem30_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem30.Click

        ZoomFinalAreaSide = 400
        MagnificationZoomManagement()
        MenuItem30.Checked = True
        MenuItem31.Checked = False
        MenuItem32.Checked = False
        MenuItem33.Checked = False
        SalvaSetup()
    End Sub
    Private Sub MenuItem31_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem31.Click
        ZoomFinalAreaSide = 600
        MagnificationZoomManagement()
        MenuItem30.Checked = False
        MenuItem31.Checked = True
        MenuItem32.Checked = False
        MenuItem33.Checked = False
        SalvaSetup()
    End Sub
    Private Sub MenuItem32_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem32.Click
        ZoomFinalAreaSide = 800
        MagnificationZoomManagement()
        MenuItem30.Checked = False
        MenuItem31.Checked = False
        MenuItem32.Checked = True
        MenuItem33.Checked = False
        SalvaSetup()
    End Sub
    Private Sub MenuItem33_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem33.Click
        ZoomFinalAreaSide = 1000
        MagnificationZoomManagement()
        MenuItem30.Checked = False
        MenuItem31.Checked = False
        MenuItem32.Checked = False
        MenuItem33.Checked = True
        SalvaSetup()
    End Sub
    ''' <summary>
    ''' Restores both default sides. MagnificationZoomManagement runs after each one, and the second
    ''' call gives the final layout.
    ''' </summary>
    Private Sub MenuItem42_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem42.Click
        ZoomSourceAreaSide = DefaultSourceAreaSide
        MagnificationZoomManagement()
        MenuItem36.Checked = False
        MenuItem37.Checked = False
        MenuItem38.Checked = True
        MenuItem44.Checked = False

        ZoomFinalAreaSide = DefaultFinalAreaSide

        MagnificationZoomManagement()
        MenuItem30.Checked = True
        MenuItem31.Checked = False
        MenuItem32.Checked = False
        MenuItem33.Checked = False
        SalvaSetup()
    End Sub
    ''' <summary>
    ''' Removes one entry from the colour arrays by copying them aside and writing them back without
    ''' that index. For example, deleting entry 2 of 4 moves the old entries 1, 3 and 4 to positions
    ''' 1, 2 and 3 and sets the count to 3.
    ''' </summary>
    Private Sub CancellaUnaMaschera(ByVal NumeroMascheraDaCancellare As Integer)
        Dim J1 As Integer, J2 As Integer
        Dim Massimo As Integer
        Dim TempRed() As Integer, TempGreen() As Integer, TempBlue() As Integer
        Dim RedBiancoTemp As Integer, GreenBiancoTemp As Integer, BlueBiancoTemp As Integer

        J2 = 0
        Massimo = ContaSelezioniColori

        ' ReDim takes an upper bound, so the temporary arrays hold indices 0 to
        ' ContaSelezioniColori, and index 0 stays unused.
        ReDim TempRed(ContaSelezioniColori)
        ReDim TempGreen(ContaSelezioniColori)
        ReDim TempBlue(ContaSelezioniColori)

        '------------------------------------------------Senza sto ciclo si mischia tutto
        K = 1

        Do While K <= Massimo

            TempRed(K) = RedColoreSelezionato(K)
            TempGreen(K) = GreenColoreSelezionato(K)
            TempBlue(K) = BlueColoreSelezionato(K)


            K = K + 1

        Loop


        RedBiancoTemp = CorrezioneBiancoRed
        GreenBiancoTemp = CorrezioneBiancoGreen
        BlueBiancoTemp = CorrezioneBiancoBlue

        J = 1

        ' An index outside 1 to Massimo matches no entry, so every entry is copied back and the
        ' count stays unchanged.
        Do While J <= Massimo
            If J <> NumeroMascheraDaCancellare Then
                J2 = J2 + 1
                RedColoreSelezionato(J2) = TempRed(J)
                GreenColoreSelezionato(J2) = TempGreen(J)
                BlueColoreSelezionato(J2) = TempBlue(J)
            End If


            J = J + 1

        Loop

        ' The three CorrezioneBianco values are set back to what they held before the arrays were
        ' rewritten.
        CorrezioneBiancoRed = RedBiancoTemp
        CorrezioneBiancoGreen = GreenBiancoTemp
        CorrezioneBiancoBlue = BlueBiancoTemp


        ' The new count and the rebuilt image data go through the same recount sequence used after
        ' adding or undoing selections.
        ContaSelezioniColori = J2
        SaveImageData(1)
        UpdateImageDataWinimage(1)

        ColorAttivo = 1
        ConteggiaAreeTrovate(0)


    End Sub
    ''' <summary>
    ''' Opens the colour-change dialog and, for an administrator in analysis type 0, asks for a new
    ''' RGB-sum cut-off. It then saves the setup, rebuilds the image data and refreshes the
    ''' threshold display, the title and any open magnifier.
    ''' </summary>
    Private Sub ChangeColorMaskRange()
        Dim quanti As Short, liv As Short
        Dim Ind As Short, temp As Integer
        Dim cc2 As Boolean
        Dim myfrmsceltamodificacolori As FormSceltaModificaColori


        cc2 = True

        ' In analysis type 0 without administrator rights, the dialog opens only when the Tuning
        ' menu item is checked.
        Select Case FlagAnalysisType
            Case 0
                Select Case FlagAdministratorEnabled_2

                    Case 0
                        If Not MenuItemShowTuningAutoCount.Checked Then
                            Beep()
                            Exit Sub
                        End If

                    Case cc2
                        'Prosegui
                End Select

        End Select

        ' While the magnifier is open, changes are allowed only in review mode.
        If IngrandimentoOn And Not FlagActiveReview Then
            Beep()
            Exit Sub
        End If

        ' TipoSceltaModificaColori is set for analysis types 0 and 1 only. Any other type leaves
        ' the previous value for the dialog.
        If FlagAnalysisType = 0 Then TipoSceltaModificaColori = 0
        If FlagAnalysisType = 1 Then TipoSceltaModificaColori = 1

        myfrmsceltamodificacolori = New FormSceltaModificaColori
        myfrmsceltamodificacolori.ShowDialog()
        myfrmsceltamodificacolori.Dispose()


        If FlagAdministratorEnabled_2 And FlagAnalysisType = 0 Then
            MIBLabel = "Cut-off of RGB sum (Administrator status)"
            MIBDefValue = Trim(Str(CutOffRGBSum))

            Dim MyMyInputBox As MyInputBox = New MyInputBox
            MyMyInputBox.ShowDialog()
            At = MIBOutputValue
            MyMyInputBox.Dispose()

            ' An empty answer leaves the cut-off unchanged. Otherwise the parsed value replaces
            ' both DefaultCutOffRGBSum and CutOffRGBSum.
            If At <> "" Then
                DefaultCutOffRGBSum = CInt(MyVal(At))
                CutOffRGBSum = DefaultCutOffRGBSum

            End If
        End If


        AggiornaLabelGroupBoxTuning()

        System.Windows.Forms.Application.DoEvents()
        SalvaSetup()
        SaveImageData(1)
        UpdateImageDataWinimage(1)

        SogliaOn()

        AggiornaTitoloFormAutoCount()

        ' An open magnifier has its bitmaps rebuilt so that it shows the new ranges.
        If IngrandimentoOn Then
            ManagementBitmapIngrandimento(AltPress)
            SettaBitmapIngrandimento()

            IngrandimentoBase.Visible = True
        End If

    End Sub

End Class
