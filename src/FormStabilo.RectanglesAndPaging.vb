Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Imaging

Partial Public Class FormStabilo
	Inherits System.Windows.Forms.Form
	
	Private Sub IngrandimentoBase_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles IngrandimentoBase.MouseUp
		
		Dim XMinOriginal As Integer
		Dim YMinOriginal As Integer
		Dim XMaxOriginal As Integer
		Dim YMaxOriginal As Integer
		
		Dim AreaTotaleLoc As Double
		
        Dim FormAttendereLoc As FormAttendereNew
		
		Dim X1 As Integer
		Dim Y1 As Integer
		Dim x2 As Integer
		Dim y2 As Integer
		
		Dim X1OriginalBmp As Integer
		Dim Y1OriginalBmp As Integer
		Dim x2OriginalBmp As Integer
		Dim y2OriginalBmp As Integer
        Dim X1Ingrandimento As Integer
        Dim Y1Ingrandimento As Integer
        Dim PixelColor1 As System.Drawing.Color
        Dim PixelColor5 As System.Drawing.Color
        Dim ColoreSelezioniAreeMyMASK As Color
        Dim w, h As Integer
        Dim x3, y3 As Integer
        Dim Valore2 As Short
        Dim CustomBitmap As Bitmap

		Dim Ritorno As Byte

        On Error GoTo ChiudiRettangolo
        ' Releases are ignored entirely while this flag is set.
        If DisabilitaMouseUpAndMove Then Exit Sub

        ' The image controls stay disabled for the whole measurement. Every exit path below
        ' re-enables them before returning.
        Ritorno = DisabilitaImmaginiFormStabilo()
        System.Windows.Forms.Application.DoEvents()

        'SE NON E' STATO INCORNICIATO ALCUN NUCLEO NON FA NULLA
        If RettangoloSelezionato = Nothing Then
            m_Drawing = False
            Ritorno = RiabilitaImmaginiFormStabilo()
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If
        'SE NON E' STATO INCORNICIATO ALCUN NUCLEO NON FA NULLA


        If RettangoloSelezionato.Width = 0 Then
            'niente nucleo incorniciato
            m_Drawing = False
            Ritorno = RiabilitaImmaginiFormStabilo()
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If
        If RettangoloSelezionato.Height = 0 Then
            'niente nucleo incorniciato
            m_Drawing = False
            Ritorno = RiabilitaImmaginiFormStabilo()
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If


        'FINESTRA RIQUADRATA AD UN NUCLEO
        FormAttendereLoc = New FormAttendereNew()
        TipoFormAttendere = 2
        FormAttendereLoc.Show()
        System.Windows.Forms.Application.DoEvents()
        'FINESTRA RIQUADRATA AD UN NUCLEO

        m_Drawing = False

        'Color colore selezionato
        ColoreSelezioniAreeMyMASK = ColoreAreeMyMASK
        'Color colore selezionato

        PixelColor1 = ImpostaColoreLinfocitiTrovati()

        'RIQUADRI NELLA BASE
        'RICAVO LE SOGLIE DEL RIQUADRO NELL'IMMAGINE DI SINISTRA
        'NON DOVROBBERO MAI ESSERE FUORI
        X1 = RettangoloSelezionato.X
        Y1 = RettangoloSelezionato.Y
        x2 = X1 + RettangoloSelezionato.Width
        y2 = Y1 + RettangoloSelezionato.Height

        ' Zoom coordinates become original-bitmap pixels: divide by FattoreIFraLeDueBitmap, then
        ' add the sampling origin. With factor 4, origin 100 and X1 = 41, 41 / 4 = 10.25 rounds to
        ' 10, giving 110. CInt rounds halves to even, so 42 / 4 = 10.5 also gives 110. A factor of
        ' 0 gives infinity, and CInt then overflows into ChiudiRettangolo.
        X1OriginalBmp = PixelInizioCampionamentoX + CInt(X1 / FattoreIFraLeDueBitmap)
        Y1OriginalBmp = PixelInizioCampionamentoY + CInt(Y1 / FattoreIFraLeDueBitmap)

        x2OriginalBmp = PixelInizioCampionamentoX + CInt(x2 / FattoreIFraLeDueBitmap)
        y2OriginalBmp = PixelInizioCampionamentoY + CInt(y2 / FattoreIFraLeDueBitmap)

        ' This is the frame's offset from the sampling origin, in unscaled pixels. The crop is
        ' pasted back into DisplayBitmapBase at this offset, since DisplayBitmapBase uses the same
        ' unscaled space.
        X1Ingrandimento = System.Math.Abs(X1OriginalBmp - PixelInizioCampionamentoX)
        Y1Ingrandimento = System.Math.Abs(Y1OriginalBmp - PixelInizioCampionamentoY)
        'RIQUADRI NELLA BASE


        'CONTROLLO REAZIONE AL CLICK
        'CHECK SOVRAPPPOSIZIONE LOCALE
        If CheckRettangoliSovrappostiLocal(X1OriginalBmp, Y1OriginalBmp, x2OriginalBmp, y2OriginalBmp) Then

            Ritorno = RiabilitaImmaginiFormStabilo()
            System.Windows.Forms.Application.DoEvents()

            Beep()
            MsgFormMessage = "WARNING: OVERLAP OF BORDERS"
            ButtonsFormMessage = 1

            ApriFormMessage(1)

            IngrandimentoBase.Invalidate()
            ' Clearing the selection makes the next Paint skip the rubber band, so Invalidate
            ' erases it.
            RettangoloSelezionato = Nothing

            FormAttendereLoc.Close()

            System.Windows.Forms.Application.DoEvents()

            Exit Sub

        End If
        'CHECK SOVRAPPPOSIZIONE LOCALE

        'CHECK SOVRAPPPOSIZIONE GLOBALE
        If CheckRettangoliSovrappostiGlobal(X1OriginalBmp, Y1OriginalBmp, x2OriginalBmp, y2OriginalBmp) Then

            Ritorno = RiabilitaImmaginiFormStabilo()
            System.Windows.Forms.Application.DoEvents()

            Beep()
            MsgFormMessage = "WARNING: OVERLAP OF BORDERS"
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            IngrandimentoBase.Invalidate()
            RettangoloSelezionato = Nothing

            FormAttendereLoc.Close()

            System.Windows.Forms.Application.DoEvents()

            Exit Sub
        End If
        'CONTROLLO REAZIONE AL CLICK



        'PRIMO TENTATIVO POPUP MESSAGE TRANSPARENTE
        ButtonsFormMessage = 0
        ApriFormMessage(2)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        'RIQUADRI NELLA BASE
        'RICAVO LE SOGLIE DEL RIQUADRO NELL'IMMAGINE DI SINISTRA
        'NON DOVROBBERO MAI ESSERE FUORI
        Dim rect As New Rectangle(X1OriginalBmp, Y1OriginalBmp, System.Math.Abs(x2OriginalBmp - X1OriginalBmp), System.Math.Abs(y2OriginalBmp - Y1OriginalBmp))
        ' The crop keeps the source pixel format. A rectangle that reaches outside BitmapConSoglia
        ' makes Clone raise, which ends in ChiudiRettangolo.
        Dim FormatoPixel As PixelFormat = BitmapConSoglia.PixelFormat
        Dim bit As Bitmap = BitmapConSoglia.Clone(rect, FormatoPixel)
        'RIQUADRI NELLA BASE


        w = bit.Width
        h = bit.Height

        'ETICHETTATURA SELEZIONE E AREA BIANCA
        ReDim MatriceImSoglia(w, h)
        For x3 = 0 To w - 1
            For y3 = 0 To h - 1

                PixelColor5 = bit.GetPixel(x3, y3)
                Valore2 = CheckPixelColorMask(PixelColor5, ColoreAreeMyMASK, PixelColor1)
                ' A CheckPixelColorMask result of 0 is stored as 3. Anything else is stored as 1
                ' and painted in the selection colour on bit, and that marking is what the region
                ' routines and the cancel path see later.
                If Valore2 = 0 Then
                    MatriceImSoglia(x3 + 1, y3 + 1) = 3
                Else
                    MatriceImSoglia(x3 + 1, y3 + 1) = 1
                    bit.SetPixel(x3, y3, ColoreSelezioniAreeMyMASK)
                End If

            Next
        Next
        'ETICHETTATURA SELEZIONE E AREA BIANCA


        'CARICAMENTO IN MEMORIA DELLE DIMENSIONI
        BitmapWidth = w
        BitmapHeight = h
        'CARICAMENTO IN MEMORIA DELLE DIMENSIONI


        'CONTA REGIONI
        'MODIFICA PER CONTA REGIONI CORRETTO
        Dim KKConta As Integer
        ' The region routines read NumeroRigheContaRegioniGlob. It is set to the crop width only
        ' for this call and put back afterwards, so other callers keep their value. If
        ' FlagIsolaRegioniType is neither 0 nor 1, no routine runs and NumReg keeps whatever it
        ' held before.
        KKConta = NumeroRigheContaRegioniGlob
        NumeroRigheContaRegioniGlob = BitmapWidth
        Select Case FlagIsolaRegioniType
            Case 0
                IsolaRegioniOLD()
            Case 1
                IsolaRegioniNEW()
        End Select
        NumeroRigheContaRegioniGlob = KKConta
        'MODIFICA PER CONTA REGIONI CORRETTO

        If NumReg = 0 Then

            System.Windows.Forms.Cursor.Current = Cursors.Default
            ChiudiFormMessage()
            System.Windows.Forms.Application.DoEvents()
            Beep()

            MsgFormMessage = "WARNING: NO CELLS IN THE SELECTED AREA"
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            IngrandimentoBase.Invalidate()
            RettangoloSelezionato = Nothing

            Ritorno = RiabilitaImmaginiFormStabilo()
            System.Windows.Forms.Application.DoEvents()

            FormAttendereLoc.Close()

            System.Windows.Forms.Application.DoEvents()


            Exit Sub
        Else
            'LA NUOVA CHIAMATA AGGIORNA I PARAMETRI GLOBALI DEI LINFOCITI VALIDI

            Dim rect2 As New Rectangle(0, 0, w, h)
            ' CommonUpdateRegioni works on a copy, so bit keeps the marking made above. If the
            ' count is cancelled, bit is written back instead.
            CustomBitmap = bit.Clone(rect2, FormatoPixel)

            NumReg = CommonUpdateRegioni(CustomBitmap, PixelColor1)


            If NumReg = 0 Then

                System.Windows.Forms.Cursor.Current = Cursors.Default
                ChiudiFormMessage()
                System.Windows.Forms.Application.DoEvents()
                Beep()

                MsgFormMessage = "WARNING: CELL(S) OUT OF SIZE RANGE"
                ButtonsFormMessage = 1
                ApriFormMessage(1)

                IngrandimentoBase.Invalidate()

                RettangoloSelezionato = Nothing

                Ritorno = RiabilitaImmaginiFormStabilo()
                System.Windows.Forms.Application.DoEvents()

                FormAttendereLoc.Close()

                System.Windows.Forms.Application.DoEvents()


                Exit Sub

            End If


        End If

        'COPIA ALL'INTERNO DEL RETTANGOLO DIMINUITO DELLA BORDATURA
        For x3 = 0 To w - 1
            For y3 = 0 To h - 1
                PixelColor5 = CustomBitmap.GetPixel(x3, y3)
                DisplayBitmapBase.SetPixel(X1Ingrandimento + x3, Y1Ingrandimento + y3, PixelColor5)

            Next
        Next
        'COPIA ALL'INTERNO DEL RETTANGOLO DIMINUITO DELLA BORDATURA

        'RIMESSA IN PAGINA
        IngrandimentoBase.Image = DisplayBitmapBase
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ChiudiFormMessage()
        System.Windows.Forms.Application.DoEvents()


        'RIPRISTINO ATTIVAZIONE COMANDI PRINCIPALI MENU'
        Ritorno = RiabilitaImmaginiFormStabilo()
        System.Windows.Forms.Application.DoEvents()
        FormAttendereLoc.Close()
        System.Windows.Forms.Application.DoEvents()


        'RICHIAMA IMPUT NUMERO LINFOCITI
        FormNumeroLinfocitiInput = NumReg
        FormNumeroLinfocitiReturn = 0
        Dim FormNumeroLinfocitiLoc As FormNumeroLinfociti
        FormNumeroLinfocitiLoc = New FormNumeroLinfociti
        FormNumeroLinfocitiLoc.ShowDialog()

        ' A value of 0 means there is no confirmed count. The frame is not stored, and the zoomed
        ' view gets back the marking from before CommonUpdateRegioni. BitmapConSoglia is not
        ' touched on this path.
        If FormNumeroLinfocitiReturn = 0 Then

            For x3 = 0 To w - 1
                For y3 = 0 To h - 1
                    PixelColor5 = bit.GetPixel(x3, y3)
                    DisplayBitmapBase.SetPixel(X1Ingrandimento + x3, Y1Ingrandimento + y3, PixelColor5)

                Next
            Next

            'RIMESSA IN PAGINA
            IngrandimentoBase.Image = DisplayBitmapBase
            IngrandimentoBase.Invalidate()
            RettangoloSelezionato = Nothing
            Exit Sub
        End If
        'RICHIAMA INPUT NUMERO LINFOCITI

        'AREA RETTANGOLO EFFETTIVI
        AreaTotaleLoc = OttieniAreaTotaleLinfocitiIdentificati()

        'AREA TOTALE LINFOCITI
        NumeroRettangoliMisuratiLoc = NumeroRettangoliMisuratiLoc + 1

        ArrayNumeroLinfocitiRettangoloLoc(NumeroRettangoliMisuratiLoc) = FormNumeroLinfocitiReturn

        ' These corners are stored in original-bitmap pixels, the same space
        ' CheckRettangoliSovrappostiLocal compares against.
        XMinOriginal = PixelInizioCampionamentoX + CInt(X1 / FattoreIFraLeDueBitmap)
        YMinOriginal = PixelInizioCampionamentoY + CInt(Y1 / FattoreIFraLeDueBitmap)

        XMaxOriginal = PixelInizioCampionamentoX + CInt(x2 / FattoreIFraLeDueBitmap)
        YMaxOriginal = PixelInizioCampionamentoY + CInt(y2 / FattoreIFraLeDueBitmap)

        ArrayX1Loc(NumeroRettangoliMisuratiLoc) = XMinOriginal
        ArrayY1Loc(NumeroRettangoliMisuratiLoc) = YMinOriginal
        ArrayX2Loc(NumeroRettangoliMisuratiLoc) = XMaxOriginal
        ArrayY2Loc(NumeroRettangoliMisuratiLoc) = YMaxOriginal

        TotalAreaLoc(NumeroRettangoliMisuratiLoc) = AreaTotaleLoc
        'AREA TOTALE LINFOCITI


        'RIQUADRI NELL'IMMAGINE
        X1 = CInt(X1 / FattoreIFraLeDueBitmap)
        Y1 = CInt(Y1 / FattoreIFraLeDueBitmap)
        x2 = CInt(x2 / FattoreIFraLeDueBitmap)
        y2 = CInt(y2 / FattoreIFraLeDueBitmap)

        'NON DOVRA' MAI USCIRE A SINISTRA PERCHE COSTRETTO DA CLICK
        'SE LO FA ALLORA NON CONSIDERA I LINFOCITI CHE ESCONO A DESTRA ED A SINISTRA
        If X1 < 0 Then
            X1 = 0
        End If
        If X1 > (ZoomSourceAreaSide - 1) Then
            X1 = (ZoomSourceAreaSide - 1)
        End If

        'NON DOVRA' MAI USCIRE A DESTRA PERCHE COSTRETTO DA CLICK
        If x2 < 0 Then
            x2 = 0
        End If
        If x2 > (ZoomSourceAreaSide - 1) Then
            x2 = (ZoomSourceAreaSide - 1)
        End If

        'NON DOVRA' MAI USCIRE IN ALTO PERCHE COSTRETTO DA CLICK
        If Y1 < 0 Then
            Y1 = 0
        End If
        If Y1 > (ZoomSourceAreaSide - 1) Then
            Y1 = (ZoomSourceAreaSide - 1)

        End If

        'NON DOVRA' MAI USCIRE IN BASSO PERCHE COSTRETTO DA CLICK
        If y2 < 0 Then
            y2 = 0
        End If
        If y2 > (ZoomSourceAreaSide - 1) Then
            y2 = (ZoomSourceAreaSide - 1)
        End If

        'KX e KY come variabili globali
        KY = Y1
        ' Both loops include their end points, so the border covers X1..x2 and Y1..y2 and each
        ' corner is set twice. KX and KY keep the last loop values afterwards.
        For KX = X1 To x2 Step 1
            DisplayBitmapBase.SetPixel(KX, KY, ColoreBordoRettangoli)
        Next

        KY = y2
        For KX = X1 To x2 Step 1
            DisplayBitmapBase.SetPixel(KX, KY, ColoreBordoRettangoli)
        Next

        KX = X1
        For KY = Y1 To y2 Step 1
            DisplayBitmapBase.SetPixel(KX, KY, ColoreBordoRettangoli)
        Next

        KX = x2
        For KY = Y1 To y2 Step 1
            DisplayBitmapBase.SetPixel(KX, KY, ColoreBordoRettangoli)
        Next


        'GRAFFA LA SCRITTA SUL BITMAP
        Dim gr As Graphics
        Dim StringaAreaOut As String
        Dim f As Font
        Dim myBrush As Drawing.Brush
        Dim format As StringFormat

        gr = Graphics.FromImage(DisplayBitmapBase)

        ' This is the mean area per confirmed cell. The divisor is never 0 here, because a count
        ' of 0 exits above. With a total of 1250.5 and 5 cells, the label shows 250.1 followed by
        ' the unit. Str always writes a period as decimal separator and adds a leading space for
        ' positive numbers, which Trim removes.
        At = CStr(ArrotondaADueCifre(Trim(Str(AreaTotaleLoc / FormNumeroLinfocitiReturn))) & " " & MicronChar & PotenzaChar)
        StringaAreaOut = At
        f = New Font("Segoe UI", 7)

        myBrush = New SolidBrush(ColoreSelezioniAreeMyMASK)
        format = New StringFormat
        ' Write out the string at the specified location.

        If Y1 > (DisplayBitmapBase.Height - y2) Then
            gr.DrawString(StringaAreaOut, f, myBrush, X1, Y1 - 12, format)
        Else
            gr.DrawString(StringaAreaOut, f, myBrush, X1, y2 + 1, format)
        End If
        f.Dispose()
        myBrush.Dispose()
        format.Dispose()
        gr.Dispose()
        'GRAFFA LA SCRITTA SUL BITMAP


        'RIMESSA IN PAGINA
        IngrandimentoBase.Image = DisplayBitmapBase

        ' Cloning the same rectangle already succeeded, so these writes stay inside
        ' BitmapConSoglia. They make the marking permanent on the full image.
        For x3 = 0 To w - 1
            For y3 = 0 To h - 1
                PixelColor5 = CustomBitmap.GetPixel(x3, y3)
                BitmapConSoglia.SetPixel(X1OriginalBmp + x3, Y1OriginalBmp + y3, PixelColor5)

            Next
        Next
        ImmagineFormStabilo.Image = BitmapConSoglia
        System.Windows.Forms.Application.DoEvents()
        IngrandimentoBase.Invalidate()
        RettangoloSelezionato = Nothing

        Exit Sub

' On any error, this re-enables the controls, restores the cursor, closes the message form and
' drops the selection.
ChiudiRettangolo:

        'RIPRISTINO PULSANTI
        Ritorno = RiabilitaImmaginiFormStabilo()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ChiudiFormMessage()
        If FormAttendereLoc IsNot Nothing Then FormAttendereLoc.Close()
        System.Windows.Forms.Application.DoEvents()
        IngrandimentoBase.Invalidate()
        RettangoloSelezionato = Nothing

	End Sub
	
	''' <summary>
	''' Draws the selection being framed, filled first and then outlined. Nothing is drawn once the
	''' selection has been reset to Nothing.
	''' </summary>
	Private Sub IngrandimentoBase_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles IngrandimentoBase.Paint

        ' Call FillRectangle to fill the rectangle with the
        ' background color and then call DrawRectangle to draw
        ' the border of the rectangle over the background color.
        Dim Gr As System.Drawing.Graphics

        If Not RettangoloSelezionato = Nothing Then
            Gr = eventArgs.Graphics
            Gr.FillRectangle(ColoreSfondo, RettangoloSelezionato)
            Using PenBordo As New Pen(ColoreBordoRettangolo)
                Gr.DrawRectangle(PenBordo, RettangoloSelezionato)
            End Using
        End If


	End Sub
	
	''' <summary>
	''' Resets only the global rectangle counters for the active page. The Loc arrays and
	''' NumeroRettangoliMisuratiLoc are left as they are.
	''' </summary>
	Private Sub AzzeraRettangoli()
		
		NumeroRettangoliMisuratiGlob = 0
        NumeroLinfocitiMisuratiVideataAttiva = 0
        AreaLinfocitariaTotaleVideataAttiva = 0

	End Sub
	
	''' <summary>
	''' Advances to the next image. This is blocked while zoom is on or an AOI is still open. On the
	''' last image it checks result completeness instead and calls UscitaFormStabilo(0) when that
	''' check fails.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        If IngrandimentoOn = True Then

            Beep()
            Exit Sub
        End If

        'CODICE BLOCCO UNIFORMATO IN GIUSTA CHIAMATA
        'mi ritorna un vero se c'è una aoi aperta non ancora chiusa
        If VerificaFlagSelezioneAOIInCorso() Then
            Exit Sub
        End If
        'CODICE BLOCCO UNIFORMATO IN GIUSTA CHIAMATA


        'SE NON E' L'ULTIMA PAGINA AVANZO ALLA PAGINA SUCCESSIVA


        If NumeroPaginaAttiva < ContaVideateMisurate Then
            ImmagineFormStabilo.Visible = False

            'cioe ho trovato una pagina da avanzare
            'questo metodo si usa per togliere le etichette
            'dei precedenti risultati

            'codice comune anche alle routines precedenti e successive
            VoidFormLabels()
            Label9.Visible = False
            Label12.Visible = False
            Label15.Visible = False

            System.Windows.Forms.Application.DoEvents()
            'codice comune anche alle routines precedenti e successive

            'codice comune anche alle routines precedenti e successive
            OttieniNomiFileContatoreAutomaticoStabilo()

            'SALVA LA IMAGE DATA
            SaveImageData(1)

            'SALVA LA SPOGLIA
            UpdateImageDataWinimage(1)
            'SALVA LA SPOGLIA

            'SALVA LA IMAGE DATA
            SaveImageData(0)
            'codice comune anche alle routines precedenti e successive

            'codice specifico commistrato al comune
            SvuotaRidimensionaAOI()
            SvuotaRidimensionaRettangoli()
            RidimensionaSogliaColore()
            'codice specifico commistrato al comune

            'SVUOTAMENTO DELLE VARIABILI GLOBALI DEI RETTANGOLI
            AzzeraRettangoli()

            'INCREMENTO PAGINA ATTIVA
            NumeroPaginaAttiva = NumeroPaginaAttiva + 1

            'codice comune anche alle routines precedenti e successive
            OttieniNomiFileContatoreAutomaticoStabilo()

            'CARICA LA IMAGE DATA
            LoadImageData(0)

            'SET LE AOI
            SetAOIFlags()
            'SET LE AOI

            'LOAD PER RICARICARE LE IMMAGINI IN MEMORIA
            LoadImageData(1)

            'SET I COLORI
            SetColorFlags()
            'SET I COLORI

            'CARICA L'IMAGE DATA
            ReadBMPFormAutoCount()

            'CARICA LE STRINGHE DI AREE NELLO STATUS BAR
            SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
            'codice comune anche alle routines precedenti e successive


            'codice specifico commistrato al comune
            _Label2_1.Text = ""
            InizializzaPosizioneImmagineFormStabilo()
            AggiornaTitoloFormStabilo()
            AggiornaLabelNumeroPagina()
            ToggleDisplayFormStabilo = 0

            'contatore marker nuclei è un booleano
            ContatoreMarkerNuclei = 0
            'codice specifico commistrato al comune

            'CODICE COMUNE
            DisplayImmagineFormStabilo(0)
            System.Windows.Forms.Application.DoEvents()
            'CODICE COMUNE


        Else


            Dim SpogliaOKLoc As Boolean
            'SE SONO ALL'ULTIMA PAGINA VERIFICA SE TUTTI GLI OGGETTI
            'SONO ALLINEATI ALLA PAGINA CORRENTE
            SpogliaOKLoc = VerificaCompletezzaRisultatiColore()

            If SpogliaOKLoc = False Then

                UscitaFormStabilo(0)

            End If


        End If

        Button22.Focus()
		
	End Sub
	
	''' <summary>
	''' Moves to the previous image under the same guards as the next-image button. On the first
	''' image it only shows a message with the length of the sequence.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		
		'SE C'E' DISPONIBILITA DI PAGINA PRECEDENTE FA IL LOAD DELLA PAGINA
		'SPOGLIA ALL'INTERNO DI TUTTO IL VETTORE DI STABILITAZIONE, PER POI
		'SCARICARE LA PAGINA SPOGLIA OSSERVATA
		If IngrandimentoOn = True Then

            Beep()
            Exit Sub
        End If


        'CODICE BLOCCO UNIFORMATO IN GIUSTA CHIAMATA
        'mi ritorna un vero se c'è una aoi aperta non ancora chiusa
        If VerificaFlagSelezioneAOIInCorso() Then
            Exit Sub
        End If
        'CODICE BLOCCO UNIFORMATO IN GIUSTA CHIAMATA


        'C'E' RECUPERO DELLA PAGINA PRECEDENTE SE ESISTE

		If NumeroPaginaAttiva > 1 Then
			ImmagineFormStabilo.Visible = False


            'questo metodo si usa per togliere le etichette
            'dei precedenti risultati

            'codice comune anche alle routines precedenti e successive
            VoidFormLabels()
            Label9.Visible = False
            Label12.Visible = False
            Label15.Visible = False

            System.Windows.Forms.Application.DoEvents()
            'codice comune anche alle routines precedenti e successive

            'codice comune anche alle routines precedenti e successive
            OttieniNomiFileContatoreAutomaticoStabilo()

            'SALVA IN ARRAY IMAGEDATA
            SaveImageData(1)

            'SALVA LA SPOGLIA
            UpdateImageDataWinimage(1)
            'SALVA LA SPOGLIA

            'SALVA IN ARRAY IMAGEDATA
            SaveImageData(0)
            'codice comune anche alle routines precedenti e successive

            'codice specifico commistrato al comune
            SvuotaRidimensionaAOI()
            SvuotaRidimensionaRettangoli()
            RidimensionaSogliaColore()
            'codice specifico commistrato al comune


            'DECREMENTO DI PAGINA
            NumeroPaginaAttiva = NumeroPaginaAttiva - 1

            'codice comune anche alle routines precedenti e successive
            OttieniNomiFileContatoreAutomaticoStabilo()

            'CARICA IN ARRAY IMAGEDATA
            LoadImageData(0)

            'SET LE AOI
            SetAOIFlags()
            'SET LE AOI

            'LOAD PER RICARICARE LE IMMAGINI IN MEMORIA
            LoadImageData(1)

            'SET I COLORI
            SetColorFlags()
            'SET I COLORI

            'CARICA L'IMAGE DATA
            ReadBMPFormAutoCount()

            'CARICA LE STRINGHE DI AREE NELLO STATUS BAR
            SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
            'codice comune anche alle routines precedenti e successive


            'codice specifico commistrato al comune
            _Label2_1.Text = ""
            InizializzaPosizioneImmagineFormStabilo()
            AggiornaTitoloFormStabilo()
            AggiornaLabelNumeroPagina()
            ToggleDisplayFormStabilo = 0

            'contatore marker nuclei è un booleano
            ContatoreMarkerNuclei = 0
            'codice specifico commistrato al comune

            'CODICE COMUNE
            DisplayImmagineFormStabilo(0)
            System.Windows.Forms.Application.DoEvents()
            'CODICE COMUNE


        Else

            MsgFormMessage = "WARNING: THIS IS THE FIRST FILE OF THE SEQUENCE OF  " & Trim(Str(ContaVideateMisurate)) & "  IMAGE(S)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)

        End If

        Button22.Focus()
		
	End Sub

    ''' <summary>
    ''' Runs the same save, clear and load sequence as the page buttons, but to any page. The caller
    ''' must pass a value in 1..ContaVideateMisurate, because nothing checks it here. The current
    ''' page is saved and reloaded even when it equals the target.
    ''' </summary>
    Private Sub PassaAllaVideataSelezionata(ByVal NumeroPaginaAttivaLoc As Short)

        ImmagineFormStabilo.Visible = False

        'questo metodo si usa per togliere le etichette
        'dei precedenti risultati

        'codice comune anche alle routines precedenti e successive
        VoidFormLabels()
        Label9.Visible = False
        Label12.Visible = False
        Label15.Visible = False

        System.Windows.Forms.Application.DoEvents()
        'codice comune anche alle routines precedenti e successive

        'codice comune anche alle routines precedenti e successive
        OttieniNomiFileContatoreAutomaticoStabilo()

        'SALVA IN ARRAY IMAGEDATA
        SaveImageData(1)

        'SALVA LA SPOGLIA
        UpdateImageDataWinimage(1)
        'SALVA LA SPOGLIA

        'SALVA IN ARRAY IMAGEDATA
        SaveImageData(0)
        'codice comune anche alle routines precedenti e successive

        'codice specifico commistrato al comune
        SvuotaRidimensionaAOI()
        SvuotaRidimensionaRettangoli()
        RidimensionaSogliaColore()
        'codice specifico commistrato al comune


        'IMPOSTAZIONE DELLA PAGINA SELEZIONATA
        NumeroPaginaAttiva = NumeroPaginaAttivaLoc

        'codice comune anche alle routines precedenti e successive
        OttieniNomiFileContatoreAutomaticoStabilo()

        'CARICA IN ARRAY IMAGEDATA
        LoadImageData(0)

        'SET LE AOI
        SetAOIFlags()
        'SET LE AOI

        'LOAD PER RICARICARE LE IMMAGINI IN MEMORIA
        LoadImageData(1)

        'SET I COLORI
        SetColorFlags()
        'SET I COLORI

        'CARICA L'IMAGE DATA
        ReadBMPFormAutoCount()

        'CARICA LE STRINGHE DI AREE NELLO STATUS BAR
        SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
        'codice comune anche alle routines precedenti e successive


        'codice specifico commistrato al comune
        _Label2_1.Text = ""
        InizializzaPosizioneImmagineFormStabilo()
        AggiornaTitoloFormStabilo()
        AggiornaLabelNumeroPagina()
        ToggleDisplayFormStabilo = 0

        'contatore marker nuclei è un booleano
        ContatoreMarkerNuclei = 0
        'codice specifico commistrato al comune

        'CODICE COMUNE
        DisplayImmagineFormStabilo(0)
        System.Windows.Forms.Application.DoEvents()
        'CODICE COMUNE

    End Sub
	
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click

        Dim FormDRABEMEXHlpLoc As DRABEMEXHlp
        ' With the Win32 meaning of these arguments, -2 takes the window out of the topmost band
        ' and 3 keeps its size and position.
        SetWindowPos(Me.Handle.ToInt32, -2, 0, 0, 0, 0, 3)
        FormDRABEMEXHlpLoc = New DRABEMEXHlp()
        FormDRABEMEXHlpLoc.ShowDialog()

        ImmagineFormStabilo.Focus()


	End Sub
	
	''' <summary>
	''' Restores three defaults and saves the setup. The threshold is re-applied only when
	''' FlagGestioneBackgroundPeriferico is 1.
	''' </summary>
	Private Sub MenuItem43_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem43.Click
		
		'RESET SOGLIA BACKGROUND PERIFERICO
		CutOffMinimoGrandezzaZonePeriferiche = DefaultCutOffMinimoGrandezzaZonePeriferiche
		IntensitàDetectionAreeBianche = DefaultIntensitàDetectionAreeBianche
        AmpiezzaAreaBianca = DefaultAmpiezzaAreaBianca
        SalvaSetup()

        If FlagGestioneBackgroundPeriferico = 1 Then
            SogliaOn()
        End If
		
    End Sub
	
	Private Sub _Label1_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Label1_1.Click

        If FlagStabiloIsCalledByAutomorf Then
            Exit Sub
        End If

        If IngrandimentoOn = True Then

            Exit Sub

        End If


        Dim LOKAL As Short
        ' The page picker is offered only when there is more than one image.
        If ContaVideateMisurate > 1 Then

            MIBLabel = "Number of image to load (range 1 - " & Trim(Str(ContaVideateMisurate)) & ")"
            MIBDefValue = Str(NumeroPaginaAttiva)
            Dim FormMIBLoc As MyInputBox
            FormMIBLoc = New MyInputBox()
            FormMIBLoc.ShowDialog()
            At = MIBOutputValue

            If At = "" Then
                Exit Sub
            End If

            ' Val gives 0 for non-numeric text, so such input fails the lower bound. Fractional
            ' input within range is rounded when assigned to a Short; for example, 2.7 opens image
            ' 3.
            If Val(At) < 1 Or Val(At) > ContaVideateMisurate Then
                Beep()
                Exit Sub
            End If

            LOKAL = Val(At)

            System.Windows.Forms.Application.DoEvents()

            PassaAllaVideataSelezionata(LOKAL)

        End If

    End Sub
	
	''' <summary>
	''' In Case 0, AOIs are drawn on bit before the clone so both copies carry them. Rectangle areas
	''' and borders go only on the clone, which becomes BitmapConSoglia, while bit is what gets
	''' saved. In Case 1, bit itself becomes BitmapConSoglia. Any other value only saves and
	''' refreshes the totals.
	''' </summary>
	Private Sub OperazioniFinaliStabilo(ByVal ElaborationType As Byte, ByRef bit As Bitmap)

        Dim rect As Rectangle

        rect = New Rectangle(0, 0, bit.Width, bit.Height)
        Dim FormatoPixel As PixelFormat = bit.PixelFormat
        Dim TipoColore As Integer
        TipoColore = 3


        'la traccia a.o.i va prima che tu vada a copiare il bitmap
        'in formstabilo
        Select Case ElaborationType
            Case 0
                TracciaTutteLeAOI(TipoColore, bit)
                BitmapConSogliaSenzaBordoRettangoli = bit.Clone(rect, FormatoPixel)


                'ELIMINA I BORDI RETTANGOLI PRIMA DI SALVARE
                AggiornamentoGeneraleAreaRettangoli(BitmapConSogliaSenzaBordoRettangoli)

                'TRACCIA LA BORDATURA DEI RETTANGOLI
                TracciaBordoRettangoliFormStabilo(BitmapConSogliaSenzaBordoRettangoli)

                BitmapConSoglia = BitmapConSogliaSenzaBordoRettangoli
                ImmagineFormStabilo.Image = BitmapConSoglia
            Case 1
                TracciaTutteLeAOI(TipoColore, bit)
                BitmapConSoglia = bit
                ImmagineFormStabilo.Image = BitmapConSoglia
        End Select
        SalvaImmagineElaborata(bit)

        OttieniTotaliRettangoliVideataAttiva()

        AggiornaTitoloFormStabilo()

    End Sub


	Public Sub TracciaBordoRettangoliFormStabilo(ByRef Bit As Bitmap)
		
		On Error GoTo TraceBordiStabiloErrore
		
		Dim K As Short
		Dim SourceRect As Rectangle
        Dim SGraph As System.Drawing.Graphics
		
		' The line width is forced to 1 here and set to 3 on exit, whatever it held before.
		SpessoreLineaProfili = 1
		
		SGraph = Graphics.FromImage(Bit)
        Dim Colore As Color = ColoreBordoRettangoli
        Dim pSelez As New Pen(ColoreBordoRettangoli, SpessoreLineaProfili)

        ' The index runs 1..NumeroRettangoliMisuratiGlob.
        For K = 1 To NumeroRettangoliMisuratiGlob

            If ArrayNumeroLinfocitiRettangoloGlob(K) = -1 Then
                'SE IL RETTANGOLO NON RILEVA NIENTE NON NE TRACCIA IL BORDO AL NUOVO REFRESH
                Continue For
            End If


            SourceRect.X = ArrayX1Glob(K)
            SourceRect.Y = ArrayY1Glob(K)
            SourceRect.Width = System.Math.Abs(ArrayX2Glob(K) - ArrayX1Glob(K))
            SourceRect.Height = System.Math.Abs(ArrayY2Glob(K) - ArrayY1Glob(K))

            ' DrawRectangle with a 1-pixel pen covers X..X + Width, matching the inclusive borders
            ' drawn in IngrandimentoBase_MouseUp.
            SGraph.DrawRectangle(pSelez, SourceRect)


        Next K

		ImmagineFormStabilo.Image = Bit
        BitmapConSoglia = Bit

        pSelez.Dispose()
        SGraph.Dispose()

        System.Windows.Forms.Application.DoEvents()

		SpessoreLineaProfili = 3
		
		Exit Sub
		
		
' After the message is shown, End terminates the whole application.
TraceBordiStabiloErrore: 
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (TraceBordersRectanglesStabilo)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
		End
		
	End Sub
	
	Private Sub SetAOIFlags()
		
		If ContaAOI > 0 Then
			Label4.Text = Trim(Str(ContaAOI))
			Button9.Enabled = True
		Else
			Label4.Text = "0"
			Button9.Enabled = False
		End If
		
		' FlagTipoAOIAttiva 0 means exclusive and 1 means inclusive. Other values leave the text
		' and menu unchanged but are still copied into FlagTipoAOI.
		Select Case FlagTipoAOIAttiva
			Case 0
				GroupBox2.Text = "A.O.I. (Excl.)"
                MenuItem5.Checked = True
				MenuItem6.Checked = False
			Case 1
				GroupBox2.Text = "A.O.I. (Incl.)"
                MenuItem5.Checked = False
				MenuItem6.Checked = True
		End Select
		
		FlagTipoAOI = FlagTipoAOIAttiva
		
    End Sub

    Private Sub SetColorFlags()

        If ContaSelezioniColori > 0 Then
            Label16.Text = Trim(Str(ContaSelezioniColori))
            Button4.Visible = True
            Button12.Enabled = True
            Button14.Enabled = True
        Else
            Label16.Text = "0"
            Button4.Visible = False
            Button12.Enabled = False
            Button14.Enabled = False
        End If

    End Sub
	
	
	Public Sub AggiornaLabelColori()

	End Sub
	
	Public Sub AggiornaLabelFrameBianco()
		
		If FlagPresenzaDatiBilanciamentoBianco = True Then
			FrameBianco.Text = "White: On"
		Else
			FrameBianco.Text = "White: Off"
		End If
        System.Windows.Forms.Application.DoEvents()
		
	End Sub

    ''' <summary>
    ''' Returns True when the new rectangle shares at least one pixel with any stored local
    ''' rectangle. Both ranges are inclusive, so rectangles that only touch along an edge count as
    ''' overlapping. Each stored rectangle needs X1 &lt;= X2 and Y1 &lt;= Y2; otherwise its For
    ''' loops run zero times and it never reports overlap.
    ''' </summary>
    Public Function CheckRettangoliSovrappostiLocal(ByVal XMinNew As Integer, ByVal YMinNew As Integer, ByVal XMaxNew As Integer, ByVal YMaxNew As Integer) As Boolean

        'PER TUTTI I RETTANGOLI
        'PER TUTTI I PIXELS DEL RETTANGOLO ACQUISITO SE IL PIXELS STA FUORI RIPETI

        Dim WK As Integer
        Dim KX As Integer
        Dim KY As Integer
        Dim KKKFichiToutLocal As Integer
        Dim KKKFiFichiInPixelInsidePolygonLocal As Integer
        Dim LX1LOCAL As Integer
        Dim LX2LOCAL As Integer
        Dim LY1LOCAL As Integer
        Dim LY2LOCAL As Integer

        If NumeroRettangoliMisuratiLoc = 0 Then

            CheckRettangoliSovrappostiLocal = False
            Exit Function
        End If
        For WK = 1 To NumeroRettangoliMisuratiLoc

            LX1LOCAL = ArrayX1Loc(WK)
            LX2LOCAL = ArrayX2Loc(WK)
            LY1LOCAL = ArrayY1Loc(WK)
            LY2LOCAL = ArrayY2Loc(WK)

            'STO SCANSIONANDO TUTTI I PIXELS DEL RETTANGOLO LOCALE
            For KX = LX1LOCAL To LX2LOCAL
                For KY = LY1LOCAL To LY2LOCAL


                    'STO ANALIZZANDO QUESTO RETTANGOLO E SONO QUINDI
                    'QUI VERIFICO SE IL PIXELS DEL RETTANGOLO ACQUISITO STA FUORI PERIMETRO LOCALE SU TUTTI
                    For KKKFichiToutLocal = XMinNew To XMaxNew
                        For KKKFiFichiInPixelInsidePolygonLocal = YMinNew To YMaxNew
                            'STO ANALIZZANDO QUESTO PUNTO DEL RETTANGOLO DA ACQUISIRE E
                            'VERIFICO DURANTE SCANSIONE DI TUTTI I PIXEL DEL LOCALE SE HO
                            'COINCIDENZE
                            If KX = KKKFichiToutLocal And KY = KKKFiFichiInPixelInsidePolygonLocal Then
                                'CIOE TROVO CHE ESISTE UN PUNTO DI SOVRAPPOSIZIONE
                                CheckRettangoliSovrappostiLocal = True
                                Exit Function
                            End If

                        Next
                    Next

                Next
            Next


            'SCANSIONATI TUTTI I PIXEL DEL RETTANGOLO LOCALE


        Next
        CheckRettangoliSovrappostiLocal = False
    End Function

End Class
