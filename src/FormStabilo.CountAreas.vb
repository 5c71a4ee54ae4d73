' Counts positive pixels in the form's loaded image and paints a classified copy of it for
' display. The one routine first prepares shared form state in a fixed order: it loads the image
' data, builds and optionally inverts the AOI masks, applies white balance, resets the
' eliminated-pixel mask and lets the peripheral and rectangle filters refill it, then takes the
' pixel size from the active setting. It then branches on the analysis type and marks each scored
' pixel as positive, either with SetMyMASK or with a threshold on one image matrix. It paints a
' new bitmap and converts the positive pixel count into an area and a cell count. Results go into
' the global arrays indexed by channel and page and into the label, and the bitmap is passed to
' OperazioniFinaliStabilo.
Partial Public Class FormStabilo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TipoAnalisi selects the branch. 255 only repaints the original image. 0 and 8 classify
    ''' through a layer mask that can be cleaned before counting. 9 runs five variants in sequence.
    ''' 1 to 4 threshold a single matrix. 5, 6 and 7 do no pixel work and go straight to the final
    ''' label and button updates.
    ''' </summary>
    Private Sub ConteggiaAreeTrovate(ByVal TipoAnalisi As Byte)
        ' Any runtime error here, or one raised by a called routine that has no handler of its
        ' own, jumps to ErrorHandler, which ends the whole application rather than returning.
        On Error GoTo ErrorHandler
        Dim Contatore1 As Integer
        Dim Contatore2 As Integer
        Dim Contatore4 As Integer

        Dim RedPixel As Byte
        Dim GreenPixel As Byte
        Dim BluePixel As Byte

        Dim SfondoColor As Color
        Dim AreaPositivaColor As Color
        Dim WorkColor As Color

        Dim NumeroPixelPositivi As Integer = 0
        Dim NumeroPixelFoto As Integer = 0

        Dim AreaPositivaPixel As Double = 0
        Dim AreaTotalePunteggioMicron As Double
        Dim AreaTotalePunteggioPixel As Double = 0

        ' The cell count is Single while the areas are Double, so each assignment from the Double
        ' division narrows the value.
        Dim ContatoreCelluleTotali As Single


        ButtonsFormMessage = 0 '0 = Interrompi 1 = Continua
        ApriFormMessage(2) '2 = Analisi in corso
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Lets the message form and the wait cursor paint before the long pixel loops below hold
        ' the UI thread.
        Application.DoEvents()

        Dim Nx As Integer
        Dim Ny As Integer

        ' The analysis type is kept in form state before any of the helpers below run.
        TipoAnalisiInCorso = TipoAnalisi

        BitmapWidth = OriginalBitmap.Width
        BitmapHeight = OriginalBitmap.Height
        ' Bitmap is a reference type, so this shares the same image object rather than making a
        ' copy.
        BitmapSenzaSoglia = OriginalBitmap
        ' The branches below assign whole matrices to this variable, which rebinds it to that
        ' array. These starting dimensions only matter until the first such assignment.
        Dim MatriceSaveImage(LarghezzaImmaginePrincipale, AltezzaImmaginePrincipale) As Byte

        OttieniNomiFileContatoreAutomaticoStabilo()

        ' VB array bounds are inclusive upper limits, so a 640-pixel-wide image gives indices 0 to
        ' 640. The mask then has one more column and one more row than the image has pixels.
        ReDim ArrayMaskElaborazioneStabilo(BitmapWidth, BitmapHeight)

        LoadImageData(0)

        SetAOIFlags()

        FlagTipoAOIAttiva = GestioneTipoAOIAttiva(FlagTipoAOIAttiva)

        If ContaAOI > 0 Then
            ' A final AOI with zero points is dropped from the count before any AOI is processed,
            ' and the image data is saved with mode 0.
            If NumeroPuntiAOI(ContaAOI) = 0 Then
                'Ultimo Punto AOI non inserito
                ContaAOI = ContaAOI - 1
                SaveImageData(0)
            End If
            ' Checked again because the decrement above can bring the count to zero. The pixel
            ' loops below read ArrayMaskAOIGlobal in every branch, so when no AOI remains it must
            ' already hold at least bitmap-sized bounds from earlier state.
            If ContaAOI > 0 Then
                ' ReDim without Preserve gives a mask filled with zeros. Each AOI that has points
                ' is then completed and handed to AOIManager in index order, starting from 1.
                ReDim ArrayMaskAOIGlobal(BitmapWidth, BitmapHeight)
                For Contatore1 = 1 To ContaAOI  'Numero di AOI
                    If NumeroPuntiAOI(Contatore1) > 0 Then
                        CompletaPuntiAOI(Contatore1)
                        AOIManager(Contatore1)
                    End If
                Next Contatore1
            End If
        End If

        ' When the AOI type flag is 1, the mask is inverted cell by cell. A 0 becomes 1, any other
        ' value except 255 becomes 0, and 255 is left unchanged. For example 0→1, 1→0, 2→0,
        ' 255→255. The loops run to BitmapWidth and BitmapHeight inclusive, which stays in range
        ' because of the ReDim bounds.
        If FlagTipoAOIAttiva = 1 And ContaAOI > 0 Then
            For Contatore1 = 0 To BitmapWidth
                For Contatore2 = 0 To BitmapHeight
                    If ArrayMaskAOIGlobal(Contatore1, Contatore2) <> 255 Then
                        If ArrayMaskAOIGlobal(Contatore1, Contatore2) = 0 Then
                            ArrayMaskAOIGlobal(Contatore1, Contatore2) = 1
                        Else
                            ArrayMaskAOIGlobal(Contatore1, Contatore2) = 0
                        End If
                    End If
                Next Contatore2
            Next Contatore1
        End If

        LoadImageData(1)

        SetColorFlags()

        ' A value of -1 in the red component is the "not set" marker for the whole correction;
        ' green and blue are never checked. When the automatic correction is set, it is applied to
        ' the image.
        If CorrezioneBiancoRed <> -1 Then EseguiBilanciamentoBianco(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount, CorrezioneBiancoRed, CorrezioneBiancoGreen, CorrezioneBiancoBlue)
        ' Otherwise the manual values are used when the manual red is set. Copying the manual red
        ' into CorrezioneBiancoRed clears the -1 marker, so on a later call the first branch runs
        ' with this red and the stored CorrezioneBiancoGreen and CorrezioneBiancoBlue.
        If CorrezioneBiancoRed = -1 Then
            If RedBiancoManuale <> -1 Then
                EseguiBilanciamentoBianco(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount, RedBiancoManuale, GreenBiancoManuale, BlueBiancoManuale)
                CorrezioneBiancoRed = RedBiancoManuale
            End If
        End If

        AggiornaLabelFrameBianco()

        ' The eliminated-pixel mask is reset for every index before the filters below run. The
        ' pixel loops treat a value of 1 as an eliminated pixel.
        ReDim ArrayMaskPixelEliminati(BitmapWidth, BitmapHeight)
        For Contatore1 = 0 To BitmapWidth
            For Contatore2 = 0 To BitmapHeight
                ArrayMaskPixelEliminati(Contatore1, Contatore2) = 0
            Next Contatore2
        Next Contatore1

        ' Any value other than 1 or 2 skips the peripheral filter. The same flag also decides, in
        ' branch 8, which result arrays receive the counts.
        Select Case FlagGestioneBackgroundPeriferico
            Case 0
            Case 1
                FiltraZonePeriferiche(1) 'Crop
            Case 2
                FiltraZonePeriferiche(2) 'Esclusione
        End Select
        'FILTRO IL RETTANGOLO ED IL CROP IN ALTO ED IN BASSO

        FiltraRettangoloeCrop()

        ' PixelX and PixelY must be copied only after SettaPixelAttivo has run. They multiply
        ' every pixel count below into an area.
        SettaPixelAttivo()

        PixelX = PixelXAttivo
        PixelY = PixelYAttivo

        Select Case TipoAnalisi

            ' No counts are stored in this branch. For a display mode outside 0 to 2, WorkColor
            ' keeps the colour of the previous pixel.
            Case 255 'Mostra Immagine Originale
                Dim NewBitmap As Bitmap = New Bitmap(BitmapWidth, BitmapHeight)
                Dim g As Graphics = Graphics.FromImage(NewBitmap)

                MatriceSaveImage = MatriceOriginale
                AreaPositivaColor = ColoreAreeTrueColor

                For Nx = 0 To BitmapWidth - 1
                    For Ny = 0 To BitmapHeight - 1
                        Select Case FlagModalitàVisualizzazione
                            Case 0  'Normale 
                                WorkColor = Color.FromArgb(MatriceOriginaleRed(Nx, Ny), MatriceOriginaleGreen(Nx, Ny), MatriceOriginaleBlue(Nx, Ny))
                            Case 1 'Nero 
                                WorkColor = Color.Black
                            Case 2 'Giallo 
                                WorkColor = Color.Yellow
                        End Select
                        NewBitmap.SetPixel(Nx, Ny, WorkColor)
                    Next Ny
                Next Nx
                _Label2_1.Text = "0"
                g.Dispose()

                ' The finished bitmap is handed over here and is not disposed by this routine.
                OperazioniFinaliStabilo(0, NewBitmap)
                Application.DoEvents()

            ' Pixels are first coded into ArrayMaskElaborazioneStabilo and only then painted and
            ' counted. This lets CleanLayerMask rework the codes in between.
            Case 0 'Gestione Migliorata

                Dim NewBitmap As Bitmap = New Bitmap(BitmapWidth, BitmapHeight)
                Dim g As Graphics = Graphics.FromImage(NewBitmap)

                MatriceSaveImage = MatriceOriginale
                AreaPositivaColor = ColoreAreeMyMASK


                ' Called with the last valid pixel coordinates, width-1 and height-1, before any
                ' pixel is classified.
                StatisticaRGBPixelImmagine(3, BitmapWidth - 1, BitmapHeight - 1, 0, True)
                NumeroPixelFoto = 0

                For Nx = 0 To BitmapWidth - 1
                    For Ny = 0 To BitmapHeight - 1

                        ' Only pixels with both masks at 0 are scored. They add to the field size
                        ' NumeroPixelFoto and get code 1 when SetMyMASK returns 1, otherwise code
                        ' 0.
                        If ArrayMaskAOIGlobal(Nx, Ny) = 0 And ArrayMaskPixelEliminati(Nx, Ny) = 0 Then

                            NumeroPixelFoto += 1
                            RedPixel = MatriceOriginaleRed(Nx, Ny)
                            GreenPixel = MatriceOriginaleGreen(Nx, Ny)
                            BluePixel = MatriceOriginaleBlue(Nx, Ny)

                            If SetMyMASK(RedPixel, GreenPixel, BluePixel) = 1 Then
                                ArrayMaskElaborazioneStabilo(Nx, Ny) = 1
                            Else
                                ArrayMaskElaborazioneStabilo(Nx, Ny) = 0
                            End If
                        End If
                        ' The checks run in order and later ones override earlier ones. AOI=1
                        ' gives 2 whether or not the pixel is eliminated. Eliminated with AOI=0
                        ' gives 3. AOI=255 gives 255 whatever the eliminated flag. An AOI value
                        ' outside 0, 1 and 255 with no elimination matches no check, so the cell
                        ' keeps its previous value, which is 0 after the ReDim above.
                        If ArrayMaskAOIGlobal(Nx, Ny) = 1 And ArrayMaskPixelEliminati(Nx, Ny) = 0 Then
                            ArrayMaskElaborazioneStabilo(Nx, Ny) = 2
                        End If
                        If ArrayMaskPixelEliminati(Nx, Ny) = 1 And ArrayMaskAOIGlobal(Nx, Ny) = 0 Then
                            ArrayMaskElaborazioneStabilo(Nx, Ny) = 3
                        End If
                        If ArrayMaskAOIGlobal(Nx, Ny) = 1 And ArrayMaskPixelEliminati(Nx, Ny) = 1 Then
                            ArrayMaskElaborazioneStabilo(Nx, Ny) = 2
                        End If

                        If ArrayMaskAOIGlobal(Nx, Ny) = 255 Then
                            ArrayMaskElaborazioneStabilo(Nx, Ny) = 255
                        End If
                    Next Ny
                Next Nx

                ' Cleaning happens before positive pixels are counted, so the count reflects the
                ' cleaned mask. NumeroPixelFoto was counted before cleaning and does not change.
                If FlagLayerMaskCleaning > 0 Then CleanLayerMask(BitmapWidth, BitmapHeight, ArrayMaskElaborazioneStabilo)

                NumeroPixelPositivi = 0
                For Nx = 0 To BitmapWidth - 1
                    For Ny = 0 To BitmapHeight - 1
                        ' Code 0 is background, 1 positive, 2 AOI, 3 eliminated and 255 zeroed
                        ' AOI. Only code 1 adds to the positive count.
                        Select Case ArrayMaskElaborazioneStabilo(Nx, Ny)
                            Case 0
                                Select Case FlagModalitàVisualizzazione
                                    Case 0 'Normale 
                                        RedPixel = MatriceOriginaleRed(Nx, Ny)
                                        GreenPixel = MatriceOriginaleGreen(Nx, Ny)
                                        BluePixel = MatriceOriginaleBlue(Nx, Ny)
                                        SfondoColor = Color.FromArgb(RedPixel, GreenPixel, BluePixel)
                                    Case 1 'Nero 
                                        SfondoColor = Color.Black
                                    Case 2 ' Modalità Giallo
                                        SfondoColor = Color.Yellow
                                End Select
                                NewBitmap.SetPixel(Nx, Ny, SfondoColor)

                            Case 1
                                NumeroPixelPositivi += 1
                                ' In mode 1, positive pixels keep their original colour. In mode 2
                                ' they turn red while the background turns yellow. In mode 0 they
                                ' take the mask colour.
                                Select Case FlagModalitàVisualizzazione
                                    Case 0 'Normale 
                                        SfondoColor = ColoreAreeMyMASK
                                    Case 1  'Bianco e Nero
                                        RedPixel = MatriceOriginaleRed(Nx, Ny)
                                        GreenPixel = MatriceOriginaleGreen(Nx, Ny)
                                        BluePixel = MatriceOriginaleBlue(Nx, Ny)
                                        SfondoColor = Color.FromArgb(RedPixel, GreenPixel, BluePixel)
                                    Case 2  'Modalità Rosso
                                        SfondoColor = Color.Red
                                End Select
                                NewBitmap.SetPixel(Nx, Ny, SfondoColor)
                            Case 2
                                NewBitmap.SetPixel(Nx, Ny, ColoreAOI)
                            Case 3
                                NewBitmap.SetPixel(Nx, Ny, ColoreAreeSbiancate2)
                            Case 255
                                NewBitmap.SetPixel(Nx, Ny, ColoreAOIAzzerate2)
                        End Select
                    Next Ny
                Next Nx

                ' Both areas are pixel counts times the pixel size. For example, 1,000 positive
                ' pixels with PixelX = PixelY = 0.5 give 250. With AreaDefaultCelluleStabilo at
                ' 50, that makes a count of 5 cells.
                AreaPositivaPixel = NumeroPixelPositivi * PixelX * PixelY
                AreaTotalePunteggioPixel = NumeroPixelFoto * PixelX * PixelY
                ' The total area is divided by 1,000,000 before it goes into the array named for
                ' square millimetres.
                AreaTotalePunteggioMicron = AreaTotalePunteggioPixel / 1000000
                ContatoreCelluleTotali = AreaPositivaPixel / AreaDefaultCelluleStabilo
                Dim PixelXMicron As Single = ContatoreCelluleTotali / AreaTotalePunteggioMicron
                ' Str puts a leading space before positive numbers, and Trim removes it before the
                ' text is formatted for the label.
                _Label2_1.Text = ArrotondaADueCifre(Trim(Str(ContatoreCelluleTotali)))

                ' Branch 0 always writes its results to channel slot 0 of the active page.
                ContatoreGlobaleAreaCellulePositiveAutocount(0, NumeroPaginaAttiva) = AreaPositivaPixel
                ContatoreGlobaleCellulePositiveAutocount(0, NumeroPaginaAttiva) = ContatoreCelluleTotali
                AreaGlobaleMillimetriQuadratiAutocount(0, NumeroPaginaAttiva) = AreaTotalePunteggioMicron
                g.Dispose()


                OperazioniFinaliStabilo(0, NewBitmap)
                Application.DoEvents()

            ' The classification matches branch 0. Painting is optional here, and where the
            ' results are stored depends on the batch and peripheral flags.
            Case 8 'Gestione Ottimizzata

                Dim NewBitmap As Bitmap = New Bitmap(BitmapWidth, BitmapHeight)
                Dim g As Graphics = Graphics.FromImage(NewBitmap)


                MatriceSaveImage = MatriceOriginale
                AreaPositivaColor = ColoreAreeMyMASK

                StatisticaRGBPixelImmagine(3, BitmapWidth - 1, BitmapHeight - 1, 0, True)

                NumeroPixelFoto = 0

                For Nx = 0 To BitmapWidth - 1
                    For Ny = 0 To BitmapHeight - 1

                        If ArrayMaskAOIGlobal(Nx, Ny) = 0 And ArrayMaskPixelEliminati(Nx, Ny) = 0 Then

                            NumeroPixelFoto += 1
                            RedPixel = MatriceOriginaleRed(Nx, Ny)
                            GreenPixel = MatriceOriginaleGreen(Nx, Ny)
                            BluePixel = MatriceOriginaleBlue(Nx, Ny)

                            If SetMyMASK(RedPixel, GreenPixel, BluePixel) = 1 Then
                                ArrayMaskElaborazioneStabilo(Nx, Ny) = 1
                            Else
                                ArrayMaskElaborazioneStabilo(Nx, Ny) = 0
                            End If
                        End If
                        If ArrayMaskAOIGlobal(Nx, Ny) = 1 And ArrayMaskPixelEliminati(Nx, Ny) = 0 Then
                            ArrayMaskElaborazioneStabilo(Nx, Ny) = 2
                        End If
                        If ArrayMaskPixelEliminati(Nx, Ny) = 1 And ArrayMaskAOIGlobal(Nx, Ny) = 0 Then
                            ArrayMaskElaborazioneStabilo(Nx, Ny) = 3
                        End If
                        If ArrayMaskAOIGlobal(Nx, Ny) = 1 And ArrayMaskPixelEliminati(Nx, Ny) = 1 Then
                            ArrayMaskElaborazioneStabilo(Nx, Ny) = 2
                        End If

                        If ArrayMaskAOIGlobal(Nx, Ny) = 255 Then
                            ArrayMaskElaborazioneStabilo(Nx, Ny) = 255
                        End If
                    Next Ny
                Next Nx

                If FlagLayerMaskCleaning > 0 Then CleanLayerMask(BitmapWidth, BitmapHeight, ArrayMaskElaborazioneStabilo)

                ' With display off, the bitmap is still created but left unpainted, and only
                ' code-1 cells are counted. The count therefore matches the display path exactly.
                If FlagVisualizzazioneAutocount = True Then
                    NumeroPixelPositivi = 0
                    For Nx = 0 To BitmapWidth - 1
                        For Ny = 0 To BitmapHeight - 1
                            Select Case ArrayMaskElaborazioneStabilo(Nx, Ny)
                                Case 0
                                    Select Case FlagModalitàVisualizzazione
                                        Case 0 'Normale 
                                            RedPixel = MatriceOriginaleRed(Nx, Ny)
                                            GreenPixel = MatriceOriginaleGreen(Nx, Ny)
                                            BluePixel = MatriceOriginaleBlue(Nx, Ny)
                                            SfondoColor = Color.FromArgb(RedPixel, GreenPixel, BluePixel)
                                        Case 1 'Nero 
                                            SfondoColor = Color.Black
                                        Case 2 ' Modalità Giallo
                                            SfondoColor = Color.Yellow
                                    End Select
                                    NewBitmap.SetPixel(Nx, Ny, SfondoColor)

                                Case 1
                                    NumeroPixelPositivi += 1
                                    Select Case FlagModalitàVisualizzazione
                                        Case 0 'Normale 
                                            SfondoColor = ColoreAreeMyMASK
                                        Case 1  'Bianco e Nero
                                            RedPixel = MatriceOriginaleRed(Nx, Ny)
                                            GreenPixel = MatriceOriginaleGreen(Nx, Ny)
                                            BluePixel = MatriceOriginaleBlue(Nx, Ny)
                                            SfondoColor = Color.FromArgb(RedPixel, GreenPixel, BluePixel)
                                        Case 2  'Modalità Rosso
                                            SfondoColor = Color.Red
                                    End Select
                                    NewBitmap.SetPixel(Nx, Ny, SfondoColor)
                                Case 2
                                    NewBitmap.SetPixel(Nx, Ny, ColoreAOI)
                                Case 3
                                    NewBitmap.SetPixel(Nx, Ny, ColoreAreeSbiancate2)
                                Case 255
                                    NewBitmap.SetPixel(Nx, Ny, ColoreAOIAzzerate2)
                            End Select
                        Next Ny
                    Next Nx
                Else
                    NumeroPixelPositivi = 0
                    For Nx = 0 To BitmapWidth - 1
                        For Ny = 0 To BitmapHeight - 1
                            If ArrayMaskElaborazioneStabilo(Nx, Ny) = 1 Then NumeroPixelPositivi += 1
                        Next Ny
                    Next Nx
                End If

                AreaPositivaPixel = NumeroPixelPositivi * PixelX * PixelY
                ContatoreCelluleTotali = AreaPositivaPixel / AreaDefaultCelluleStabilo

                AreaTotalePunteggioPixel = NumeroPixelFoto * PixelX * PixelY

                ' Only peripheral modes 0 and 1 are handled below. With mode 2 the counts are
                ' computed and shown on the label, but no global array is written.
                If FlagElaborazioneBatch = False And FlagGestioneBackgroundPeriferico = 0 Then 'Esco come immagine originale
                    ContatoreGlobaleAreaCellulePositiveAutocount(0, NumeroPaginaAttiva) = AreaPositivaPixel
                    ContatoreGlobaleCellulePositiveAutocount(0, NumeroPaginaAttiva) = ContatoreCelluleTotali
                    AreaGlobaleMillimetriQuadratiAutocount(0, NumeroPaginaAttiva) = AreaTotalePunteggioPixel / 1000000
                End If

                If FlagElaborazioneBatch = False And FlagGestioneBackgroundPeriferico = 1 Then 'Esco come cellule non all'interno della lama
                    ContatoreGlobaleAreaCellulePositiveAutocount(0, NumeroPaginaAttiva) = AreaPositivaPixel
                    ContatoreGlobaleCellulePositiveAutocount(0, NumeroPaginaAttiva) = ContatoreCelluleTotali
                    AreaGlobaleMillimetriQuadratiAutocount(0, NumeroPaginaAttiva) = AreaTotalePunteggioPixel / 1000000
                End If

                ' Batch mode with peripheral mode 0 writes the same three arrays as the non-batch
                ' cases.
                If FlagElaborazioneBatch = True And FlagGestioneBackgroundPeriferico = 0 Then 'Esco come immagine originale e in batch
                    ContatoreGlobaleAreaCellulePositiveAutocount(0, NumeroPaginaAttiva) = AreaPositivaPixel
                    ContatoreGlobaleCellulePositiveAutocount(0, NumeroPaginaAttiva) = ContatoreCelluleTotali
                    AreaGlobaleMillimetriQuadratiAutocount(0, NumeroPaginaAttiva) = AreaTotalePunteggioPixel / 1000000
                End If

                ' Batch mode with peripheral mode 1 writes the positive area to the normal area
                ' array. The cell count and total area go only into the peripheral-exclusion
                ' arrays, so the normal count and mm² slots for this page keep their earlier
                ' values.
                If FlagElaborazioneBatch = True And FlagGestioneBackgroundPeriferico = 1 Then 'Escono come cellule non all'interno della lama e in Batch
                    ContatoreGlobaleAreaCellulePositiveAutocount(0, NumeroPaginaAttiva) = AreaPositivaPixel
                    ContatoreAreaAutoEsclusionePerifericaGlobal(0, NumeroPaginaAttiva) = AreaPositivaPixel
                    ContatoreAutoEsclusionePerifericaGlobal(0, NumeroPaginaAttiva) = ContatoreCelluleTotali
                    AreaAutoTotEsclusionePerifericaGlobal(0, NumeroPaginaAttiva) = AreaTotalePunteggioPixel / 1000000
                End If

                _Label2_1.Text = ArrotondaADueCifre(Trim(Str(ContatoreCelluleTotali)))
                g.Dispose()

                ' The bitmap is passed on only when it was painted.
                If FlagVisualizzazioneAutocount = True Then
                    OperazioniFinaliStabilo(0, NewBitmap)
                    Application.DoEvents()
                End If
            ' Five variants run one after another on the same masks. Slot 0 uses SetMyMASK, and
            ' slots 1 to 4 threshold the combined, red, green and blue matrices. Each result is
            ' stored in the slot of the same index and shown before the next variant starts.
            Case 9

                For Contatore4 = 0 To 4

                    Dim NewBitmap As Bitmap = New Bitmap(BitmapWidth, BitmapHeight)
                    Dim g As Graphics = Graphics.FromImage(NewBitmap)
                    Select Case Contatore4
                        Case 0
                            MatriceSaveImage = MatriceOriginale
                            AreaPositivaColor = ColoreAreeMyMASK
                        Case 1
                            MatriceSaveImage = MatriceOriginale
                            AreaPositivaColor = ColoreAreeTrueColor
                        Case 2
                            MatriceSaveImage = MatriceOriginaleRed
                            AreaPositivaColor = ColoreAreeRosso
                        Case 3
                            MatriceSaveImage = MatriceOriginaleGreen
                            AreaPositivaColor = ColoreAreeVerde
                        Case 4
                            MatriceSaveImage = MatriceOriginaleBlue
                            AreaPositivaColor = ColoreAreeBlu
                    End Select
                    NumeroPixelFoto = 0
                    NumeroPixelPositivi = 0

                    ' Called again on every pass, with the same arguments as in the single-variant
                    ' branches.
                    StatisticaRGBPixelImmagine(3, BitmapWidth - 1, BitmapHeight - 1, 0, True)

                    For Nx = 0 To BitmapWidth - 1
                        For Ny = 0 To BitmapHeight - 1

                            ' This branch paints directly and never uses
                            ' ArrayMaskElaborazioneStabilo or CleanLayerMask, so its counts can
                            ' differ from branch 0 on the same image.
                            If ArrayMaskAOIGlobal(Nx, Ny) = 0 And ArrayMaskPixelEliminati(Nx, Ny) = 0 Then

                                NumeroPixelFoto += 1
                                RedPixel = MatriceOriginaleRed(Nx, Ny)
                                GreenPixel = MatriceOriginaleGreen(Nx, Ny)
                                BluePixel = MatriceOriginaleBlue(Nx, Ny)

                                If Contatore4 = 0 Then
                                    If SetMyMASK(RedPixel, GreenPixel, BluePixel) = 1 Then
                                        NumeroPixelPositivi += 1
                                        NewBitmap.SetPixel(Nx, Ny, AreaPositivaColor)
                                    Else
                                        WorkColor = Color.FromArgb(RedPixel, GreenPixel, BluePixel)
                                        NewBitmap.SetPixel(Nx, Ny, WorkColor)
                                    End If
                                Else
                                    ' A value at or below the threshold counts as positive. With
                                    ' SogliaAttiva = 120, a value of 120 is positive and 121 is
                                    ' background.
                                    If MatriceSaveImage(Nx, Ny) <= SogliaAttiva Then
                                        NumeroPixelPositivi += 1
                                        NewBitmap.SetPixel(Nx, Ny, AreaPositivaColor)
                                    Else
                                        WorkColor = Color.FromArgb(RedPixel, GreenPixel, BluePixel)
                                        NewBitmap.SetPixel(Nx, Ny, WorkColor)
                                    End If
                                End If
                            Else
                                ' Here an eliminated pixel takes the eliminated colour even when
                                ' its AOI value is 1. Branch 0 paints that same pixel with the AOI
                                ' colour.
                                If ArrayMaskPixelEliminati(Nx, Ny) = 1 Then
                                    NewBitmap.SetPixel(Nx, Ny, ColoreAreeSbiancate2)

                                Else
                                    If ArrayMaskAOIGlobal(Nx, Ny) = 255 Then
                                        NewBitmap.SetPixel(Nx, Ny, ColoreAOIAzzerate2)
                                    Else
                                        NewBitmap.SetPixel(Nx, Ny, ColoreAOI)
                                    End If
                                End If
                            End If

                        Next Ny
                    Next Nx

                    AreaPositivaPixel = NumeroPixelPositivi * PixelX * PixelY
                    ContatoreCelluleTotali = AreaPositivaPixel / AreaDefaultCelluleStabilo
                    AreaTotalePunteggioPixel = NumeroPixelFoto * PixelX * PixelY

                    ContatoreGlobaleAreaCellulePositiveAutocount(Contatore4, NumeroPaginaAttiva) = AreaPositivaPixel
                    ContatoreGlobaleCellulePositiveAutocount(Contatore4, NumeroPaginaAttiva) = ContatoreCelluleTotali
                    AreaGlobaleMillimetriQuadratiAutocount(Contatore4, NumeroPaginaAttiva) = AreaTotalePunteggioPixel / 1000000
                    Application.DoEvents()

                    _Label2_1.Text = ArrotondaADueCifre(Trim(Str(ContatoreCelluleTotali)))

                    OperazioniFinaliStabilo(0, NewBitmap)
                    Application.DoEvents()

                    g.Dispose()
                    ' Sleeping on the UI thread pauses for Millisecondi between the five displayed
                    ' results. The form does not respond during the pause.
                    System.Threading.Thread.Sleep(Millisecondi)
                Next Contatore4

            ' The analysis type becomes the channel index, so matrix, colour and result slot all
            ' follow the value 1 to 4.
            Case 1, 2, 3, 4
                Dim NewBitmap As Bitmap = New Bitmap(BitmapWidth, BitmapHeight)
                Dim g As Graphics = Graphics.FromImage(NewBitmap)
                Contatore1 = TipoAnalisi
                Select Case Contatore1
                    Case 1
                        MatriceSaveImage = MatriceOriginale
                        AreaPositivaColor = ColoreAreeTrueColor
                    Case 2
                        MatriceSaveImage = MatriceOriginaleRed
                        AreaPositivaColor = ColoreAreeRosso
                    Case 3
                        MatriceSaveImage = MatriceOriginaleGreen
                        AreaPositivaColor = ColoreAreeVerde
                    Case 4
                        MatriceSaveImage = MatriceOriginaleBlue
                        AreaPositivaColor = ColoreAreeBlu
                End Select

                ' Mode 1 paints scored background pixels black and positive pixels in their
                ' original colour. Mode 2 paints background yellow and positives RossoScuro. Mode
                ' 0 keeps the original background and uses the channel colour for positives.
                Select Case FlagModalitàVisualizzazione
                    Case 0 'Normale 
                    Case 1  'Bianco e Nero
                        SfondoColor = Color.Black
                    Case 2  'Modalità Rosso
                        SfondoColor = Color.Yellow
                        AreaPositivaColor = RossoScuro
                End Select
                NumeroPixelFoto = 0
                NumeroPixelPositivi = 0

                For Nx = 0 To BitmapWidth - 1
                    For Ny = 0 To BitmapHeight - 1

                        If ArrayMaskAOIGlobal(Nx, Ny) = 0 And ArrayMaskPixelEliminati(Nx, Ny) = 0 Then

                            NumeroPixelFoto += 1
                            RedPixel = MatriceOriginaleRed(Nx, Ny)
                            GreenPixel = MatriceOriginaleGreen(Nx, Ny)
                            BluePixel = MatriceOriginaleBlue(Nx, Ny)

                            If Contatore1 = 0 Then

                                If SetMyMASK(RedPixel, GreenPixel, BluePixel) = 1 Then
                                    NumeroPixelPositivi += 1

                                    Select Case FlagModalitàVisualizzazione
                                        Case 0 'Normale 
                                            NewBitmap.SetPixel(Nx, Ny, AreaPositivaColor)
                                        Case 1  'Bianco e Nero
                                            AreaPositivaColor = Color.FromArgb(RedPixel, GreenPixel, BluePixel)
                                            NewBitmap.SetPixel(Nx, Ny, AreaPositivaColor)
                                        Case 2  'Modalità Rosso
                                            NewBitmap.SetPixel(Nx, Ny, AreaPositivaColor)
                                    End Select
                                Else
                                    Select Case FlagModalitàVisualizzazione
                                        Case 0
                                            SfondoColor = Color.FromArgb(RedPixel, GreenPixel, BluePixel)
                                            NewBitmap.SetPixel(Nx, Ny, SfondoColor)
                                        Case 1
                                            NewBitmap.SetPixel(Nx, Ny, SfondoColor)
                                        Case 2
                                            NewBitmap.SetPixel(Nx, Ny, SfondoColor)
                                    End Select
                                End If
                            Else
                                ' Every scored pixel is tested against the active threshold on the
                                ' matrix chosen above. The comparison and its boundary are the
                                ' same as in branch 9.
                                If MatriceSaveImage(Nx, Ny) <= SogliaAttiva Then
                                    NumeroPixelPositivi += 1

                                    Select Case FlagModalitàVisualizzazione
                                        Case 0 'Normale 
                                            NewBitmap.SetPixel(Nx, Ny, AreaPositivaColor)
                                        Case 1  'Bianco e Nero
                                            AreaPositivaColor = Color.FromArgb(RedPixel, GreenPixel, BluePixel)
                                            NewBitmap.SetPixel(Nx, Ny, AreaPositivaColor)
                                        Case 2  'Modalità Rosso
                                            NewBitmap.SetPixel(Nx, Ny, AreaPositivaColor)
                                    End Select
                                Else
                                    Select Case FlagModalitàVisualizzazione
                                        Case 0
                                            SfondoColor = Color.FromArgb(RedPixel, GreenPixel, BluePixel)
                                            NewBitmap.SetPixel(Nx, Ny, SfondoColor)
                                        Case 1
                                            NewBitmap.SetPixel(Nx, Ny, SfondoColor)
                                        Case 2
                                            NewBitmap.SetPixel(Nx, Ny, SfondoColor)
                                    End Select
                                End If
                            End If
                        Else
                            ' Unscored pixels are painted in priority order: eliminated first,
                            ' then zeroed AOI (255), then ordinary AOI.
                            If ArrayMaskPixelEliminati(Nx, Ny) = 1 Then
                                NewBitmap.SetPixel(Nx, Ny, ColoreAreeSbiancate2)
                            Else
                                If ArrayMaskAOIGlobal(Nx, Ny) = 255 Then
                                    NewBitmap.SetPixel(Nx, Ny, ColoreAOIAzzerate2)
                                Else
                                    NewBitmap.SetPixel(Nx, Ny, ColoreAOI)
                                End If
                            End If
                        End If

                    Next Ny
                Next Nx

                AreaPositivaPixel = NumeroPixelPositivi * PixelX * PixelY
                ContatoreCelluleTotali = AreaPositivaPixel / AreaDefaultCelluleStabilo
                AreaTotalePunteggioPixel = NumeroPixelFoto * PixelX * PixelY

                ' The results go to the slot for channel 1 to 4 on the active page, beside the
                ' slot-0 results that branches 0, 8 and 9 write.
                ContatoreGlobaleAreaCellulePositiveAutocount(Contatore1, NumeroPaginaAttiva) = AreaPositivaPixel
                ContatoreGlobaleCellulePositiveAutocount(Contatore1, NumeroPaginaAttiva) = ContatoreCelluleTotali
                AreaGlobaleMillimetriQuadratiAutocount(Contatore1, NumeroPaginaAttiva) = AreaTotalePunteggioPixel / 1000000
                g.Dispose()
                _Label2_1.Text = ArrotondaADueCifre(Trim(Str(ContatoreCelluleTotali)))

                OperazioniFinaliStabilo(0, NewBitmap)
                Application.DoEvents()

            ' These three analysis types do no work in this routine and go on to the final
            ' updates.
            Case 5 'Area Positiva (mm2 o n° cellule)
            Case 6 'Area Totale (mm2 o n° cellule)
            Case 7 'Percentuale (rapporto cellule / campo)
        End Select

        ' These buttons are only ever enabled or shown here, never disabled or hidden, so with no
        ' colour selections they keep their previous state.
        AggiornaLabelColori()
        If ContaSelezioniColori > 0 Then
            Button12.Enabled = True
            Button4.Visible = True
            Button14.Enabled = True
        End If

        ' The cursor and the message form are restored only on this normal path. ErrorHandler
        ' repeats the same steps before ending the application.
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ChiudiFormMessage()
        Application.DoEvents()
        Exit Sub

ErrorHandler:
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ChiudiFormMessage()
        Application.DoEvents()
        ' The error text is converted to upper case and tagged with a fixed routine name. After
        ' the message is shown, the following End stops the whole process.
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Stabilo_GeneralCounter)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End 'esce... ripristinando il cursore


    End Sub
End Class
