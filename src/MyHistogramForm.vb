Imports System.Drawing.Drawing2D

''' <summary>
''' Pop-up histogram form. All its settings and data are read from Automorf1 on load and again on
''' every paint, so each repaint shows the arrays as they stand at that moment.
''' </summary>
Public Class MyHistogramForm
    'Stessi dati usati in Automorf1.vb:

    'Nuove variabili Locali per Istogramma
    Private ValoreMinimoIstogrammaLoc As Single = 0
    ''' <summary>
    ''' This is reused for each of the three series in turn and reset to 0 before each peak search.
    ''' </summary>
    Private ValoreMassimoIstogrammaLoc As Single

    ' Unite qui i valori nelle componenti R, G e B
    ' La prima e rossa, la seconda verde e la terza blu

    Private ArrayValoriIstogrammaLoc1(255) As Integer
    Private ArrayValoriIstogrammaLoc2(255) As Integer
    Private ArrayValoriIstogrammaLoc3(255) As Integer

    'Unite qui i colori per le singole componenti del pixel
    'tenendoli in ordine
    Private ColoreIstogrammaRed As Color = Color.Red 'QUESTO COLORE CORRISPONDE ALLA PRIMA COMPONENTE DI ARRAYVALORI....
    Private ColoreIstogrammaGreen As Color = Color.Green 'QUESTO COLORE CORRISPONDE ALLA SECONDA COMPONENTE DI ARRAYVALORI....
    Private ColoreIstogrammaBlue As Color = Color.Blue 'QUESTO COLORE CORRISPONDE ALLA TERZA COMPONENTE DI ARRAYVALORI....

    ' Variabile per colorare le barre di un istogramma
    Private ColoreBarre As Color

    ' Variabile per settare il colore del bordo delle barre di un istogramma
    Private ColoreBordo As Color

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Di default l'istogramma e' configurato a questi valori
        'La procedura crea il form centrato rispetto allo schermo

        HistogramGraph.Height = Automorf1.AltezzaIstogrammaGlobal
        ' These are set before the branch so the centred layout can size the window from the
        ' graph; the grid branch sets them again.
        HistogramGraph.Width = Automorf1.LarghezzaIstogrammaGlobal


        ' A grid position of exactly 0,0 is read as no position, so it opens the centred, labelled
        ' window instead.
        If Automorf1.TopIstogrammaGlobal = 0 And Automorf1.LeftIstogrammaGlobal = 0 Then
            ' Finestra generica: disegna qui titoli assi etc...
            Dim YIniziale As Integer = 50
            Dim XIniziale As Integer = 50

            HistogramGraph.Top = YIniziale
            HistogramGraph.Left = XIniziale

            ' There is a 50-pixel margin on each side, so a 600 by 400 graph gives a 700 by 500
            ' window.
            Me.Width = XIniziale + HistogramGraph.Width + XIniziale
            Me.Height = YIniziale + HistogramGraph.Height + YIniziale

            Select Case Automorf1.FlagTipoMyHistogram
                Case 1 'SONO PER UN ISTOGRAMMA
                    Select Case Automorf1.DisplayHistogramOrder
                        Case 1
                            LabelTitoloIstogramma.Text = "RED"
                        Case 2
                            LabelTitoloIstogramma.Text = "GREEN"
                        Case 3
                            LabelTitoloIstogramma.Text = "BLUE"
                    End Select
            End Select


            LabelTitoloIstogramma.BorderStyle = BorderStyle.None
            LabelTitoloIstogramma.Top = HistogramGraph.Top - LabelTitoloIstogramma.Height
            LabelTitoloIstogramma.Left = HistogramGraph.Left + CInt(HistogramGraph.Width / 2) - CInt(LabelTitoloIstogramma.Width / 2)

            LabelAsseYIstogramma.Text = "Number of pixels"

            LabelAsseYIstogramma.BorderStyle = BorderStyle.None
            LabelAsseYIstogramma.Top = HistogramGraph.Top
            ' The offset uses the label's one-line height as the column width, because the text is
            ' stacked one character per line only on the next line.
            LabelAsseYIstogramma.Left = HistogramGraph.Left - (LabelAsseYIstogramma.Height + 1)
            LabelAsseYIstogramma.Text = String.Join(Environment.NewLine, Array.ConvertAll(Of Char, String)(LabelAsseYIstogramma.Text.ToCharArray(), Function(c) c.ToString()))

            LabelAsseXIstogramma.Text = "Level"
            LabelAsseXIstogramma.BorderStyle = BorderStyle.None
            LabelAsseXIstogramma.Top = HistogramGraph.Top + HistogramGraph.Height
            LabelAsseXIstogramma.Left = HistogramGraph.Left + CInt(HistogramGraph.Width / 2) - CInt(LabelAsseXIstogramma.Width / 2)

            LabelVMinAsseX.Text = "0"
            LabelVMinAsseX.BorderStyle = BorderStyle.None
            LabelVMinAsseX.Top = HistogramGraph.Top + HistogramGraph.Height
            LabelVMinAsseX.Left = HistogramGraph.Left

            LabelVMaxAsseX.Text = "255"
            LabelVMaxAsseX.BorderStyle = BorderStyle.None
            LabelVMaxAsseX.Top = HistogramGraph.Top + HistogramGraph.Height
            ' This right-aligns the label with the graph's right edge.
            LabelVMaxAsseX.Left = HistogramGraph.Left + HistogramGraph.Width - LabelVMaxAsseX.Width

            Label1.Visible = True
            Label1.Left = HistogramGraph.Left + CInt(HistogramGraph.Width / 2) - CInt(Label1.Width / 2)
            ' The label sits 1.3 label heights below the axis label, about 41 pixels for a
            ' 32-pixel label.
            Label1.Top = LabelAsseXIstogramma.Top + CInt(LabelAsseXIstogramma.Height * 1.3)

            Me.FormBorderStyle = FormBorderStyle.FixedDialog

            ' The window is centred on the screen size kept by Automorf1: a 500-pixel-high window
            ' on a 1080-pixel screen gets Top = 290.
            Me.Top = CInt((Automorf1.AltezzaSchermoGlobale - Me.Height) / 2)
            Me.Left = CInt((Automorf1.LarghezzaSchermoGlobale - Me.Width) / 2)

            Me.TopMost = True

            Application.DoEvents()
        Else
            ' Finestra di selezione della griglia
            LabelTitoloIstogramma.Visible = False
            LabelAsseYIstogramma.Visible = False
            LabelAsseXIstogramma.Visible = False
            LabelVMinAsseX.Visible = False
            LabelVMaxAsseX.Visible = False

            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.Top = Automorf1.TopIstogrammaGlobal
            Me.Left = Automorf1.LeftIstogrammaGlobal

            ' Width and Height include the window frame, so 8 pixels are added to keep the whole
            ' graph visible inside it.
            Me.Width = Automorf1.LarghezzaIstogrammaGlobal + 8
            Me.Height = Automorf1.AltezzaIstogrammaGlobal + 8

            HistogramGraph.Top = 0
            HistogramGraph.Left = 0
            HistogramGraph.Width = Automorf1.LarghezzaIstogrammaGlobal
            HistogramGraph.Height = Automorf1.AltezzaIstogrammaGlobal

            Me.Visible = True

        End If


    End Sub

    Private Sub HistogramGraph_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles HistogramGraph.Paint

        Dim r As Integer
        Dim variazioneIstogramma As Single
        Dim scalaX As Single
        Dim scalaY As Single
        Dim offsetY As Single

        'Inizializzo gli array dei valori in caso di istogramma per valori > 0
        Dim coloreSuccessivo As Color
        Dim coloreOpposto As Color
        Dim coloreUltimo As Color

        ' Levels 0 and 1 and the top two, 254 and 255, are left out of both the peak search and
        ' the bars.
        Dim ValoreInizialeIstogramma As Integer = 2 ' VALORE MINIMO DI RIFERIMENTO...

        Dim indiceValoreInizialeIstogramma As Integer = ValoreInizialeIstogramma
        ' These end indices come from the 256-entry field arrays before those arrays are replaced
        ' below, so every array supplied by Automorf1 needs at least 254 entries.
        Dim indiceValoreFinaleIstogramma As Integer = ArrayValoriIstogrammaLoc1.GetUpperBound(0) - ValoreInizialeIstogramma

        Dim indiceValoreInizialeIstogramma2 As Integer = ValoreInizialeIstogramma
        Dim indiceValoreFinaleIstogramma2 As Integer = ArrayValoriIstogrammaLoc2.GetUpperBound(0) - ValoreInizialeIstogramma

        Dim indiceValoreInizialeIstogramma3 As Integer = ValoreInizialeIstogramma
        Dim indiceValoreFinaleIstogramma3 As Integer = ArrayValoriIstogrammaLoc3.GetUpperBound(0) - ValoreInizialeIstogramma

        'Agli stessi array carico i valori rgb oppure bw, quindi a seconda dei casi
        'vado a caricare l'array con i nuovi valori:

        'Se il flag e' 1 devo caricare i valori rgb
        Select Case Automorf1.FlagTipoMyHistogram
            Case 1 'SONO PER UN ISTOGRAMMA

                ' The chosen channel goes into the third array and is drawn last, over the other
                ' two; the first array is drawn first. Order 1 stacks blue, green, then red on
                ' top; order 2 red, blue, then green; order 3 green, red, then blue. An order
                ' outside 1 to 3 keeps the arrays last loaded and leaves the three colours empty.
                Select Case Automorf1.DisplayHistogramOrder

                    Case 1
                        'Carico le tre componenti come ho fatto sopra
                        'ma le assegno ai tre valori rgb:
                        ArrayValoriIstogrammaLoc3 = Automorf1.ArrayValoriIstogrammaRed
                        coloreUltimo = ColoreIstogrammaRed
                        ArrayValoriIstogrammaLoc2 = Automorf1.ArrayValoriIstogrammaGreen
                        coloreSuccessivo = ColoreIstogrammaGreen
                        ArrayValoriIstogrammaLoc1 = Automorf1.ArrayValoriIstogrammaBlue
                        coloreOpposto = ColoreIstogrammaBlue

                        ' Devo traslare i colori dei grafici in modo da visualizzare in ordine RED - GREEN - BLUE
                        ' Il Colore BLUE diventa il terzo
                        ' Il colore RED diventa il primo

                        ' per cui gli indici che avrebbero detto: il secondo colore e' RED
                        'e' il terzo colore GREEN e' il primo BLUE, ora devono servire
                        'ad indicare: il primo colore (BLUE) lo scambio per il terzo colore

                    Case 2
                        'Carico le tre componenti come ho fatto sopra
                        'ma le assegno ai tre valori rgb:
                        ArrayValoriIstogrammaLoc3 = Automorf1.ArrayValoriIstogrammaGreen
                        coloreUltimo = ColoreIstogrammaGreen
                        ArrayValoriIstogrammaLoc2 = Automorf1.ArrayValoriIstogrammaBlue
                        coloreSuccessivo = ColoreIstogrammaBlue
                        ArrayValoriIstogrammaLoc1 = Automorf1.ArrayValoriIstogrammaRed
                        coloreOpposto = ColoreIstogrammaRed

                    Case 3
                        'Carico le tre componenti come ho fatto sopra
                        'ma le assegno ai tre valori rgb:
                        ArrayValoriIstogrammaLoc3 = Automorf1.ArrayValoriIstogrammaBlue
                        coloreUltimo = ColoreIstogrammaBlue
                        ArrayValoriIstogrammaLoc2 = Automorf1.ArrayValoriIstogrammaRed
                        coloreSuccessivo = ColoreIstogrammaRed
                        ArrayValoriIstogrammaLoc1 = Automorf1.ArrayValoriIstogrammaGreen
                        coloreOpposto = ColoreIstogrammaGreen
                End Select
            ' With any other histogram type nothing is cleared or drawn.
            Case Else
                Exit Sub
        End Select

        'Inizializzo il valore massimo dell'istogramma
        ValoreMassimoIstogrammaLoc = 0


        'calcolo il valore massimo del componente rosso:
        ' Ottimizzazione... partiamo da completamente neri...
        For r = indiceValoreInizialeIstogramma To indiceValoreFinaleIstogramma
            variazioneIstogramma = ArrayValoriIstogrammaLoc1(r)
            If (ValoreMassimoIstogrammaLoc < variazioneIstogramma) Then
                ValoreMassimoIstogrammaLoc = variazioneIstogramma
            End If
        Next r
        ' Adding 10 to the peak keeps the tallest bar just below the top edge. It also keeps the
        ' divisor above zero when every count in range is zero.
        ValoreMassimoIstogrammaLoc = ValoreMassimoIstogrammaLoc + 10

        'Cancello lo schermo
        e.Graphics.Clear(HistogramGraph.BackColor)

        ' The x scale gives one unit per level, with room for levels 0 to 253. For a 508-pixel
        ' width it is 508 / 254 = 2, so level 2 starts at pixel 4 and level 253 ends at 508.
        scalaX = HistogramGraph.Width / (indiceValoreFinaleIstogramma - 0 + 1)
        ' The scale is negative so counts grow upwards. With a height of 400 and a peak of 990 it
        ' is -400 / 1000 = -0.4, and a count of 500 rises 200 pixels from the bottom.
        scalaY = -(HistogramGraph.Height) / ValoreMassimoIstogrammaLoc
        ' Both transforms are appended, so points are scaled first and then shifted down by the
        ' height in pixels, which puts count 0 on the bottom edge.
        e.Graphics.ScaleTransform(scalaX, scalaY, MatrixOrder.Append)
        offsetY = HistogramGraph.Height
        e.Graphics.TranslateTransform(0, offsetY, MatrixOrder.Append)
        ColoreBarre = coloreOpposto
        ColoreBordo = Color.Gray
        'NELL'ESEMPIO TUTTE LE BARRE HANNO LO STESSO COLORE....

        For r = indiceValoreInizialeIstogramma To indiceValoreFinaleIstogramma
            Dim rect As New Rectangle(r, 0, 1, ArrayValoriIstogrammaLoc1(r))
            Dim brush As New SolidBrush(ColoreBarre)
            ' A zero-width pen draws one pixel wide whatever the scale, so bar outlines stay thin.
            Dim pen As New Pen(ColoreBordo, 0)
            e.Graphics.FillRectangle(brush, rect)
            e.Graphics.DrawRectangle(pen, rect)
            brush.Dispose()
            pen.Dispose()
        Next r

        ' Without this reset the next series' scale would be multiplied onto this one. The frame
        ' is then drawn in plain pixels.
        e.Graphics.ResetTransform()
        e.Graphics.DrawRectangle(Pens.Black, 0, 0, _
        HistogramGraph.Width - 1, HistogramGraph.Height - 1)


        ' The graph is not cleared again, so this series is painted over the first and scaled to
        ' its own peak. Bar heights are therefore only comparable within one channel.
        ValoreMassimoIstogrammaLoc = 0

        'calcolo il valore massimo del componente giallo:
        'Ottimizzazione... partiamo da completamente neri...
        For r = indiceValoreInizialeIstogramma2 To indiceValoreFinaleIstogramma2
            variazioneIstogramma = ArrayValoriIstogrammaLoc2(r)
            If (ValoreMassimoIstogrammaLoc < variazioneIstogramma) Then
                ValoreMassimoIstogrammaLoc = variazioneIstogramma
            End If
        Next r

        ValoreMassimoIstogrammaLoc = ValoreMassimoIstogrammaLoc + 10

        scalaX = HistogramGraph.Width / (indiceValoreFinaleIstogramma2 - 0 + 1)
        scalaY = -(HistogramGraph.Height) / ValoreMassimoIstogrammaLoc
        e.Graphics.ScaleTransform(scalaX, scalaY, MatrixOrder.Append)
        offsetY = HistogramGraph.Height
        e.Graphics.TranslateTransform(0, offsetY, MatrixOrder.Append)
        ColoreBarre = coloreSuccessivo
        ColoreBordo = Color.Gray
        'NELL'ESEMPIO TUTTE LE BARRE HANNO LO STESSO COLORE....

        For r = indiceValoreInizialeIstogramma2 To indiceValoreFinaleIstogramma2
            Dim rect As New Rectangle(r, 0, 1, ArrayValoriIstogrammaLoc2(r))
            Dim brush As New SolidBrush(ColoreBarre)
            Dim pen As New Pen(ColoreBordo, 0)
            e.Graphics.FillRectangle(brush, rect)
            e.Graphics.DrawRectangle(pen, rect)
            brush.Dispose()
            pen.Dispose()
        Next r

        e.Graphics.ResetTransform()
        e.Graphics.DrawRectangle(Pens.Black, 0, 0, _
        HistogramGraph.Width - 1, HistogramGraph.Height - 1)

        ValoreMassimoIstogrammaLoc = 0

        'calcolo il valore massimo del componente giallo:
        'Ottimizzazione... partiamo da completamente neri...
        For r = indiceValoreInizialeIstogramma3 To indiceValoreFinaleIstogramma3
            variazioneIstogramma = ArrayValoriIstogrammaLoc3(r)
            If (ValoreMassimoIstogrammaLoc < variazioneIstogramma) Then
                ValoreMassimoIstogrammaLoc = variazioneIstogramma
            End If
        Next r

        ValoreMassimoIstogrammaLoc = ValoreMassimoIstogrammaLoc + 10

        scalaX = HistogramGraph.Width / (indiceValoreFinaleIstogramma3 - 0 + 1)
        scalaY = -(HistogramGraph.Height) / ValoreMassimoIstogrammaLoc
        e.Graphics.ScaleTransform(scalaX, scalaY, MatrixOrder.Append)
        offsetY = HistogramGraph.Height
        e.Graphics.TranslateTransform(0, offsetY, MatrixOrder.Append)
        ColoreBarre = coloreUltimo
        ColoreBordo = Color.Gray
        'NELL'ESEMPIO TUTTE LE BARRE HANNO LO STESSO COLORE....

        For r = indiceValoreInizialeIstogramma3 To indiceValoreFinaleIstogramma3
            Dim rect As New Rectangle(r, 0, 1, ArrayValoriIstogrammaLoc3(r))
            Dim brush As New SolidBrush(ColoreBarre)
            Dim pen As New Pen(ColoreBordo, 0)
            e.Graphics.FillRectangle(brush, rect)
            e.Graphics.DrawRectangle(pen, rect)
            brush.Dispose()
            pen.Dispose()
        Next r

        e.Graphics.ResetTransform()
        e.Graphics.DrawRectangle(Pens.Black, 0, 0, _
        HistogramGraph.Width - 1, HistogramGraph.Height - 1)

    End Sub

    Private Sub HistogramGraph_MouseDown(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles HistogramGraph.MouseDown
        'Se clicco il mouse chiudo l'istogramma
        Select Case Automorf1.FlagTipoMyHistogram
            Case 1 'SONO PER UN ISTOGRAMMA
                ' Only the single-histogram type closes on a click; any other type ignores it.
                Me.Close()
        End Select

    End Sub

End Class
