#Const CODE_ANALYSIS = True

Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Math


Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")>
    Private Function VisualizzaImmagineElaborazioneAutomatica( _
    ByVal AreaCellulePositiveLoc As Double, _
    ByVal NumeroCellulePositiveLoc As Single, _
    ByVal DensitàCellulePositiveLoc As Single) As Boolean

        ' Colori immagine binaria come per fomato "GIF":
        ' NERO PER BACKGROUND
        ' BIANCO PER PIXEL TROVATO
        ' ROSA PER AREE SOGLIATE 
        ' GRIGIO POI PER LINFOCITI associati alle aree tro. e soglie ecc.

        On Error GoTo ErrDiAu1

        VisualizzaImmagineElaborazioneAutomatica = True

        ' 2005 10 06
        Dim fa As System.Windows.Forms.Form


        Dim g As Integer
        Dim b As Integer

        Dim colpix As System.Drawing.Color

        Dim colpixre As System.Drawing.Color

        Dim ColoreLiTro As System.Drawing.Color


        Dim iniz_X As Integer
        Dim iniz_Y As Integer
        Dim fineX As Integer
        Dim fineY As Integer


        ColoreLiTro = Automorf1.ImpostaColoreLinfocitiTrovati


        iniz_X = 0
        iniz_Y = 0
        fineX = (Automorf1.BitmapConSoglia.Width - 1)
        fineY = (Automorf1.BitmapConSoglia.Height - 1)


        If Automorf1.FlagElaborazioneBatch = False Then

            ' II. fase
            fa = New FormAttendereNew
            Automorf1.TipoFormAttendere = 2
            fa.Show()
            ' The pixel loops below run on the UI thread, so DoEvents lets the wait form paint
            ' before the work starts. The form is created only outside batch mode, and it is
            ' closed under the same test at the end and in the error handler.
            Application.DoEvents()

        End If


        Automorf1.NumeroLinfocitiMisuratiVideataAttiva = 0

        ' *****************************************************************
        ' PREPARAZIONE BITMAP ELABORAZIONE AUTO COUNT
        ' colora trovati celle, bordino cellule sottoposte a soglia,
        ' linfocitato su background bianco della immagine riferimento
        ' *****************************************************************

        Dim Pix4 As System.Drawing.Imaging.PixelFormat = Automorf1.BitmapConSoglia.PixelFormat

        ' estrazione bitmap senza bordo, 2 px, ovvero senza aree AOI
        Dim Rettan4 As New Rectangle(iniz_X, iniz_Y, Abs(fineX - iniz_X), Abs(fineY - iniz_Y))
        ' The clone is one pixel narrower and one pixel shorter than the source, because width and
        ' height are taken as last index minus first index. A 1024×768 image gives a 1023×767
        ' clone. The overlay loop below walks this smaller size, so the last column and last row
        ' of BitBlanOri1 keep the colours written by the first loop.
        Dim BitCloAre1 As System.Drawing.Bitmap = Automorf1.BitmapConSoglia.Clone(Rettan4, Pix4)

        ' cambiare di dimensioni immagine
        Dim LargezzaImmSenzaBordoAll As Integer = BitCloAre1.Width
        Dim AltezzaImmSenzaBordoAll As Integer = BitCloAre1.Height


        ' MakeBlankImage , crea bitmap vuota, uguale alla BitmapSenzaBordi
        Dim BitBlanOri1 As New System.Drawing.Bitmap(Automorf1.BitmapConSoglia.Width, Automorf1.BitmapConSoglia.Height, Pix4)
        '
        Dim Rettan5 As Rectangle
        Dim BitBlankNoBor1 As System.Drawing.Bitmap

      
        Dim r0 As Byte
        Dim g0 As Byte
        Dim b0 As Byte

        ' ricostruisci adesso immagine linfocitaria su sfondo bianco
        For g = iniz_X To fineX
            For b = iniz_Y To fineY

                ' RGB puts red in the low byte, which is the OLE colour order that FromOle reads,
                ' so the three channels arrive unchanged. The original matrices are indexed (x, y)
                ' and must cover the whole BitmapConSoglia size.
                colpixre = ColorTranslator.FromOle( _
                RGB( _
                Automorf1.MatriceOriginaleRed(g, b), _
                Automorf1.MatriceOriginaleGreen(g, b), _
                Automorf1.MatriceOriginaleBlue(g, b) _
                ) _
                )

                BitBlanOri1.SetPixel(g, b, colpixre)


            Next b
        Next g

        ImmagineFormAutoCount.Image = BitBlanOri1

        ' parti riciclando immagine con soglia e incollandoci momentaneamente
        ' sopra le aree tro. assegnando cltro a tutti i corrispondenti pixel
        ' della immagine sogliata
        Dim ColoreLinTro As System.Drawing.Color

        Select Case Automorf1.FlagAnalysisType
            Case 0

                ' verificata 2005 10 09

                ColoreLinTro = Automorf1.ColoreAreeMyMASK   ' non adoperato
            Case 1
                ColoreLinTro = ColoreLiTro
        End Select


        ' gestione immagine senza bordi
        Rettan5 = New Rectangle(0, 0, LargezzaImmSenzaBordoAll, AltezzaImmSenzaBordoAll)
        BitBlankNoBor1 = BitCloAre1.Clone(Rettan5, Pix4)

        ' BitBlankNoBor1 is a full-size copy of BitCloAre1 and is also kept as DisplayBitmapBase.
        ' The overlay below only reads from it and writes into BitBlanOri1.
        Automorf1.DisplayBitmapBase = BitBlankNoBor1

        ' scrivi record ‘linfocitario' relativo
        Automorf1.AreaLinfocitariaTotaleVideataAttiva = AreaCellulePositiveLoc
        Automorf1.NumeroLinfocitiMisuratiVideataAttiva = NumeroCellulePositiveLoc

        ' Scrivi tutte queste info nel file immagine.LIN correlato
        Automorf1.SalvaFileAreeLinfocitarie(Automorf1.FlagAnalysisType)

        RicapitolazioneGeneraleDatiAreaLinfocitaria()
        ' Transfer cellule positive nella immagine bianca uguale API
        ' per tutti i tipi di linf.ti, OPD2, OPD3, OPDMD
        ' affinchè date su immagine e file .LIN coincidano e siano immagine gemella
        For g = 0 To LargezzaImmSenzaBordoAll - 1
            For b = 0 To AltezzaImmSenzaBordoAll - 1


                ' Mask code 0 paints matching pixels in the auto-found colour and turns all other
                ' pixels gray. Code 1 paints matching pixels in the thresholded colour and
                ' everything else in the found colour. Codes 2, 3 and 255 paint the whole pixel in
                ' the AOI, whitened and zeroed-AOI colours. Any other value leaves the original
                ' pixel from the first loop.
                Select Case Automorf1.ArrayMaskElaborazioneAutoCount(g, b)
                    ' **************************************************************************************************************
                    ' QUI STO INTERVENENDO PER RILASCIARE DA ON SCREEN MODIFICHE A SOLE AREE DELLE REGIONI MISURATE SENZE RETTANGOLI
                    ' SENZA TOCCARE I RETTANGOLI VECCHI, PER AGIRE ANCHE SU REGIONI SENZA RETTANGOLO GIA' PRESENTE
                    ' **************************************************************************************************************
                    Case 0
                        colpixre = BitBlankNoBor1.GetPixel(g, b)
                        colpix = BitBlanOri1.GetPixel(g, b)


                        ' Only R, G and B are compared, and alpha is ignored. A pixel counts as
                        ' found only on an exact match with ColoreLiTro. Any other colour in the
                        ' thresholded copy goes to the gray branch.
                        If colpixre.R = ColoreLiTro.R And colpixre.G = ColoreLiTro.G And colpixre.B = ColoreLiTro.B Then


                            BitBlanOri1.SetPixel(g, b, Automorf1.ColoreLinfocitiTrovatiAutomaticamente)

                        Else

                            r0 = colpix.R
                            g0 = colpix.G
                            b0 = colpix.B

                            ' r0, g0 and b0 are reused right after this call as the pixel's new
                            ' colour, so whatever GrayPixelImmagine leaves in them is what gets
                            ' written.
                            Automorf1.GrayPixelImmagine(r0, g0, b0)

                            colpix = Drawing.Color.FromArgb(r0, g0, b0)
                            BitBlanOri1.SetPixel(g, b, colpix)

                        End If
                        ' **************************************************************************************************************
                    Case 1
                        colpixre = BitBlankNoBor1.GetPixel(g, b)
                        colpix = BitBlanOri1.GetPixel(g, b)
                        If colpixre.R = ColoreLiTro.R And colpixre.G = ColoreLiTro.G And colpixre.B = ColoreLiTro.B Then

                            BitBlanOri1.SetPixel(g, b, Automorf1.ColoreLinfocitiSogliatiAutomaticamente)

                        Else
                            BitBlanOri1.SetPixel(g, b, Automorf1.ColoreLinfocitiTrovatiAutomaticamente)
                        End If
                    Case 2
                        colpix = Automorf1.ColoreAOI
                        BitBlanOri1.SetPixel(g, b, colpix)
                    Case 3
                        colpix = Automorf1.ColoreAreeSbiancate1
                        BitBlanOri1.SetPixel(g, b, colpix)
                    Case 255
                        colpix = Automorf1.ColoreAOIAzzerate1
                        BitBlanOri1.SetPixel(g, b, colpix)
                    Case Else
                End Select

            Next
        Next

        Application.DoEvents()

        ' ripasso 16 agosto 2002
        Automorf1.TracciaTutteLeAOI(1, BitBlanOri1)
        ImmagineFormAutoCount.Image = BitBlanOri1

        ImpostaDimensioniImmagine(1)

        Application.DoEvents()


        If Automorf1.FlagElaborazioneBatch = False Then

            ' II. fase
            Automorf1.ChiudiFormMessage()
            fa.Close()

        End If
        ' Below the cut-off the region count is set to zero rather than kept. With a cut-off of 5,
        ' three found regions end as 0, while five or more stay as they are.
        If Automorf1.NumReg < Automorf1.CutOffNumMinRegioniTrovateLightness Then
            Automorf1.NumReg = 0
        End If
        VisualizzaImmagineElaborazioneAutomatica = False
        Exit Function
ErrDiAu1:
        If Automorf1.FlagElaborazioneBatch = False Then
            ' II. fase
            Automorf1.ChiudiFormMessage()
            ' An error before the wait form was made leaves it unassigned.
            If Not fa Is Nothing Then fa.Close()
        End If
        MsgBox("ERROR (1). PRESS A KEY TO CONTINUE.")
        VisualizzaImmagineElaborazioneAutomatica = False
        Exit Function
    End Function


    ''' <summary>
    ''' ElaborationType 0 works by region and 1 by OIL value. Any other value skips both branches
    ''' but still saves the image and refreshes the totals and the title.
    ''' </summary>
    Private Sub OperazioniFinaliAutocount(ByVal ElaborationType As Byte, ByRef bit As System.Drawing.Bitmap)
        ' 0 = region by region
        ' 1 = by OIL value

        ' elaboration type = by region o OIL code o manual

        ' flag e area attiva con area
        ' archiviata da un rettangolo attuale verde per rettangoli con almeno una linfociti al suo interno

        Dim flag1 As Integer = 1

        Dim RettBordiImma As New Rectangle(0, 0, bit.Width, bit.Height)

        Dim PixBordiImma As System.Drawing.Imaging.PixelFormat = bit.PixelFormat

        Select Case ElaborationType

            Case 0  ' by regions 

                ' nuova istruzione MINIMAL CIRCUMSCRIBING RECTANGLE
                Automorf1.TracciaTutteLeAOI(flag1, bit)

                ' From here case 0 works on a clone. Rectangle areas and borders go onto the
                ' clone, which becomes BitmapConSoglia. The bitmap saved at the end, bit, carries
                ' the AOI outlines but not the rectangle borders.
                Automorf1.BitmapConSogliaSenzaBordoRettangoli = bit.Clone(RettBordiImma, PixBordiImma)

                Automorf1.AggiornamentoGeneraleAreaRettangoli(Automorf1.BitmapConSogliaSenzaBordoRettangoli)
                ' ERA SBAGLIATO IL NOME: tracciaRECTangles
                TracciaBordoRettangoliFormAutocount(Automorf1.BitmapConSogliaSenzaBordoRettangoli)

                Automorf1.BitmapConSoglia = Automorf1.BitmapConSogliaSenzaBordoRettangoli


                ImmagineFormAutoCount.Image = Automorf1.BitmapConSoglia


            Case 1  ' by OIL value

                ' flag e area attiva con area
                ' archiviata da un rettangolo attuale verde per tutti i rettamgoli


                Automorf1.TracciaTutteLeAOI(flag1, bit)

                ' BitmapConSoglia and bit are now the same object, so later drawing on either one
                ' shows in both.
                Automorf1.BitmapConSoglia = bit

                ImmagineFormAutoCount.Image = Automorf1.BitmapConSoglia


        End Select

        ' Runs for every type, after the display bitmap has been set.
        Automorf1.SalvaImmagineElaborata(bit)


        Automorf1.OttieniTotaliRettangoliVideataAttiva()

        AggiornaTitoloFormAutoCount()

    End Sub

    ''' <summary>
    ''' Draws a 3×3 grid on the displayed image and writes each tile's positive cell density inside
    ''' it. Drawing happens on that bitmap in place, so a second call adds a second set of lines and
    ''' numbers over the first.
    ''' </summary>
    Public Sub MostraTiles()

        Dim bit As System.Drawing.Bitmap
        Dim g As Graphics

        Dim Larghe1 As Integer
        Dim Largo_X1 As Single ' sinistra
        Dim Largo_X2 As Single ' centrato
        Dim Largo_X3 As Single ' destra
        Dim Altezza1 As Integer
        Dim Largo_Y1 As Single ' sopra
        Dim Largo_Y2 As Single ' centrato
        Dim Largo_Y3 As Single ' sotto

        Dim ValoreDado As String


        bit = ImmagineFormAutoCount.Image

        Larghe1 = bit.Width
        ' Text anchors sit at 1/6, 1/2 and 5/6 of the size, and the grid lines at 1/3 and 2/3. For
        ' a width of 900 the lines fall at 300 and 600, and the text starts at 150, 450 and 750.
        ' "/" is floating division, so odd sizes keep their fractions.
        Largo_X1 = CSng(Larghe1 / 6)
        Largo_X2 = CSng(Larghe1 / 2)
        Largo_X3 = CSng(Larghe1 - (Larghe1 / 6))


        Altezza1 = bit.Height
        Largo_Y1 = CSng(Altezza1 / 6)
        Largo_Y2 = CSng(Altezza1 / 2)
        Largo_Y3 = CSng(Altezza1 - (Altezza1 / 6))


        g = Graphics.FromImage(bit)
        Dim myPen As New Pen(Drawing.Color.Black, 1)
        Dim startPoint As New PointF(CSng(Larghe1 / 3), 0)
        Dim endPoint As New PointF(CSng(Larghe1 / 3), Altezza1)
        g.DrawLine(myPen, startPoint, endPoint)

        startPoint = New PointF(CSng((Larghe1 / 3) * 2), 0)
        endPoint = New PointF(CSng((Larghe1 / 3) * 2), Altezza1)
        g.DrawLine(myPen, startPoint, endPoint)

        startPoint = New PointF(0, CSng(Altezza1 / 3))
        endPoint = New PointF(Larghe1, CSng(Altezza1 / 3))
        g.DrawLine(myPen, startPoint, endPoint)

        startPoint = New PointF(0, CSng((Altezza1 / 3) * 2))
        endPoint = New PointF(Larghe1, CSng((Altezza1 / 3) * 2))
        g.DrawLine(myPen, startPoint, endPoint)


        ' cella 1
        ValoreDado = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(Automorf1.DensitàCellulePositiveTile(1, Automorf1.NumeroTilesLocali(1)))))
        ' Cells are numbered down each column: 1 to 3 on the left from top to bottom, 4 to 6 in
        ' the middle, and 7 to 9 on the right. Each value is read through NumeroTilesLocali from
        ' row 1 of DensitàCellulePositiveTile.
        StampaDato(g, ValoreDado, Largo_X1, Largo_Y1)

        ' cella 4
        ValoreDado = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(Automorf1.DensitàCellulePositiveTile(1, Automorf1.NumeroTilesLocali(4)))))
        StampaDato(g, ValoreDado, Largo_X2, Largo_Y1)

        ' cella 7
        ValoreDado = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(Automorf1.DensitàCellulePositiveTile(1, Automorf1.NumeroTilesLocali(7)))))
        StampaDato(g, ValoreDado, Largo_X3, Largo_Y1)

        ' cella 2
        ValoreDado = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(Automorf1.DensitàCellulePositiveTile(1, Automorf1.NumeroTilesLocali(2)))))
        StampaDato(g, ValoreDado, Largo_X1, Largo_Y2)

        ' cella 5
        ValoreDado = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(Automorf1.DensitàCellulePositiveTile(1, Automorf1.NumeroTilesLocali(5)))))
        StampaDato(g, ValoreDado, Largo_X2, Largo_Y2)

        ' cella 8
        ValoreDado = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(Automorf1.DensitàCellulePositiveTile(1, Automorf1.NumeroTilesLocali(8)))))
        StampaDato(g, ValoreDado, Largo_X3, Largo_Y2)

        ' cella 3
        ValoreDado = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(Automorf1.DensitàCellulePositiveTile(1, Automorf1.NumeroTilesLocali(3)))))
        StampaDato(g, ValoreDado, Largo_X1, Largo_Y3)

        ' cella 6
        ValoreDado = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(Automorf1.DensitàCellulePositiveTile(1, Automorf1.NumeroTilesLocali(6)))))
        StampaDato(g, ValoreDado, Largo_X2, Largo_Y3)

        ' cella 9
        ValoreDado = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(Automorf1.DensitàCellulePositiveTile(1, Automorf1.NumeroTilesLocali(9)))))
        StampaDato(g, ValoreDado, Largo_X3, Largo_Y3)


        ' The annotated bitmap becomes BitmapConSoglia, so the numbers are part of it from now on.
        Automorf1.BitmapConSoglia = bit
        ImmagineFormAutoCount.Image = Automorf1.BitmapConSoglia


    End Sub
    ''' <summary>
    ''' The string is drawn with its top-left corner at (XLoc, YLoc), so it starts at the anchor
    ''' rather than being centred on it. The graphics object belongs to the caller; only the font,
    ''' brush and format created here are disposed.
    ''' </summary>
    Private Sub StampaDato(ByVal g As Graphics, ByVal TestoLoc As String, ByVal XLoc As Single, ByVal YLoc As Single)
        Dim Tes As String


        Tes = TestoLoc & " per mm²"  ' per mm² area per cellula linfocitaria

        ' Size 16 is in points, the default unit of this Font constructor.
        Dim myFont As New Font("Microsoft serif", 16)
        Dim mySolidBrush As SolidBrush = New SolidBrush(Drawing.Color.DarkBlue)
        Dim myFormat As StringFormat = New StringFormat

        g.DrawString(Tes, myFont, mySolidBrush, XLoc, YLoc, myFormat)

        myFont.Dispose()
        mySolidBrush.Dispose()
        myFormat.Dispose()

    End Sub

    Public Sub TracciaBordoRettangoliFormAutocount(ByRef Bit As Drawing.Bitmap)


        On Error GoTo ClickpicERROR_Handler

        Dim myPen As Pen
        Dim rettangolo As Rectangle
        Dim Grap1 As System.Drawing.Graphics

        Dim ihjk As Short

        ' verificato 2005 10 09

        If Automorf1.NumeroRettangoliMisuratiGlob = 0 Then

            ' sostituzione codice
            ImmagineFormAutoCount.Image = Bit
            ' With no measured rectangles, the bitmap is shown and stored unchanged and the line
            ' width is not touched.
            Automorf1.BitmapConSoglia = Bit
            Application.DoEvents()

            Exit Sub

        End If

        ' The line width is set to 1 for these borders and set back to 3 only at the end of the
        ' normal path. The error handler does not restore it.
        Automorf1.SpessoreLineaProfili = 1

        Grap1 = System.Drawing.Graphics.FromImage(Bit)

        Dim Colore1 As System.Drawing.Color


        ' da 1 a NumeroRettangoliMisurati serie di ray ineliminabili
        Colore1 = Automorf1.ColoreBordoRettangoli

        myPen = New Pen(Automorf1.ColoreBordoRettangoli, Automorf1.SpessoreLineaProfili)

        ' Indexes run from 1, and ihjk is a Short, so the rectangle count must not exceed 32767.
        ' Entries whose cell count is -1 are skipped and get no border.
        For ihjk = 1 To Automorf1.NumeroRettangoliMisuratiGlob


            ' verifica presenza linfociti per rettangoli
            If Automorf1.ArrayNumeroLinfocitiRettangoloGlob(ihjk) = -1 Then
                Continue For
            End If
            ' INIZIO VECCHIA SUB DisegnaSingolaProfilo2


            rettangolo.X = Automorf1.ArrayX1Glob(ihjk)
            rettangolo.Y = Automorf1.ArrayY1Glob(ihjk)
            ' The box spans X1 to X1+|X2−X1| and Y1 to Y1+|Y2−Y1|, so it matches the stored
            ' corners only when X1 ≤ X2 and Y1 ≤ Y2.
            rettangolo.Width = Abs(Automorf1.ArrayX2Glob(ihjk) - Automorf1.ArrayX1Glob(ihjk))
            rettangolo.Height = Abs(Automorf1.ArrayY2Glob(ihjk) - Automorf1.ArrayY1Glob(ihjk))

            Grap1.DrawRectangle(myPen, rettangolo)

            ' FINE VECCHIA SUB DisegnaSingolaProfilo2

        Next



        ImmagineFormAutoCount.Image = Bit
        Automorf1.BitmapConSoglia = Bit


        myPen.Dispose()

        Application.DoEvents()

        Automorf1.SpessoreLineaProfili = 3

        Exit Sub

ClickpicERROR_Handler:
        ' After the message, End stops the whole application, not just this sub.
        Automorf1.TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (TraceBordersRectanglesAutocount)"
        Automorf1.rit = Automorf1.DisplayMessaggio(Automorf1.TestoMessaggio, 0)
        End

    End Sub


    Public Sub SetAOIFlags()
        '**************************************************************************************************
        '   Set variables AOI flags depending by which flags are settled as True
        '**************************************************************************************************
        ' verificato 2005 10 09
        ' done 2005 10 19

        If Automorf1.ContaAOI > 0 Then
            ' Str puts a leading space before non-negative numbers, and Trim removes it. The same
            ' pairing is used for the numeric labels below.
            Label4.Text = Trim(Str(Automorf1.ContaAOI))
            Button9.Enabled = True
        Else
            Label4.Text = "0"
            Button9.Enabled = False
        End If

        ' Values other than 0 and 1 leave the caption and both menu checks as they were, but they
        ' are still copied to FlagTipoAOI below.
        Select Case Automorf1.FlagTipoAOIAttiva

            Case 0
                GroupBoxAOI.Text = "A.O.I. (Excl.)"
                MenuItem5.Checked = True

                MenuItem6.Checked = False

            Case 1
                GroupBoxAOI.Text = "A.O.I. (Incl.)"
                MenuItem5.Checked = False
                MenuItem6.Checked = True


        End Select

        ' level 2: set AOI exception
        Automorf1.FlagTipoAOI = Automorf1.FlagTipoAOIAttiva

    End Sub

#Region " Menu functions AUTOCOUNT"

    ' for AUTOCOUNT
    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As EventArgs) Handles ButtonAreaWindows.Click

        ' While zoom is on, the click only beeps.
        If IngrandimentoOn = True Then
            Beep()
            Exit Sub
        End If

        'INIZIO VECCHIA SUB RunMaskWindow
        If Automorf1.FlagAnalysisType = 1 And Automorf1.ContaSelezioniColori = 0 Then
            ' With type 1 and no colour selection, the mask window does not open.
            Automorf1.MsgFormMessage = "WARNING: YOU CANNOT PROCEED BECAUSE THERE IS NO LAYER MASK"
            Automorf1.ButtonsFormMessage = 1
            Automorf1.ApriFormMessage(1)
            Exit Sub
        End If

        Automorf1.NumeroPaginaAttivaGlob = Automorf1.NumeroPaginaAttiva

        Automorf1.FlagStabiloIsCalledByAutomorf = True

        ' ricorda la modalità corrente
        AnalysisMemory = Automorf1.FlagAnalysisType
        ' The type is forced to 1 for the modal FormStabilo and restored from AnalysisMemory once
        ' that window closes. The restore comes before CaricaFileAreeLinfocitarie, so the areas
        ' file for the restored type is the one loaded and then saved.
        Automorf1.FlagAnalysisType = 1

        ' work around

        ' 2006 02 28
        Automorf1.FormAttivo = 3

        Me.Visible = False

        Dim FormS As New FormStabilo

        ' ShowDialog blocks until FormStabilo closes, and this form stays hidden meanwhile.
        FormS.ShowDialog()

        '26 01 2006
        Me.Visible = True

        ' re-imposta la modalità di analisi giusta
        Automorf1.FlagAnalysisType = AnalysisMemory

        ' il default della colonna e fila di tiles viene resettato quando 
        ' si ritorna in autocount

        Automorf1.NumeroPaginaAttivaGlob = 1

        Automorf1.ResetLightAutomorf()

        ' disabilita visualizzazione rettangoli quando si entra nella finestra selezione AREE LINF. OTTIMALI
        GroupBoxRettangoli.Visible = False

        ' INIZIO VECCHIA SUB ApplyRectanglesSelectionWindow
        ' 2006 02 28
        Automorf1.FormAttivo = 1

        ' applica rettangoli


        Dim RitLoc4 As Byte

        ' rifai menu rettangoli
        SvuotaRidimensionaRettangoli()


        ' aggiorna root paesaggio AutoCount completamente
        RitLoc4 = Automorf1.CaricaFileAreeLinfocitarie(Automorf1.FlagAnalysisType)

        ' AGGIORNA

        ConteggiaAreeTrovate(0)

        ' REGISTRA

        If Automorf1.NumeroRettangoliMisuratiGlob > 0 Then Automorf1.SalvaFileAreeLinfocitarie(Automorf1.FlagAnalysisType)


        ' RIPRISTINA CONTROL SIGNAL FORM AUTOCOUNT
        AggiornaTitoloFormAutoCount()

        ' FINE SUB ApplyRectanglesSelectionWindow

        ' FINE VECCHIA SUB RunMaskWindow
    End Sub
#End Region

    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles MenuItem50.Click

        ' Active area 0 and 1 are mutually exclusive menu checks, and MenuItem45 is enabled only
        ' with area 1. The search reruns for the current type, and the setup is saved so the
        ' choice persists.
        Automorf1.FlagActiveArea = 0

        MenuItem50.Checked = True
        MenuItem49.Checked = False
        MenuItem45.Enabled = False

        RicercaAutomaticaAreaOttimale(Automorf1.FlagAnalysisType)
        ColoraLabelRicercaAutomaticaAreaOttimale()

        ' salva nuova area attiva e modalita'
        Automorf1.SalvaSetup()

    End Sub

    Private Sub MenuItem49_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles MenuItem49.Click

        Automorf1.FlagActiveArea = 1

        MenuItem50.Checked = False
        MenuItem49.Checked = True
        MenuItem45.Enabled = True

        RicercaAutomaticaAreaOttimale(Automorf1.FlagAnalysisType)
        ColoraLabelRicercaAutomaticaAreaOttimale()

        ' salva nuova area attiva e modalita'
        Automorf1.SalvaSetup()

    End Sub

    ''' <summary>
    ''' Toggles FlagAnalysisType between 0 and 1. Image data for both settings are loaded, and the
    ''' original matrices saved, before the flag changes.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ButtonSwitchAutoManual.Click


        ' IPOTESI PER BILANCIAMENTO DEL BIANCO
        ' 1) bottone per tutti e due i modi, sia automodo che man modo
        ' attivo su tutte e due le modalità, automatico e manuale
        ' 2) applica bilanciamento bianco

        ' agisce sia nella analisi automatica che manuale

        ' la macchina AutoCount se non gli viene proprio chiesto rimane molto sensibile
        ' invece alla necessità di bilanciamento del bianco, addirittura tende a sovrabilanciare
        ' la immagine originale - QUINDI È BENE RIBILANCIARE il bianco AD OGNI PASSAGGIO

        If IngrandimentoOn = True Then
            Beep()
            Exit Sub
        End If

        ' The image stays hidden during the switch and is shown again only at the end of the
        ' normal path.
        ImmagineFormAutoCount.Visible = False


        ' 2006 11 21

        AzzeraVariabiliBianco()


        ' carica variabili sia vecchio che nuovo modo
        Automorf1.LoadImageData(0)
        SetAOIFlags()   ' adoperata solo per switch tra analisi

        Automorf1.LoadImageData(1)
        SetColorFlags() ' adoperata solo per switch tra analisi


        ' 2006 05 12
        ' parte gestione
        Automorf1.ReadBMPFormAutoCount()


        ' ***********************************
        ' 2006 05 01
        ' ***********************************
        ' procede alla variazione da Manual in Automatic o vice-versa

        Automorf1.SalvaInMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)


        ' 2006 11 21
        If Automorf1.CorrezioneBiancoRed = -1 Then
            ' A red correction of -1 marks missing white balance data. Only in that case does
            ' AutoBianco run after the switch; otherwise the stored balance values are kept.
            Automorf1.FlagPresenzaDatiBilanciamentoBianco = False
        Else
            Automorf1.FlagPresenzaDatiBilanciamentoBianco = True
        End If

        If Automorf1.FlagAnalysisType = 1 Then

            ' cambio modo, switch to MANUAL mode
            Automorf1.FlagAnalysisType = 0

            ' 15 01 2006
            ' nuova sub
            SetLabelsAlCambioTipoAnalisi()


            ' ***********************************
            ' 2006 05 11
            ' ***********************************

            System.Windows.Forms.Application.DoEvents()

            ' ristabilisce i cutoff di RGB e la soglia al modo commutato
            If MemoAutoCutOffRGBSum <> 0 Then
                ' Stored cutoffs are restored only when their sum is non-zero; with zero, the
                ' current values stay.
                RipristinaImageData(0)
            End If


            ' ***********************************
            ' 2006 05 28
            ' ***********************************

            If Automorf1.FlagPresenzaDatiBilanciamentoBianco = False Then
                AutoBianco()
            End If

            ' ***********************************
            ' 2006 05 11
            ' ***********************************

            ' seleziona immagine originale pulita 
            ' dalle immagini operate in Autocount
            ImpostaDimensioniImmagine(1)

        Else

            ' cambio modo, switch to AUTO mode
            Automorf1.FlagAnalysisType = 1

            ' 15 01 2006
            ' nuova sub
            SetLabelsAlCambioTipoAnalisi()


            ' ***********************************
            ' 2006 05 11
            ' ***********************************

            System.Windows.Forms.Application.DoEvents()

            ' ristabilisce i cutoff di RGB e la soglia al modo commutato
            If MemoManualCutOffRGBSum <> 0 Then
                RipristinaImageData(1)
            End If


            ' ***********************************
            ' 2006 05 28
            ' ***********************************


            If Automorf1.FlagPresenzaDatiBilanciamentoBianco = False Then
                AutoBianco()
            End If


            ' ***********************************
            ' 2006 05 11
            ' ***********************************
            ' seleziona immagine originale pulita 
            ' dalle immagini operate in Autocount
            ImpostaDimensioniImmagine(0)

        End If

        ' set labels per visualizzazione a schermo
        SetLabelsAnalysisType()

        ' aggiorna contenuto label groupbox tuning
        AggiornaLabelGroupBoxTuning()

        System.Windows.Forms.Application.DoEvents()

        ' # 17 #
        Automorf1.SaveImageData(1)

        'INIZIO VECCHIA SUB DisplaySogliaTest

        SogliaOn()

        ' FINE VECCHIA SUB DisplaySogliaTest


        ImmagineFormAutoCount.Visible = True

    End Sub


    Private Sub SetLabelsAlCambioTipoAnalisi()
        ' 15 01 2006
        ' --------------------------------------------
        ' procede alla variazione da Manual in Automatic o vice-versa

        'INIZIO VECCHIA FUNZIONE StartTestImageMenu()
        ' Funzione visibilita' delle voci di menu AutoCount e Test Image

        ' gestione voci menu AutoCount
        ' verificato 2005 10 09
        ' done 2005 10 13


        If Automorf1.FlagTestImageFile = True Then
            ' With a test image file loaded, none of the menus change.
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        ' gestione voci menu Image Adjustments
        Select Case Automorf1.FlagAnalysisType
            Case 0
                MenuItemImageAdjustmentsTestImage.Visible = True
                MenuItemSeparatoreImageAdjustments.Visible = True
                ' 2005 10 12
                MenuItemAOIAutoCount.Enabled = True

                ' 2005 12 30
                If Automorf1.FlagCromogeno = 0 Then
                    ' Both FlagCromogeno branches show and enable the tuning item. The group box
                    ' and labels enabled in the Else branch are enabled again after the Select for
                    ' every type. So FlagCromogeno in effect only decides whether the item is
                    ' checked.
                    MenuItemShowTuningAutoCount.Visible = True
                    MenuItemShowTuningAutoCount.Enabled = True
                Else
                    MenuItemShowTuningAutoCount.Visible = True
                    MenuItemShowTuningAutoCount.Enabled = True
                    MenuItemShowTuningAutoCount.Checked = True
                    GroupBoxTuning.Enabled = True

                    Label12.Enabled = True
                    Label27.Enabled = True
                    Label9.Enabled = True
                    Label15.Enabled = True
                    Label23.Enabled = True
                    Label25.Enabled = True

                End If

                MenuItemColorMaskAutoCount.Enabled = False
                MenuItemMaskTuningAAutoCount.Enabled = False
                MenuItemMaskTuningBAutoCount.Enabled = False
                MenuItemSizeColorSelectionAutoCount.Enabled = False
                MenuItemSizeWindowZoomAutoCount.Enabled = False
                MenuItemPuntoInterrogativo.Visible = False
                GroupBoxGLHelp.Visible = False

            Case 1
                MenuItemImageAdjustmentsTestImage.Visible = True
                MenuItemSeparatoreImageAdjustments.Visible = True
                ' 2005 10 12
                MenuItemAOIAutoCount.Enabled = True
                MenuItemShowTuningAutoCount.Visible = False
                MenuItemColorMaskAutoCount.Enabled = True
                MenuItemMaskTuningAAutoCount.Enabled = True
                MenuItemMaskTuningBAutoCount.Enabled = True
                MenuItemSizeColorSelectionAutoCount.Enabled = True
                MenuItemSizeWindowZoomAutoCount.Enabled = True

                ' 2006 05 01
                MenuItemPuntoInterrogativo.Visible = True
                GroupBoxGLHelp.Visible = True
        End Select

        ' disabilita visualizzazione rettangoli quando si entra nella finestra selezione AREE LINF. OTTIMALI
        GroupBoxRettangoli.Visible = False

        ' setta visibilita' su entrambe le modalita'
        ' del gruppo box tuning

        _Label2_1.Text = ""
        Label5.Text = ""

        ' abilita visibilita' gruppo box
        GroupBoxTuning.Enabled = True

        Label12.Enabled = True
        Label27.Enabled = True
        Label9.Enabled = True
        Label15.Enabled = True
        Label23.Enabled = True
        Label25.Enabled = True

        System.Windows.Forms.Application.DoEvents()

    End Sub


    Public Sub AggiornaLabelGroupBoxTuning()
        ' sub che setta i parametri di pixel rgb, tuning a, b, hsl in alto a sinistra nel frame autocount
        ' come da size setup

        ' 2006 05 12
        ' settabili solo in highest level


        If Automorf1.FlagElaborazioneBatch = True Then
            ' In batch mode the labels are updated only when administrator level 2 is enabled.
            If Automorf1.FlagAdministratorEnabled_2 = False Then Exit Sub
        End If


        Dim RedStr As String
        Dim GreenStr As String
        Dim BlueStr As String
        Dim AStr As String
        Dim BStr As String
        Dim HueMin As String
        Dim HueMax As String
        Dim SatMin As String
        Dim SatMax As String
        Dim LiMin As String
        Dim LiMax As String


        ' senza trattino
        RedStr = Trim(Str(Automorf1.RangeSelezionePositivaRed))
        GreenStr = Trim(Str(Automorf1.RangeSelezionePositivaGreen))
        BlueStr = Trim(Str(Automorf1.RangeSelezionePositivaBlue))


        AStr = Trim(Str(Automorf1.ColorFineTuningAA))
        BStr = Trim(Str(Automorf1.ColorFineTuningBB))



        SatMin = Trim(Str(Automorf1.SatMinSetup))
        SatMax = Trim(Str(Automorf1.SatMaxSetup))

        LiMin = Trim(Str(Automorf1.LitMinSetup))
        LiMax = Trim(Str(Automorf1.LitMaxSetup))

        ' settaggio visibilita' labels autocount

        ' modifica 14 12 2005
        Label11.Top = 14
        ' The labels form two columns, LeftAll and OtherLeft, on rows 14, 30, 50, 67, 87 and 103.
        ' In each pair the upper label holds the caption and the lower label holds the value.
        Label11.Left = LeftAll


        ' 2006 05 22
        Label12.Top = 30
        Label12.Left = LeftAll


        ' 2006 05 22
        Label26.Left = OtherLeft
        Label26.Top = 14

        Label27.Left = OtherLeft
        Label27.Top = 30
        '

        Label10.Left = LeftAll
        Label13.Left = OtherLeft

        Label10.Top = 50
        Label13.Top = 50


        Label9.Left = LeftAll
        Label15.Left = OtherLeft

        Label9.Top = 67
        Label15.Top = 67


        Label22.Left = LeftAll
        Label24.Left = OtherLeft

        Label22.Top = 87
        Label24.Top = 87
        '


        Label23.Left = LeftAll
        Label25.Left = OtherLeft

        Label23.Top = 103
        Label25.Top = 103
        '

        Label12.Visible = True
        Label9.Visible = True
        Label15.Visible = True
        Label23.Visible = True
        Label25.Visible = True
        Label27.Visible = True
        Label11.Visible = True
        Label10.Visible = True
        Label13.Visible = True
        Label22.Visible = True
        Label24.Visible = True

        ' cambiamento visibilita' parametri su componenti gruppo box tuning
        VerificaDisplayGroupBoxTuning()


        ' Type 0 fills the pairs with hue, saturation and lightness min and max, in two half-width
        ' columns. Type 1 hides Label26 and Label27 and widens Label11 and Label12 to full width
        ' for the RGB range, which reads like "R10  G20  B30". It then shows tuning A and B and
        ' hue in the lower rows. Saturation and lightness strings are built for both types but
        ' shown only with type 0.
        Select Case Automorf1.FlagAnalysisType

            Case 0  ' modo automatico, dominio HSL
                ' 2006 05 22
                ' INIZIO VECCHIA SUB AggiornaLabelAnalisiAutomatica

                ' 2006 02 15
                ' codice valido
                HueMin = Trim(Str(Automorf1.HueMinSetup))
                HueMax = Trim(Str(Automorf1.HueMaxSetup))

                ' modifica 14 12 2005
                ' modifica 14 02 2005
                Label26.Visible = True
                Label27.Visible = True

                ' modifica direttamente da utilizzo LeftAll e WidthAll
                Label11.Width = CInt(WidthAll / 2)
                Label11.Text = "H. min"

                ' 2006 05 22
                Label12.Width = CInt(WidthAll / 2)

                Label26.Width = CInt(WidthAll / 2)
                Label26.Text = "H. max"
                Label27.Width = CInt(WidthAll / 2)

                Label10.Text = "S. min"
                Label13.Text = "S. max"

                Label22.Text = "L. min"
                Label24.Text = "L. max"

                ' ORDINE PARAMETRI H, S ed L !!


                ' default di tuning - tuning attuale per tuning a, tuning b


                Label12.Text = Trim(HueMin)
                Label27.Text = Trim(HueMax)

                Label9.Text = Trim(SatMin)
                Label15.Text = Trim(SatMax)

                Label23.Text = Trim(LiMin)
                Label25.Text = Trim(LiMax)

                If Automorf1.FlagAdministratorEnabled_2 = True Then

                    GroupBoxTuning.Visible = True

                Else


                    VerificaDisplayGroupBoxTuning()

                End If


                ' disabilita visualizzazione piccoli rettangoli colorazione area aree linfocitaria ottimale
                Button14.Enabled = False

            Case 1  ' modo automatico, dominio RGB-tuning

                ' 2006 02 15
                ' codice provvisorio
                HueMin = Trim(Str(Automorf1.HueMinSetup))
                HueMax = Trim(Str(Automorf1.HueMaxSetup))

                ' modifica 14 12 2005
                ' modifica 14 02 2005
                Label26.Visible = False
                Label27.Visible = False

                ' modifica direttamente da utilizzo LeftAll e WidthAll
                Label11.Width = WidthAll
                Label11.Text = "Color range"

                ' 2006 05 22
                Label12.Width = WidthAll

                Label10.Text = "Tun. A"
                Label13.Text = "Tun. B"

                Label22.Text = "H. min"
                Label24.Text = "H. max"

                ' default di tuning - valori selezionati anche tuning a, tuning b

                ' seleziona range
                Label12.Text = "R" & RedStr & "  G" & GreenStr & "  B" & BlueStr

                ' modifica 14 02 2005

                ' seleziona i due valori tuning a ed b 
                Label9.Text = Trim(AStr)
                Label15.Text = Trim(BStr)


                ' seleziona valori h e s in relazione ai dati RGB come sopra
                ' 2006 02 15
                Label23.Text = Trim(HueMin)
                Label25.Text = Trim(HueMax)

                '
                GroupBoxTuning.Visible = True

                ' abilita visualizzazione piccoli rettangoli colorazione area aree linfocitaria ottimale
                Button14.Enabled = True

        End Select

        ' Button9 follows ContaAOI here as well, since this sub can run without SetAOIFlags.
        If Automorf1.ContaAOI = 0 Then
            Button9.Enabled = False
        Else
            Button9.Enabled = True
        End If

        ' 2006 05 23
        System.Windows.Forms.Application.DoEvents()

    End Sub
    Public Sub SetColorFlags()
        ' Set color flags depending by color selection which color is checked as True
        ' controllato 2005 10 09
        ' done 2005 10 19
        ' 2006 02 06 patch

        ' 2006 05 18
        ' VISUALIZZA VALORI ORIGINALI se ci sono
        If Automorf1.FlagAnalysisType = 1 Then


            ' Only type 1 changes these controls.
            If Automorf1.ContaSelezioniColori > 0 Then

                ' 2006 05 19

                Label16.Text = Trim(Str(Automorf1.ContaSelezioniColori))

                Button4.Visible = True

                Button12.Enabled = True

                Button14.Enabled = True

                ' 2006 05 18
                AggiornaLabelGroupBoxTuning()


            Else
                ' 2006 05 19
                ' qui ci vanno i dati originali presenti as starting point of filter
                ' al momento zero color selection nella analisi manuale
                ' con risultato tuning a = tuning b = zeri

                Label16.Text = "0"

                ' SetLabelsAnalysisType runs last, and for type 1 it makes Button4 visible and
                ' enables Button12 again. So those two settings for zero selections do not last.
                ' Button14 stays disabled, because it is re-enabled there only when selections
                ' exist.
                Button4.Visible = False

                Button12.Enabled = False

                Button14.Enabled = False


                ' 2006 05 18
                AggiornaLabelGroupBoxTuning()

            End If

        End If

        ' bottoni maschere
        SetLabelsAnalysisType()

    End Sub


    Private Function CheckeSetPresenzaFileMaschereSalvate() As Boolean
        Dim ColorFileString As String
        Dim res As Boolean

        ' The file name is joined to the setup path with a backslash. The load button is enabled
        ' exactly when that file exists, and the result says the same.
        ColorFileString = Automorf1.PathSetupMyProgram & "\" & Automorf1.NomeFileMyProgramColorSaved

        If System.IO.File.Exists(ColorFileString) = False Then


            ButtonLoadManualMask.Enabled = False

            ' aggiorna a videata
            Application.DoEvents()

            res = False
        Else
            ' attiva voce switch automatic/manual
            ButtonLoadManualMask.Enabled = True

            ' aggiorna a videata
            Application.DoEvents()

            res = True


        End If

        CheckeSetPresenzaFileMaschereSalvate = res

    End Function
    Private Sub SetLabelsAnalysisType()

        Dim res As Boolean

        ' verificato 2005 10 09

        'check presence of saved manual masks
        ' DIVIDI QUESTA FUNZIONE IN DUE PARTI
        ' PARTE 1: LA ROUTINE CHE VERIFICA PRESENZA MASCHERE
        ' PARTE 2: LE ISTRUZIONI IF THEN ELSE AUTOMODE MANUALMODE DAL INIZIO AL FINE DEL IF

        ' primo controllo: presenza maschere - start
        res = CheckeSetPresenzaFileMaschereSalvate()


        'switch analysis type
        'set label buttons (automatic/manual region mode)
        Select Case Automorf1.FlagAnalysisType
            ' Type 0 hides and disables the mask controls. Type 1 enables them all. Button14 is
            ' enabled outright for type 0, but for type 1 only with at least one colour selection,
            ' and it is never disabled here.
            Case 0

                ' automatic mode
                ToolTip1.SetToolTip(ButtonSwitchAutoManual, "")

                ' ControlChars.Lf splits the caption over two lines.
                ButtonSwitchAutoManual.Text = "Switch to" & ControlChars.Lf & "Manual Mode"

                Button4.Visible = False
                Button14.Enabled = True ' letti errati prima

                ' setta label relative a MASCHERE di colorazione immagine
                ' =============================================================
                GroupBoxMaskDisplay.Visible = False
                Label14.Visible = False
                Label16.Visible = False

                Button17.Enabled = False
                Button18.Enabled = False

                Button3.Enabled = False
                Button13.Enabled = False
                Button12.Enabled = False
                Button11.Enabled = False
                Button1.Enabled = False
                VScroll1.Enabled = False
                HScroll1.Enabled = False
                Button2.Enabled = False
                ComandoFrecciaSu.Enabled = False
                ComandoFrecciaGiù.Enabled = False
                ' voce menu AutoCount da solo areas comparison and confrontation
                MenuItemAreaControlSignalAutoCount.Visible = False
                ' =============================================================

            Case 1  ' manual mode

                ToolTip1.SetToolTip(ButtonSwitchAutoManual, "")

                ButtonSwitchAutoManual.Text = "Switch to" & ControlChars.Lf & "Automatic Mode"

                ' 2005 12 09
                Button4.Visible = True

                ' 2006 05 12
                If Automorf1.ContaSelezioniColori > 0 Then Button14.Enabled = True

                ' setta label relative a MASCHERE di colorazione immagine
                ' =============================================================
                GroupBoxMaskDisplay.Visible = True
                Label14.Visible = True
                Label16.Visible = True

                Button17.Enabled = True
                Button18.Enabled = True

                Button3.Enabled = True
                Button13.Enabled = True
                Button12.Enabled = True
                Button11.Enabled = True
                Button1.Enabled = True
                VScroll1.Enabled = True
                HScroll1.Enabled = True
                Button2.Enabled = True
                ComandoFrecciaSu.Enabled = True
                ComandoFrecciaGiù.Enabled = True
                ' voce menu AutoCount da solo areas comparison and confrontation
                MenuItemAreaControlSignalAutoCount.Visible = True
                ' =============================================================

        End Select

        ' 2006 02 25 rieseguo ogni volta
        RiposizionaGroupBoxSinistra()
        RiposizionaGroupBoxDestra()


    End Sub

End Class
