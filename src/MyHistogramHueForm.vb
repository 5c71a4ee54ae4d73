''' <summary>
''' Shows a histogram of hue, saturation or lightness, chosen by DisplayHistogramType, in a fixed
''' dialog. The Load handler sizes the graph from global dimensions and places the title, the axis
''' labels and five tick labels around it. The Paint handler groups the global count array
''' ArrayContaGlobParametroBase into NumeroBarreIstogramma bars. Each bar's height comes from the
''' average count of its group, and its fill colour from the average of Automorf1's per-bin red,
''' green and blue arrays. Moving the mouse over the graph turns the cursor's x position into a
''' level value on the X-axis label.
''' </summary>
Public Class MyHistogramHueForm
    '
    Private NumeroBarreIstogramma As Integer
    '
    Private ValoreMinimoAsseYIstogramma As Integer = 0
    '
    Private ArrayValoriIstogrammaLoc1(255) As Integer
    Private ArrayValoriIstogrammaLoc2(255) As Integer
    Private ArrayValoriIstogrammaLoc3(255) As Integer
    '
    Private ColoreIstogrammaRed As Color = Color.Red
    Private ColoreIstogrammaGreen As Color = Color.Green
    Private ColoreIstogrammaBlue As Color = Color.Blue
    '
    Private Sub MyHistogramHueForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        '
        '12 03 2025
        'Modificato per sorgente immagini da PictureBox a Bitmap
        '
        HistogramGraph.Height = AltezzaIstogrammaGlobal
        ' The graph size comes from globals, and every later position and the form's own size are
        ' derived from it, so it must be set first.
        HistogramGraph.Width = LarghezzaIstogrammaGlobal
        '
        SettaColoriForm()
        '
        Dim PosX As Integer
        Dim PosY As Integer
        '
        Dim R1 As Byte
        Dim R2 As Byte
        Dim R3 As Byte
        '
        Call IntegerToRGB(ColoreComuneSfondoForms, R1, R2, R3)
        '
        Dim CT As Integer = SetColorTextLabel(R1, R2, R3)
        '
        Select Case CT
            ' SetColorTextLabel picks a label text colour that stays readable on the shared
            ' background colour. Labels are forced to white or black, and any other return value
            ' leaves their designer colours.
            Case SetColoreCaratteriLabel.BianchiForzato
                LabelTitoloIstogramma.ForeColor = Color.White
                LabelAsseYIstogramma.ForeColor = Color.White
                LabelAsseXIstogramma.ForeColor = Color.White
                LabelVMinAsseX.ForeColor = Color.White
                LabelV25percAsseX.ForeColor = Color.White
                LabelV50percAsseX.ForeColor = Color.White
                LabelV75percAsseX.ForeColor = Color.White
                LabelVMaxAsseX.ForeColor = Color.White
                '
            Case SetColoreCaratteriLabel.NeriForzato
                LabelTitoloIstogramma.ForeColor = Color.Black
                LabelAsseYIstogramma.ForeColor = Color.Black
                LabelAsseXIstogramma.ForeColor = Color.Black
                LabelVMinAsseX.ForeColor = Color.Black
                LabelV25percAsseX.ForeColor = Color.Black
                LabelV50percAsseX.ForeColor = Color.Black
                LabelV75percAsseX.ForeColor = Color.Black
                LabelVMaxAsseX.ForeColor = Color.Black
                '
        End Select
        '
        NumeroBarreIstogramma = 48
        '
        PosX = 50
        ' The graph gets a 50-pixel margin on the left and top, and the form mirrors it on the
        ' right and bottom. The height gets 40 more for the axis text and the Close button: a
        ' 512-wide graph gives a 612-wide form.
        PosY = 50
        '
        HistogramGraph.Top = PosY
        HistogramGraph.Left = PosX
        '
        Me.Width = PosX + HistogramGraph.Width + PosX
        Me.Height = PosY + HistogramGraph.Height + PosY + 40
        '
        Select Case DisplayHistogramType
            ' The title shows the global pixel count. A type other than 1, 2 or 3 leaves the
            ' designer text.
            Case 1
                LabelTitoloIstogramma.Text = "HUE  (No. " + Trim(Str(NumeroPixelIstogrammaHSL)) + " positive pixels)"
            Case 2
                LabelTitoloIstogramma.Text = "SATURATION  (No. " + Trim(Str(NumeroPixelIstogrammaHSL)) + " positive pixels)"
            Case 3
                LabelTitoloIstogramma.Text = "LIGHTNESS  (No. " + Trim(Str(NumeroPixelIstogrammaHSL)) + " positive pixels)"
        End Select
        LabelTitoloIstogramma.BorderStyle = BorderStyle.None
        ' The title sits directly above the graph, centred on it by half the difference of their
        ' widths.
        LabelTitoloIstogramma.Top = HistogramGraph.Top - LabelTitoloIstogramma.Height
        LabelTitoloIstogramma.Left = HistogramGraph.Left + CInt(HistogramGraph.Width / 2) - CInt(LabelTitoloIstogramma.Width / 2)
        LabelAsseYIstogramma.Text = "Number of pixels"
        LabelAsseYIstogramma.BorderStyle = BorderStyle.None
        LabelAsseYIstogramma.Top = HistogramGraph.Top
        ' The Y label's Height is used as its horizontal offset. The next line rebuilds its text
        ' with one character per line, so it reads top to bottom in a narrow column left of the
        ' graph.
        LabelAsseYIstogramma.Left = HistogramGraph.Left - (LabelAsseYIstogramma.Height + 1)
        LabelAsseYIstogramma.Text = String.Join(Environment.NewLine, Array.ConvertAll(LabelAsseYIstogramma.Text.ToCharArray(), Function(c) c.ToString()))
        '
        LabelAsseXIstogramma.Text = "Level"
        LabelAsseXIstogramma.BorderStyle = BorderStyle.None
        LabelAsseXIstogramma.Top = HistogramGraph.Top + HistogramGraph.Height + 21
        ' Centred under the graph, 21 pixels below it so it clears the tick labels, and shifted 10
        ' pixels left.
        LabelAsseXIstogramma.Left = HistogramGraph.Left + CInt(HistogramGraph.Width / 2) - CInt(LabelAsseXIstogramma.Width / 2) - 10
        '
        ButtonClose.Top = LabelAsseXIstogramma.Top + 25
        ButtonClose.Left = LabelAsseXIstogramma.Left - 12
        '
        Dim Larghezza02 = HistogramGraph.Width
        Dim ValoreMassimoAsseX As Integer = 0
        ' The X-axis maximum depends on the histogram type and stays 0 for any other type, in
        ' which case every tick label reads 0.
        Select Case DisplayHistogramType
            Case 1
                ValoreMassimoAsseX = HueMaxRange
            Case 2
                ValoreMassimoAsseX = SatMaxRange
            Case 3
                ValoreMassimoAsseX = LitMaxRange
        End Select
        '
        LabelVMinAsseX.Text = "0"
        LabelVMinAsseX.BorderStyle = BorderStyle.None
        LabelVMinAsseX.Top = HistogramGraph.Top + HistogramGraph.Height
        LabelVMinAsseX.Left = HistogramGraph.Left - (LabelVMinAsseX.Width / 2)
        '
        LabelV25percAsseX.Text = Trim(Str(CInt(ValoreMassimoAsseX / 4)))
        LabelV25percAsseX.BorderStyle = BorderStyle.None
        LabelV25percAsseX.Top = HistogramGraph.Top + HistogramGraph.Height
        LabelV25percAsseX.Left = HistogramGraph.Left + CInt(Larghezza02 / 4) - (LabelV25percAsseX.Width / 2)
        '
        LabelV50percAsseX.Text = Trim(Str(CInt(ValoreMassimoAsseX / 2)))
        LabelV50percAsseX.BorderStyle = BorderStyle.None
        LabelV50percAsseX.Top = HistogramGraph.Top + HistogramGraph.Height
        LabelV50percAsseX.Left = HistogramGraph.Left + CInt(Larghezza02 / 2) - (LabelV50percAsseX.Width / 2)
        '
        LabelV75percAsseX.Text = Trim(Str(CInt(ValoreMassimoAsseX / 4 * 3)))
        LabelV75percAsseX.BorderStyle = BorderStyle.None
        LabelV75percAsseX.Top = HistogramGraph.Top + HistogramGraph.Height
        LabelV75percAsseX.Left = HistogramGraph.Left + CInt(Larghezza02 / 4 * 3) - (LabelV75percAsseX.Width / 2)
        '
        LabelVMaxAsseX.Text = Trim(Str(ValoreMassimoAsseX))
        LabelVMaxAsseX.BorderStyle = BorderStyle.None
        LabelVMaxAsseX.Top = HistogramGraph.Top + HistogramGraph.Height
        LabelVMaxAsseX.Left = HistogramGraph.Left + HistogramGraph.Width - (LabelVMaxAsseX.Width / 2)
        '
        SettaColoriForm()
        '
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        ' Centres the form on the screen using the global screen dimensions, after its size is
        ' final.
        Me.Top = CInt((AltezzaSchermoGlobale - Me.Height) / 2)
        Me.Left = CInt((LarghezzaSchermoGlobale - Me.Width) / 2)
        '
        TopMost = True
        '
        Application.DoEvents()
        '
    End Sub
    '
    Private Sub HistogramGraph_Paint(sender As Object, e As PaintEventArgs) Handles HistogramGraph.Paint
        '
        On Error GoTo L0 '29 07 2025
        '
        Dim CT As Integer
        '
        Dim XScaleFactor As Single
        Dim YScaleFactor As Single
        '
        Dim red As Integer
        Dim green As Integer
        Dim blue As Integer
        '
        Dim GrayMag As Integer = 0
        Dim Red_Mag As Integer = 0
        Dim Green_Mag As Integer = 0
        Dim Blue_Mag As Integer = 0
        Dim RGB_Mag As Integer = 0
        '
        Dim cont As Integer = 0
        '
        Dim ValoreMassimoAsseY As Integer
        '
        Dim rw As Integer
        '
        Dim NumeroPosizioniBarraPesante As Integer = 0
        '
        Dim Base_rw As Integer = 0
        '
        Dim ContContatore As Integer
        Dim ContCambioBarra As Integer = 0
        Dim ContCambioBarraFinale As Integer = 0
        '
        Dim ColoreIstogrammaGray As Color = Color.Gray
        '
        ArrayValoriIstogrammaLoc1 = ArrayContaGlobParametroBase ' ArrayValoriIstogramma
        '
        'Qui non serve passare i 3 Array rgb, perchè la percentuale
        'è data in rapporto alla somma dei 3 (rosso verde blu):
        'quindi è come lavorare quindi in scala grigio come per il
        'Brightness
        '
        rw = ArrayValoriIstogrammaLoc1.GetUpperBound(0)
        '
        ContContatore = CInt(CSng(rw / NumeroBarreIstogramma))
        '
        ValoreMassimoAsseY = 0
        ' First pass: counts are summed in groups of ContContatore bins and each group is
        ' averaged. The largest average becomes the Y-axis maximum. With an upper bound of 255 and
        ' 48 bars, 255/48 is 5.3125, so groups are 5 bins, and the one bin left after the last
        ' full group is not averaged.
        Dim AppoValoreMass As Integer = 0
        '
        For cont = 0 To rw
            ValoreMassimoAsseY += ArrayValoriIstogrammaLoc1(cont)
            ContCambioBarra = ContCambioBarra + 1
            If ContCambioBarra = ContContatore Then
                ValoreMassimoAsseY = CInt(CSng(ValoreMassimoAsseY / ContCambioBarra))
                If ValoreMassimoAsseY > AppoValoreMass Then
                    AppoValoreMass = ValoreMassimoAsseY
                End If
                '
                ContCambioBarra = 0
                ValoreMassimoAsseY = 0
                '
            End If
        Next cont
        '
        ValoreMassimoAsseY = AppoValoreMass
        '
        e.Graphics.Clear(HistogramGraph.BackColor)
        ' X maps one bin to Width/(rw+1) pixels. The negative Y scale flips the axis, and the
        ' translation moves the origin to the bottom edge, so bars grow upward from y = 0 in count
        ' units. Any run-time error in this handler jumps to L0.
        XScaleFactor = CSng(HistogramGraph.Width / (rw + 1))
        YScaleFactor = CSng(-HistogramGraph.Height / ValoreMassimoAsseY)
        ' Scale to do the scaled drawing
        e.Graphics.ScaleTransform(XScaleFactor, YScaleFactor, Drawing2D.MatrixOrder.Append)
        e.Graphics.TranslateTransform(0, HistogramGraph.Height, Drawing2D.MatrixOrder.Append)
        '
        GrayMag = 0
        Red_Mag = 0
        Green_Mag = 0
        Blue_Mag = 0
        RGB_Mag = 0
        '
        ContCambioBarra = 0
        ContCambioBarraFinale = 0
        NumeroPosizioniBarraPesante = 0
        Base_rw = 0
        ' Second pass: the same grouping is repeated, and one bar is drawn per completed group.
        Dim ContGeneraleSuiPixel As Integer = 0
        '
        For cont = 0 To rw
            ContCambioBarra = ContCambioBarra + 1
            '
            'calcolo delle medie di GUI, BOX, AOI sul "valore" del pixel
            If ArrayValoriIstogrammaLoc1(cont) > 0 Then
                ' Only bins with a nonzero count add to the colour averages, while GrayMag sums
                ' the counts of all of them.
                ContGeneraleSuiPixel = ContGeneraleSuiPixel + 1
                GrayMag += ArrayValoriIstogrammaLoc1(cont)
                ' The colour arrays are indexed by the same bin as the count array, so each
                ' nonempty bin adds its colour once.
                red = Automorf1.ArrayValoriIstogrammaRed(cont)
                green = Automorf1.ArrayValoriIstogrammaGreen(cont)
                blue = Automorf1.ArrayValoriIstogrammaBlue(cont)
                Red_Mag = Red_Mag + red
                Green_Mag = Green_Mag + green
                Blue_Mag = Blue_Mag + blue
                RGB_Mag = RGB_Mag + red + green + blue
            End If
            '
            If ContCambioBarra = ContContatore Then
                ' A group is complete. From the NumeroBarreIstogramma-th group on, Base_rw makes
                ' the bar one bin wider.
                ContCambioBarraFinale = ContCambioBarraFinale + 1
                '10 11 2023 Aggiunta per generare nr. risultato coerente col nr. di barre settate in newparameters
                '26 11 2023 passato a 1 da 2 per risolvere problema 50 invece di 48
                If ContCambioBarraFinale = NumeroBarreIstogramma Then Base_rw = 1
                '10 03 2025
                If ContGeneraleSuiPixel > 0 And RGB_Mag > 0 Then
                    '
                    GrayMag = CInt(CSng(GrayMag / ContCambioBarra))
                    '
                    Red_Mag = CInt(CSng(Red_Mag / ContGeneraleSuiPixel))
                    ' Colours are averaged over nonempty bins only. The height above divides by
                    ' every bin in the group, as the first pass did, so the largest bar matches
                    ' the axis maximum.
                    Green_Mag = CInt(CSng(Green_Mag / ContGeneraleSuiPixel))
                    Blue_Mag = CInt(CSng(Blue_Mag / ContGeneraleSuiPixel))
                    '
                    Dim OleColorA As Color = System.Drawing.ColorTranslator.FromOle(RGB(Red_Mag, Green_Mag, Blue_Mag))
                    '
                    Dim altezza As Integer = CInt(GrayMag)
                    ' Bars are scaled to 80 percent of their average, leaving headroom above the
                    ' tallest one. An average of 250 gives a height of 200.
                    altezza = altezza * 80 / 100
                    '23 11 2023
                    '
                    Dim NewSquare = New Rectangle(NumeroPosizioniBarraPesante - 0, ValoreMinimoAsseYIstogramma, ContContatore + Base_rw, altezza)
                    '
                    Dim objBrush As SolidBrush
                    ' The rectangle is in bin units: x is the last index of the previous group, so
                    ' each bar starts one bin back and overlaps its neighbour. With 5-bin groups
                    ' the first bar spans x 0 to 5 and the second starts at 4.
                    Dim pen As Pen
                    '
                    Dim MyColor = OleColorA
                    ' The fill colour is the averaged RGB converted through an OLE colour. The pen
                    ' width of 0 draws a one-pixel outline whatever the scale transform.
                    objBrush = New SolidBrush(MyColor)
                    '
                    pen = New Pen(ColoreIstogrammaGray, 0)
                    '27 08 2023
                    e.Graphics.FillRectangle(objBrush, NewSquare)
                    '10 11 2023 da rimuovere per togliere il bordo nero della colonna
                    e.Graphics.DrawRectangle(pen, NewSquare)
                    '
                    objBrush.Dispose()
                    ' A brush and a pen are created for each bar, so both are disposed before the
                    ' next group.
                    pen.Dispose()
                    '
                End If
                '
                NumeroPosizioniBarraPesante = cont ' Perchè parte sempre da un byte precedente
                '
                ContCambioBarra = 0
                ' Clears every accumulator so the next group starts from zero.
                ContGeneraleSuiPixel = 0
                GrayMag = 0
                Red_Mag = 0
                Green_Mag = 0
                Blue_Mag = 0
                RGB_Mag = 0
            End If
        Next
        '
        e.Graphics.ResetTransform()
        ' The transform is reset so the border is drawn in pixels. Width-1 and Height-1 keep the
        ' right and bottom edges inside the control.
        e.Graphics.DrawRectangle(Pens.Black, 0, 0, HistogramGraph.Width - 1, HistogramGraph.Height - 1)
        '
        Exit Sub
L0:
        ' On any error in painting, the form beeps and closes instead of showing a partial graph.
        Beep()
        Me.Close()
        '
    End Sub
    ''' <summary>
    ''' Background and button colours are stored as OLE colour integers in Automorf1 and converted
    ''' here. Load calls this both before and after the layout.
    ''' </summary>
    Private Sub SettaColoriForm()
        ' Codice V 06 2023 NEW PARAMETERS
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)
        ButtonClose.BackColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
        ButtonClose.ForeColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
        '
        Application.DoEvents()
        '
    End Sub

    ''' <summary>
    ''' Closing is the only action the dialog offers.
    ''' </summary>
    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        '
        Me.Close()
    End Sub
    '
    '
    Private Sub HistogramGraph_MouseMove(sender As Object, e As MouseEventArgs) Handles HistogramGraph.MouseMove
        ' The level is max times x over width, computed as max divided by Width/x: a 500-wide
        ' graph, x = 250 and a maximum of 360 give a ratio of 2 and a level of 180.
        Dim Rapporto01 As Double
        Dim Result As Double
        Dim VerBufferByte02 As Integer
        '
        If e.X = 0 Then
            VerBufferByte02 = 0
        Else
            Rapporto01 = HistogramGraph.Width / e.X
            If Rapporto01 = 0 Then
                VerBufferByte02 = 0
            Else
                ' A type other than 1, 2 or 3 leaves Result at 0, and assigning it to the Integer
                ' rounds the level.
                Select Case DisplayHistogramType
                    Case 1
                        Result = HueMaxRange / Rapporto01
                    Case 2
                        Result = SatMaxRange / Rapporto01
                    Case 3
                        Result = LitMaxRange / Rapporto01
                End Select
                '
                VerBufferByte02 = Result
            End If
            '
        End If
        '
        LabelAsseXIstogramma.Text = "Level = " + Trim(Str(VerBufferByte02))
        '
    End Sub

    ''' <summary>
    ''' Mouse movement over the form outside the graph clears the X-axis label, so the level reading
    ''' disappears once the cursor leaves the graph.
    ''' </summary>
    Private Sub MyHistogramHueForm_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        '
        LabelAsseXIstogramma.Text = ""
        '
    End Sub
End Class
