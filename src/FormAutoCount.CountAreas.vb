' Runs one counting pass of positive pixels on the current image in FormAutoCount and reports
' positive-cell count, area and density. ConteggiaAreeTrovate first prepares shared Automorf1
' state: the AOI mask, the eliminated-pixel mask, white balance, peripheral and rectangle
' filtering, and pixel size. It then codes each pixel in ArrayMaskElaborazioneAutoCount, paints a
' result bitmap from those codes and stores the totals in Automorf1's per-page arrays. In
' automatic analysis, a density outside the cut-off range makes it save basic lightness and
' RGB-sum values and jump back to Passaggio for one more pass. Results go to the labels, an
' optional administrator log and MemorizzaImageData, and every runtime error ends in a message
' followed by End.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Management


Partial Public Class FormAutoCount
	Inherits System.Windows.Forms.Form
	
	
	
	''' <summary>
	''' TipoAnalisi picks the pass. 255 only repaints the image, 0 codes pixels and counts them tile
	''' by tile, and 8 codes pixels and counts them over the whole image. Any other value paints
	''' nothing and goes straight to the shared evaluation after End Select. The value is also
	''' copied into Automorf1.TipoAnalisiInCorso for the methods called below.
	''' </summary>
	Private Sub ConteggiaAreeTrovate(ByVal TipoAnalisi As Byte)
		Dim ColoreTemporaneoTest As System.Drawing.Color
		Dim ColoreTemporaneo As System.Drawing.Color
		Dim ColoreTemporaneo2 As System.Drawing.Color
		Dim CellularDensity As Single
		Dim Stringa, Stringa3, Stringa4 As String
		Dim i, j, x, y, ContaAreeTrovate As Integer
		Dim PercentRossoIniziale As Single
		Dim NumeroCellulePositivePerTile As Single
		Dim AreaPositivi As Double
		Dim AreaTotalePerTile As Double
		Dim q, t As Integer
		Dim RedTemp, GreenTemp, BlueTemp As Byte
		Dim AreaAnalisiPerTile As Double
		' TestoSuccessivo marks the second pass. Once it is set before GoTo Passaggio, the
		' composite elaboration is skipped and the evaluation leaves through uscita instead of
		' retrying, so at most two passes run.
		Dim TestoSuccessivo As Boolean
		' From here on, every runtime error jumps to ErrorHandlerTASTOMarker, and all of that
		' handler's branches end the program.
		On Error GoTo ErrorHandlerTASTOMarker
		'aggiornato 18-11-17
		
		TestoSuccessivo = False
		
		NumeroLinfocitiMisuratiLast = 0
		
		ContaAreeTrovate = 0
		' ContaPixelPositivi is not a local of this method, so its value outlives the call; it is
		' zeroed here and again at Passaggio.
		ContaPixelPositivi = 0
		NumeroCellulePositivePerTile = 0
		AreaPositivi = 0
		AreaTotalePerTile = 0
		
		' These buttons stay disabled for the whole analysis and are turned back on only by the
		' normal exit after uscita.
		CommandBack.Enabled = False
		CommandFordward.Enabled = False
		Command4.Enabled = False
		Command6.Enabled = False
		
		Dim ContatoreCelluleTile As Integer
		ContatoreCelluleTile = 0
		
		' Sizes the positive-pixel store that CaricaIstogrammaPixelPositivi fills below with a
		' running index that starts at 1.
		Automorf1.RidimensionaArrayPixelPositivi(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
		
		' Test images always take the speed-0 branch of the first-pass setup below.
		If Automorf1.FlagTestImageFile Then
			Automorf1.FlagAutomaticAnalysisSpeed = 0
		End If
		
		OttieniNomiFileContatoreAutomaticoAutocount()
		
		' Both masks are recreated empty here; ArrayMaskAOIGlobal is rebuilt again after Passaggio
		' when AOIs exist.
		ReDim Automorf1.ArrayMaskAOIGlobal(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
		ReDim Automorf1.ArrayMaskPixelEliminati(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
		Automorf1.LoadImageData(1)
		
		' Only automatic analysis runs this setup, and only once, because the flag is cleared at
		' once. Speed 0 resets the color masks, restores the original matrices, runs AutoBianco
		' and sets CutOffRGBSum to RGBSumBasic, saving image data before and after. Speed 1 runs
		' RicercaAutomaticaParametriAutoCount instead.
		If Automorf1.FlagAnalysisType = 0 Then
			If Automorf1.FlagSiTrattaDelPrimoPassaggio Then
				Automorf1.FlagSiTrattaDelPrimoPassaggio = False
				Select Case Automorf1.FlagAutomaticAnalysisSpeed
					Case Is = 0
						ResetColorMASKs()
						Automorf1.SaveImageData(1)
						AzzeraVariabiliBianco()
						Automorf1.RecuperaDallaMemoriaMatriciOriginali(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
						AutoBianco()
						Automorf1.CutOffRGBSum = Automorf1.RGBSumBasic
						Automorf1.SaveImageData(1)
					Case Is = 1
						ResetColorMASKs()
						Automorf1.SaveImageData(1)
						Dim TestRicerca As Boolean
						TestRicerca = RicercaAutomaticaParametriAutoCount(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount)
				End Select
			Else
				
			End If
		End If
		
' Re-entry point for the retry pass. The counters are zeroed again because GoTo Passaggio arrives
' still holding the values of the first pass.
Passaggio: 
		'riprende dopo il ricalcolo dei parametri se necessario
		ContaAreeTrovate = 0
		ContaPixelPositivi = 0
		
		NumeroCellulePositivePerTile = 0
		AreaPositivi = 0
		AreaTotalePerTile = 0
		
		' ApriFormMessage(2) with ButtonsFormMessage 0 shows the wait message. DoEvents lets that
		' message and the wait cursor paint before the long pixel loops hold the UI thread.
		Automorf1.ButtonsFormMessage = 0
		Automorf1.ApriFormMessage(2)
		Cursor.Current = Cursors.WaitCursor
		System.Windows.Forms.Application.DoEvents()
		
		Automorf1.TipoAnalisiInCorso = TipoAnalisi
		
		Automorf1.BitmapWidth = Automorf1.OriginalBitmap.Width
		Automorf1.BitmapHeight = Automorf1.OriginalBitmap.Height
		
		' Bitmap is a reference type, so BitmapSenzaSoglia and OriginalBitmap now name the same
		' object.
		Automorf1.BitmapSenzaSoglia = Automorf1.OriginalBitmap
		
		'NON CANCELLARE : SERVE AD EVITARE DI SPOSTARSI CON IL FOTOGRAMMA DI LAVORO DEL PUNTATORE.
		Dim MatricePerVerifica(Automorf1.LarghezzaImmaginePrincipale, Automorf1.AltezzaImmaginePrincipale) As Byte
		OttieniNomiFileContatoreAutomaticoAutocount()
		'fine inserimento
		
		ReDim Automorf1.ArrayMaskElaborazioneAutoCount(Automorf1.BitmapWidth, Automorf1.BitmapHeight)
		
		' ArrayMaskElaborazioneAutoCount has just been resized with upper bounds BitmapWidth and
		' BitmapHeight. It therefore has one spare column and one spare row beyond the pixel
		' loops, which stop at Width-1 and Height-1.
		Automorf1.LoadImageData(0)
		SetAOIFlags()
		' GestioneTipoAOIAttiva returns the AOI type that stays in force; the value 1 triggers the
		' inversion below.
		Automorf1.FlagTipoAOIAttiva = Automorf1.GestioneTipoAOIAttiva(Automorf1.FlagTipoAOIAttiva)
		
		' A trailing AOI with no points is dropped and the shortened count is saved. The global
		' mask is then recreated empty, and each AOI that has points is completed and drawn into
		' it by AOIManager.
		If Automorf1.ContaAOI > 0 Then
			If Automorf1.NumeroPuntiAOI(Automorf1.ContaAOI) = 0 Then
				Automorf1.ContaAOI = Automorf1.ContaAOI - 1
				Automorf1.SaveImageData(0)
			End If
			
			If Automorf1.ContaAOI > 0 Then
				ReDim Automorf1.ArrayMaskAOIGlobal(Automorf1.BitmapWidth, Automorf1.BitmapHeight)
				For j = 1 To Automorf1.ContaAOI
					If Automorf1.NumeroPuntiAOI(j) > 0 Then
						Automorf1.CompletaPuntiAOI(j)
						Automorf1.AOIManager(j)
					End If
				Next 
			End If
		End If
		
		' With AOI type 1 the mask is inverted. 0 becomes 1, any other value except 255 becomes 0,
		' and 255 is left alone, so the former 0 pixels get code 2 in the coding below. These
		' loops run to BitmapWidth and BitmapHeight inclusive, matching the ReDim.
		If Automorf1.FlagTipoAOIAttiva = 1 And Automorf1.ContaAOI > 0 Then
			'inverte la Global mask
			For i = 0 To Automorf1.BitmapWidth
				For j = 0 To Automorf1.BitmapHeight
					If Automorf1.ArrayMaskAOIGlobal(i, j) = 255 Then
						
					ElseIf Automorf1.ArrayMaskAOIGlobal(i, j) = 0 Then 
						Automorf1.ArrayMaskAOIGlobal(i, j) = 1
					Else
						Automorf1.ArrayMaskAOIGlobal(i, j) = 0
					End If
				Next 
			Next 
		End If
		
		Automorf1.LoadImageData(1)
		SetColorFlags()
		
		' -1 in CorrezioneBiancoRed means no stored white correction. A stored correction is
		' applied directly. Otherwise automatic analysis recalculates it with AutoBianco. Manual
		' analysis applies the manual RGB values when they are set and copies them into the
		' Correzione fields, so a later pass takes the stored branch.
		If Automorf1.CorrezioneBiancoRed <> -1 Then
			Automorf1.EseguiBilanciamentoBianco(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount, Automorf1.CorrezioneBiancoRed, Automorf1.CorrezioneBiancoGreen, Automorf1.CorrezioneBiancoBlue)
		End If
		
		If Automorf1.CorrezioneBiancoRed = -1 Then
			Select Case Automorf1.FlagAnalysisType
				
				Case Is = 0
					Automorf1.FlagPresenzaDatiBilanciamentoBianco = False
					AutoBianco()
				Case Is = 1
					If Automorf1.RedBiancoManuale <> -1 Then
						Automorf1.EseguiBilanciamentoBianco(Automorf1.LarghezzaImmagineFormAutoCount, Automorf1.AltezzaImmagineFormAutoCount, Automorf1.RedBiancoManuale, Automorf1.GreenBiancoManuale, Automorf1.BlueBiancoManuale)
						Automorf1.CorrezioneBiancoRed = Automorf1.RedBiancoManuale
						Automorf1.CorrezioneBiancoGreen = Automorf1.GreenBiancoManuale
						Automorf1.CorrezioneBiancoBlue = Automorf1.BlueBiancoManuale
					Else
						
					End If
			End Select
		End If
		
		AggiornaLabelFrameBianco()
		
		' Mode 0 and any value other than 1 or 2 leave the image alone; modes 1 and 2 are passed
		' to FiltraZonePeriferiche. In case 8 the same flag also decides which result arrays
		' receive the totals.
		Select Case Automorf1.FlagGestioneBackgroundPeriferico
			Case Is = 0
				
			Case Is = 1
				Automorf1.FiltraZonePeriferiche(1)
			Case Is = 2
				Automorf1.FiltraZonePeriferiche(2)
				
		End Select
		
		Automorf1.FiltraRettangoloeCrop()
		
		' PixelX and PixelY take the active pixel size; every area below is a pixel count times
		' PixelX times PixelY.
		Automorf1.SettaPixelAttivo()
		'all'inizio
		Automorf1.PixelX = Automorf1.PixelXAttivo
		Automorf1.PixelY = Automorf1.PixelYAttivo
		
		Select Case TipoAnalisi
			' Display only: no pixel is coded or counted. The bitmap shows the original colors,
			' black or yellow according to FlagModalitàVisualizzazione, the count and density
			' labels are zeroed, and Label2 shows the default cell area.
			Case 255
				FlagToggleShowMask = False
				Dim ImmagineDaTrasformare As New System.Drawing.Bitmap(Automorf1.BitmapWidth, Automorf1.BitmapHeight)
				MatricePerVerifica = Automorf1.MatriceOriginale
				ColoreTemporaneo = Automorf1.ColoreAreeTrueColor
				For x = 0 To Automorf1.BitmapWidth - 1
					For y = 0 To Automorf1.BitmapHeight - 1
						Select Case FlagModalitàVisualizzazione
							Case Is = 0
								' RGB packs the three channel bytes into an OLE color, which
								' FromOle turns back into a Color.
								ColoreTemporaneo2 = System.Drawing.ColorTranslator.FromOle(RGB(Automorf1.MatriceOriginaleRed(x, y), Automorf1.MatriceOriginaleGreen(x, y), Automorf1.MatriceOriginaleBlue(x, y)))
							Case Is = 1
								ColoreTemporaneo2 = System.Drawing.Color.Black
							Case Is = 2
								ColoreTemporaneo2 = System.Drawing.Color.Yellow
						End Select
						ImmagineDaTrasformare.SetPixel(x, y, ColoreTemporaneo2)
					Next 
				Next 
				
				_Label2_1.Text = "0"
				Label5.Text = "0.00"
				Label2.Text = Automorf1.ArrotondaADueCifre(Trim(Str(Automorf1.AreaDefaultCelluleAutocount))) & " " & Automorf1.MicronChar & Automorf1.PotenzaChar
				
				OperazioniFinaliAutocount(0, ImmagineDaTrasformare)
				System.Windows.Forms.Application.DoEvents()
			' FlagToggleShowMask is set only in this case.
			Case Is = 0 'pixelnegativi automatici - MASK 1
				FlagToggleShowMask = True
				Dim ImmagineDaTrasformare As New System.Drawing.Bitmap(Automorf1.BitmapWidth, Automorf1.BitmapHeight)
				MatricePerVerifica = Automorf1.MatriceOriginale
				ColoreTemporaneo = Automorf1.ColoreAreeMyMASK
				Automorf1.StatisticaRGBPixelImmagine(1, Automorf1.BitmapWidth, Automorf1.BitmapHeight, 0, True)
				
				' Codes per pixel. 1 means SetMyMASK accepted a pixel whose AOI value is 0 and
				' that is not eliminated, and 0 means it rejected such a pixel. 2 means the AOI
				' value is 1, eliminated or not, and 3 means eliminated outside the AOI. 255 is
				' set whenever the AOI value is 255, and it wins because it is tested last. Any
				' other combination stays 0. ContaAreeTrovate counts only the pixels that reached
				' SetMyMASK.
				ContaAreeTrovate = 0
				For x = 0 To Automorf1.BitmapWidth - 1
					For y = 0 To Automorf1.BitmapHeight - 1
						Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 0
						If Automorf1.ArrayMaskAOIGlobal(x, y) = 0 And Automorf1.ArrayMaskPixelEliminati(x, y) = 0 Then
							ContaAreeTrovate = ContaAreeTrovate + 1
							RedTemp = Automorf1.MatriceOriginaleRed(x, y)
							GreenTemp = Automorf1.MatriceOriginaleGreen(x, y)
							BlueTemp = Automorf1.MatriceOriginaleBlue(x, y)
							If Automorf1.SetMyMASK(RedTemp, GreenTemp, BlueTemp) = 1 Then
								Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 1
							Else
								Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 0
							End If
						End If
						If Automorf1.ArrayMaskAOIGlobal(x, y) = 1 And Automorf1.ArrayMaskPixelEliminati(x, y) = 0 Then
							Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 2
						End If
						If Automorf1.ArrayMaskPixelEliminati(x, y) = 1 And Automorf1.ArrayMaskAOIGlobal(x, y) = 0 Then
							Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 3
						End If
						If Automorf1.ArrayMaskAOIGlobal(x, y) = 1 And Automorf1.ArrayMaskPixelEliminati(x, y) = 1 Then
							Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 2
						End If
						If Automorf1.ArrayMaskAOIGlobal(x, y) = 255 Then
							Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 255
						End If
					Next 
				Next 
				
				' First automatic pass only. NuovaElaborazioneComposita rewrites the mask using
				' ContaSelezioniColori taken from MemoManualContaSelezioniColori, and its return
				' value replaces ContaAreeTrovate; the tile sums below overwrite that count again.
				If Automorf1.FlagAnalysisType = 0 And Not TestoSuccessivo Then 'solo per automatico
					Automorf1.ContaSelezioniColori = MemoManualContaSelezioniColori
					ContaAreeTrovate = Automorf1.NuovaElaborazioneComposita(Automorf1.BitmapWidth, Automorf1.BitmapHeight, Automorf1.ArrayMaskElaborazioneAutoCount)
				End If
				
				' Cleaning runs before counting, so every count and every painted pixel reflects
				' the cleaned mask.
				If Automorf1.FlagLayerMaskCleaning > 0 Then Automorf1.CleanLayerMask(Automorf1.BitmapWidth, Automorf1.BitmapHeight, Automorf1.ArrayMaskElaborazioneAutoCount)
				' For test images, positives in display mode 0 are painted with
				' ColoreLinfocitiTrovatiAutomaticamente. The normal mask color is kept in
				' ColoreTemporaneoTest and put back after painting.
				If Automorf1.FlagTestImageFile Then
					ColoreTemporaneoTest = Automorf1.ColoreAreeMyMASK
					Automorf1.ColoreAreeMyMASK = Automorf1.ColoreLinfocitiTrovatiAutomaticamente
				End If
				
				Dim k, p As Integer
				' The per-tile arrays are used from index 1, and index 0 stays unused.
				' SommaPixelNegativiPerTile counts code-1 pixels, the same pixels later summed
				' into ContaPixelPositivi.
				Dim SommaPixelPerTile(,), SommaPixelNegativiPerTile(,), SommaPixelDaNonConsiderarePerTile(,) As Integer
				ReDim SommaPixelPerTile(Automorf1.NumeroTiles, Automorf1.NumeroTiles)
				ReDim SommaPixelNegativiPerTile(Automorf1.NumeroTiles, Automorf1.NumeroTiles)
				ReDim SommaPixelDaNonConsiderarePerTile(Automorf1.NumeroTiles, Automorf1.NumeroTiles)
				
				' Tile size is the image size divided by NumeroTiles, rounded to Integer under
				' Option Strict Off with halves going to even. Width 1000 with 3 tiles gives 333,
				' so tiles cover x 0–333, 334–666 and 667–999. The last bound is forced to
				' BitmapWidth-1. For example, width 1003 with 2 tiles gives 502 and a last bound
				' of 1004, which is cut to 1002.
				Dim LarghezzaTile As Integer = Automorf1.BitmapWidth / Automorf1.NumeroTiles
				Dim AltezzaTile As Integer = Automorf1.BitmapHeight / Automorf1.NumeroTiles
				Dim LimiteTileX(), LimiteTileY(), LimiteTileXPiuAlto(), LimiteTileYPiuAlto() As Integer
				ReDim LimiteTileX(Automorf1.NumeroTiles), LimiteTileY(Automorf1.NumeroTiles), LimiteTileXPiuAlto(Automorf1.NumeroTiles), LimiteTileYPiuAlto(Automorf1.NumeroTiles)
				
				Dim somma As Integer
				somma = 0
				LimiteTileX(1) = 0
				LimiteTileXPiuAlto(1) = LarghezzaTile
				For p = 2 To Automorf1.NumeroTiles
					somma = somma + LarghezzaTile
					LimiteTileX(p) = somma + 1
					LimiteTileXPiuAlto(p) = (somma + 1) + (LarghezzaTile - 1)
				Next 
				If LimiteTileXPiuAlto(Automorf1.NumeroTiles) <> Automorf1.BitmapWidth - 1 Then
					LimiteTileXPiuAlto(Automorf1.NumeroTiles) = Automorf1.BitmapWidth - 1
				End If
				somma = 0
				LimiteTileY(1) = 0
				LimiteTileYPiuAlto(1) = AltezzaTile
				' Rows get their bounds by the same scheme as columns, including the clamp of the
				' last tile to BitmapHeight-1.
				For k = 2 To Automorf1.NumeroTiles
					somma = somma + AltezzaTile
					LimiteTileY(k) = somma + 1
					LimiteTileYPiuAlto(k) = (somma + 1) + (AltezzaTile - 1)
				Next 
				If LimiteTileYPiuAlto(Automorf1.NumeroTiles) <> Automorf1.BitmapHeight - 1 Then
					LimiteTileYPiuAlto(Automorf1.NumeroTiles) = Automorf1.BitmapHeight - 1
				End If
				
				Dim contatoretiles As Integer
				contatoretiles = 0
				' NumeroTilesLocali gets NumeroTiles² slots, used from 1. Each slot records the
				' global ContatoreTilesElaborati number of one tile, so this image's tiles can be
				' found in DensitàCellulePositiveTile.
				ReDim Automorf1.NumeroTilesLocali((Automorf1.NumeroTiles * Automorf1.NumeroTiles))
				ContatoreCelluleTile = 0
				' Tiles are walked with p over columns and k over rows. Each pixel is counted once
				' in its tile, excluded pixels (code 255, eliminated, or AOI value 1) are tallied
				' separately, and the pixel is painted according to its code.
				For p = 1 To Automorf1.NumeroTiles
					For k = 1 To Automorf1.NumeroTiles
						SommaPixelDaNonConsiderarePerTile(p, k) = 0
						SommaPixelNegativiPerTile(p, k) = 0
						SommaPixelPerTile(p, k) = 0
						For x = LimiteTileX(p) To LimiteTileXPiuAlto(p)
							
							For y = LimiteTileY(k) To LimiteTileYPiuAlto(k)
								SommaPixelPerTile(p, k) = SommaPixelPerTile(p, k) + 1
								If Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 255 Or Automorf1.ArrayMaskPixelEliminati(x, y) = 1 Or Automorf1.ArrayMaskAOIGlobal(x, y) = 1 Then
									SommaPixelDaNonConsiderarePerTile(p, k) = SommaPixelDaNonConsiderarePerTile(p, k) + 1
								End If
								Select Case Automorf1.ArrayMaskElaborazioneAutoCount(x, y)
									Case Is = 0
										' Mode 0 shows background in original colors, taken from
										' the test-image matrices for test files, with positives
										' in ColoreAreeMyMASK. Mode 1 shows a black background
										' with positives in their original colors. Mode 2 shows a
										' yellow background with red positives.
										Select Case FlagModalitàVisualizzazione
											Case Is = 0
												
												If Not Automorf1.FlagTestImageFile Then
													RedTemp = Automorf1.MatriceOriginaleRed(x, y)
													GreenTemp = Automorf1.MatriceOriginaleGreen(x, y)
													BlueTemp = Automorf1.MatriceOriginaleBlue(x, y)
												Else
													RedTemp = Automorf1.MatriceOriginaleRedTestImage(x, y)
													GreenTemp = Automorf1.MatriceOriginaleGreenTestImage(x, y)
													BlueTemp = Automorf1.MatriceOriginaleBlueTestImage(x, y)
												End If
												ColoreTemporaneo2 = System.Drawing.ColorTranslator.FromOle(RGB(RedTemp, GreenTemp, BlueTemp))
											Case Is = 1
												ColoreTemporaneo2 = System.Drawing.Color.Black
											Case Is = 2
												ColoreTemporaneo2 = System.Drawing.Color.Yellow
										End Select
										ImmagineDaTrasformare.SetPixel(x, y, ColoreTemporaneo2)
									Case Is = 1
										SommaPixelNegativiPerTile(p, k) = SommaPixelNegativiPerTile(p, k) + 1 'aggiornato 18-11-17
										' ContatoreCelluleTile is not reset per tile, so each
										' positive pixel of the image gets the next consecutive
										' index in CaricaIstogrammaPixelPositivi.
										ContatoreCelluleTile = ContatoreCelluleTile + 1
										RedTemp = Automorf1.MatriceOriginaleRed(x, y)
										GreenTemp = Automorf1.MatriceOriginaleGreen(x, y)
										BlueTemp = Automorf1.MatriceOriginaleBlue(x, y)
										Automorf1.CaricaIstogrammaPixelPositivi(ContatoreCelluleTile, RedTemp, GreenTemp, BlueTemp)
										Select Case FlagModalitàVisualizzazione
											Case Is = 0
												ColoreTemporaneo2 = Automorf1.ColoreAreeMyMASK
											Case Is = 1
												ColoreTemporaneo2 = System.Drawing.ColorTranslator.FromOle(RGB(RedTemp, GreenTemp, BlueTemp))
											Case Is = 2
												ColoreTemporaneo2 = System.Drawing.Color.Red
										End Select
										ImmagineDaTrasformare.SetPixel(x, y, ColoreTemporaneo2)
									Case Is = 2
										ImmagineDaTrasformare.SetPixel(x, y, Automorf1.ColoreAOI)
									Case Is = 3
										ImmagineDaTrasformare.SetPixel(x, y, Automorf1.ColoreAreeSbiancate1)
									Case Is = 255
										ImmagineDaTrasformare.SetPixel(x, y, Automorf1.ColoreAOIAzzerate1)
								End Select
							Next 
						Next 
					Next 
				Next 
				
				For p = 1 To Automorf1.NumeroTiles
					For k = 1 To Automorf1.NumeroTiles
						' Pixels coded 255, inside an excluding AOI or marked as eliminated are removed from each tile's
						' total, so SommaPixelPerTile becomes the area used for density.
						SommaPixelPerTile(p, k) = SommaPixelPerTile(p, k) - SommaPixelDaNonConsiderarePerTile(p, k)
					Next 
				Next 
				
				' Image totals are rebuilt from the tile sums. ContaAreeTrovate becomes the
				' counted area, all tile pixels minus the excluded ones, and ContaPixelPositivi
				' becomes the number of code-1 pixels.
				ContaAreeTrovate = 0
				ContaPixelPositivi = 0
				For p = 1 To Automorf1.NumeroTiles
					For k = 1 To Automorf1.NumeroTiles
						ContaAreeTrovate = ContaAreeTrovate + SommaPixelPerTile(p, k)
						ContaPixelPositivi = ContaPixelPositivi + SommaPixelNegativiPerTile(p, k)
						' Only non-test images advance the global tile counter and get per-tile
						' densities.
						If Not Automorf1.FlagTestImageFile Then
							Automorf1.ContatoreTilesElaborati = Automorf1.ContatoreTilesElaborati + 1
							contatoretiles = contatoretiles + 1
							Automorf1.NumeroTilesLocali(contatoretiles) = Automorf1.ContatoreTilesElaborati
							
							'calcolo la densità della cella
							'dato che non attualizzo più separatamente
							
							AreaTotalePerTile = SommaPixelPerTile(p, k) * Automorf1.PixelX * Automorf1.PixelY
							' Worked example: a 200×200 tile with 1,000 excluded pixels leaves
							' 39,000, which is 9,750 with PixelX = PixelY = 0.5 and 0.00975 after
							' the 1,000,000 divisor. With 2,000 positives the positive area is
							' 500, or 10 cells at AreaDefaultCelluleAutocount 50, giving a density
							' of 10 / 0.00975 ≈ 1025.6.
							AreaAnalisiPerTile = AreaTotalePerTile / 1000000
							
							AreaPositivi = SommaPixelNegativiPerTile(p, k) * Automorf1.PixelX * Automorf1.PixelY
							NumeroCellulePositivePerTile = AreaPositivi / Automorf1.AreaDefaultCelluleAutocount
							
							' A tile with no counted area gets density 0 instead of dividing by
							' zero.
							Automorf1.DensitàCellulePositiveTile(1, Automorf1.ContatoreTilesElaborati) = If(AreaAnalisiPerTile > 0, NumeroCellulePositivePerTile / AreaAnalisiPerTile, 0) 'aggiornato 18-11-2017
						End If
					Next 
				Next 
				
				' Test images stop here. The picture box is made as tall as the client area less 3
				' pixels, widened by the bitmap's aspect ratio and centred. The positive
				' percentage goes into the title and the history, and the method returns before
				' uscita.
				If Automorf1.FlagTestImageFile Then
					Automorf1.ColoreAreeMyMASK = ColoreTemporaneoTest
					Dim RapportoW_H As Single
					RapportoW_H = ImmagineDaTrasformare.Width / ImmagineDaTrasformare.Height
					Dim AltezzaFoto As Integer
					AltezzaFoto = ClientSize.Height - 3
					ImmagineFormAutoCount.Height = AltezzaFoto
					Dim LarghezzaFoto As Integer
					LarghezzaFoto = AltezzaFoto * RapportoW_H
					ImmagineFormAutoCount.Width = LarghezzaFoto
					ImmagineFormAutoCount.Left = (ClientSize.Width - LarghezzaFoto) / 2
					ImmagineFormAutoCount.SizeMode = PictureBoxSizeMode.StretchImage
					Automorf1.BitmapConSoglia = ImmagineDaTrasformare
					ImmagineFormAutoCount.Image = Automorf1.BitmapConSoglia
					
					' Percentage of the counted area that is positive: 1,234 positives in 500,000
					' counted pixels gives 0.2468. Results under 0.001 are shown as 0.
					PercentRossoIniziale = (ContaPixelPositivi * 100) / ContaAreeTrovate
					If PercentRossoIniziale < 0.001 Then PercentRossoIniziale = 0
					Stringa = Trim(Automorf1.MyStr(PercentRossoIniziale))
					Stringa = Automorf1.ArrotondaATreCifre(Stringa)
					
					Stringa3 = ""
					AggiornaTitoloFormAutoCount()
					Stringa4 = ""
					Select Case Automorf1.FlagCromogeno
						Case Is = 0
							Stringa4 = "Brown #1 (default))"
						Case Is = 2
							Stringa4 = "Brown #2)"
						Case Is = 1
							Stringa4 = "Red / Other)"
						Case Else
					End Select
					Stringa3 = "(Automatic mask test: Chromogen color = " & Stringa4
					Me.Text = Me.Text & "  -  Percentage of positive pixels = " & Stringa & " %    " & Stringa3
					' The history slot is indexed by ContaPassaggiTestImageFile, which this method
					' does not change.
					Automorf1.ArrayHistoryImageFile(Automorf1.ContaPassaggiTestImageFile) = Automorf1.TitoloCaso & " -  Positive pixels = " & Stringa & " %"
					
					' InvertBitmap copies the result, repainting pixels exactly equal to
					' ColoreLinfocitiTrovatiAutomaticamente with
					' ColoreLinfocitiInModificaImmagineTest.
					InvertBitmap = New Bitmap(Automorf1.BitmapConSoglia.Width, Automorf1.BitmapConSoglia.Height)
					For t = 0 To Automorf1.BitmapConSoglia.Width - 1
						For q = 0 To Automorf1.BitmapConSoglia.Height - 1
							ColoreTemporaneo = Automorf1.BitmapConSoglia.GetPixel(t, q)
							If ColoreTemporaneo = Automorf1.ColoreLinfocitiTrovatiAutomaticamente Then
								InvertBitmap.SetPixel(t, q, Automorf1.ColoreLinfocitiInModificaImmagineTest)
							Else
								InvertBitmap.SetPixel(t, q, ColoreTemporaneo)
							End If
						Next 
					Next 
					
					Automorf1.ChiudiFormMessage()
					System.Windows.Forms.Application.DoEvents()
					Exit Sub
				Else
					
					' Whole-image totals use the same formulas as the tiles and are stored for the
					' active page in slot 0 of the three global arrays.
					AreaTotalePerTile = ContaAreeTrovate * Automorf1.PixelX * Automorf1.PixelY
					AreaAnalisiPerTile = AreaTotalePerTile / 1000000
					AreaPositivi = ContaPixelPositivi * Automorf1.PixelX * Automorf1.PixelY
					NumeroCellulePositivePerTile = AreaPositivi / Automorf1.AreaDefaultCelluleAutocount
					CellularDensity = NumeroCellulePositivePerTile / AreaAnalisiPerTile
					
					Automorf1.ContatoreGlobaleAreaCellulePositiveAutocount(0, Automorf1.NumeroPaginaAttiva) = AreaPositivi
					Automorf1.ContatoreGlobaleCellulePositiveAutocount(0, Automorf1.NumeroPaginaAttiva) = NumeroCellulePositivePerTile
					Automorf1.AreaGlobaleMillimetriQuadratiAutocount(0, Automorf1.NumeroPaginaAttiva) = AreaAnalisiPerTile
					
					OperazioniFinaliAutocount(0, ImmagineDaTrasformare)
					System.Windows.Forms.Application.DoEvents()
				End If
			' Same pixel coding as case 0, but counted in one pass over the whole image. There are
			' no tiles, no per-tile densities and no test-image branch.
			Case Is = 8 'Aree bianco automatiche : pixel negativi automatici ma con valore della MASK Full Thickness 
				Dim ImmagineDaTrasformare As New System.Drawing.Bitmap(Automorf1.BitmapWidth, Automorf1.BitmapHeight)
				MatricePerVerifica = Automorf1.MatriceOriginale
				ColoreTemporaneo = Automorf1.ColoreAreeMyMASK
				Automorf1.StatisticaRGBPixelImmagine(1, Automorf1.BitmapWidth, Automorf1.BitmapHeight, 0, True)
				ContaAreeTrovate = 0
				For x = 0 To Automorf1.BitmapWidth - 1
					For y = 0 To Automorf1.BitmapHeight - 1
						Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 0
						If Automorf1.ArrayMaskAOIGlobal(x, y) = 0 And Automorf1.ArrayMaskPixelEliminati(x, y) = 0 Then
							ContaAreeTrovate = ContaAreeTrovate + 1
							RedTemp = Automorf1.MatriceOriginaleRed(x, y)
							GreenTemp = Automorf1.MatriceOriginaleGreen(x, y)
							BlueTemp = Automorf1.MatriceOriginaleBlue(x, y)
							If Automorf1.SetMyMASK(RedTemp, GreenTemp, BlueTemp) = 1 Then
								Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 1
							Else
								Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 0
							End If
						End If
						If Automorf1.ArrayMaskAOIGlobal(x, y) = 1 And Automorf1.ArrayMaskPixelEliminati(x, y) = 0 Then
							Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 2
						End If
						If Automorf1.ArrayMaskPixelEliminati(x, y) = 1 And Automorf1.ArrayMaskAOIGlobal(x, y) = 0 Then
							Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 3
						End If
						If Automorf1.ArrayMaskAOIGlobal(x, y) = 1 And Automorf1.ArrayMaskPixelEliminati(x, y) = 1 Then
							Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 2
						End If
						If Automorf1.ArrayMaskAOIGlobal(x, y) = 255 Then
							Automorf1.ArrayMaskElaborazioneAutoCount(x, y) = 255
						End If
					Next 
				Next 
				
				If Automorf1.FlagAnalysisType = 0 And Not TestoSuccessivo Then 'solo per automatico
					Automorf1.ContaSelezioniColori = MemoManualContaSelezioniColori
					ContaAreeTrovate = Automorf1.NuovaElaborazioneComposita(Automorf1.BitmapWidth, Automorf1.BitmapHeight, Automorf1.ArrayMaskElaborazioneAutoCount)
				End If
				
				If Automorf1.FlagLayerMaskCleaning > 0 Then Automorf1.CleanLayerMask(Automorf1.BitmapWidth, Automorf1.BitmapHeight, Automorf1.ArrayMaskElaborazioneAutoCount)
				
				' ContaAreeTrovate keeps the value from the coding loop or from
				' NuovaElaborazioneComposita; only positives are counted here.
				ContaPixelPositivi = 0
				ContatoreCelluleTile = 0
				For x = 0 To Automorf1.BitmapWidth - 1
					For y = 0 To Automorf1.BitmapHeight - 1
						Select Case Automorf1.ArrayMaskElaborazioneAutoCount(x, y)
							Case 0
								Select Case FlagModalitàVisualizzazione
									Case Is = 0
										RedTemp = Automorf1.MatriceOriginaleRed(x, y)
										GreenTemp = Automorf1.MatriceOriginaleGreen(x, y)
										BlueTemp = Automorf1.MatriceOriginaleBlue(x, y)
										ColoreTemporaneo2 = System.Drawing.ColorTranslator.FromOle(RGB(RedTemp, GreenTemp, BlueTemp))
									Case Is = 1
										ColoreTemporaneo2 = System.Drawing.Color.Black
									Case Is = 2
										ColoreTemporaneo2 = System.Drawing.Color.Yellow
									Case Else
								End Select
								
								ImmagineDaTrasformare.SetPixel(x, y, ColoreTemporaneo2)
							Case 1
								'qui vengono filtrati gli elementi nell'istogramma collegato slidebar 4 pixel bianco-nero
								ContaPixelPositivi = ContaPixelPositivi + 1
								ContatoreCelluleTile = ContatoreCelluleTile + 1
								RedTemp = Automorf1.MatriceOriginaleRed(x, y)
								GreenTemp = Automorf1.MatriceOriginaleGreen(x, y)
								BlueTemp = Automorf1.MatriceOriginaleBlue(x, y)
								Automorf1.CaricaIstogrammaPixelPositivi(ContatoreCelluleTile, RedTemp, GreenTemp, BlueTemp)
								Select Case FlagModalitàVisualizzazione
									Case Is = 0
										ColoreTemporaneo2 = Automorf1.ColoreAreeMyMASK
									Case Is = 1
										ColoreTemporaneo2 = System.Drawing.ColorTranslator.FromOle(RGB(RedTemp, GreenTemp, BlueTemp))
									Case Is = 2
										ColoreTemporaneo2 = System.Drawing.Color.Red
								End Select
								ImmagineDaTrasformare.SetPixel(x, y, ColoreTemporaneo2)
							Case 2
								ImmagineDaTrasformare.SetPixel(x, y, Automorf1.ColoreAOI)
							Case 3
								ImmagineDaTrasformare.SetPixel(x, y, Automorf1.ColoreAreeSbiancate1)
							Case (255)
								ImmagineDaTrasformare.SetPixel(x, y, Automorf1.ColoreAOIAzzerate1)
						End Select
					Next 
				Next 
				
				' Positive area is positive pixels times PixelX times PixelY, and dividing it by
				' AreaDefaultCelluleAutocount gives the cell count. For example, 4,000 pixels at
				' 0.5 × 0.5 give 1,000, which is 20 cells at a default area of 50.
				AreaPositivi = ContaPixelPositivi * Automorf1.PixelX * Automorf1.PixelY
				NumeroCellulePositivePerTile = AreaPositivi / Automorf1.AreaDefaultCelluleAutocount
				
				AreaTotalePerTile = ContaAreeTrovate * Automorf1.PixelX * Automorf1.PixelY
				
				' The four tests cover every combination of batch mode and peripheral filtering.
				' Three of them store the totals in the page's global counters. Batch with
				' filtering puts the positive area in both arrays but the count and area only in
				' the EsclusionePeriferica arrays.
				If Not Automorf1.FlagElaborazioneBatch And Automorf1.FlagGestioneBackgroundPeriferico = 0 Then
					Automorf1.ContatoreGlobaleAreaCellulePositiveAutocount(0, Automorf1.NumeroPaginaAttiva) = AreaPositivi
					Automorf1.ContatoreGlobaleCellulePositiveAutocount(0, Automorf1.NumeroPaginaAttiva) = NumeroCellulePositivePerTile
					Automorf1.AreaGlobaleMillimetriQuadratiAutocount(0, Automorf1.NumeroPaginaAttiva) = AreaTotalePerTile / 1000000
					
				End If
				If Not Automorf1.FlagElaborazioneBatch And Automorf1.FlagGestioneBackgroundPeriferico > 0 Then
					Automorf1.ContatoreGlobaleAreaCellulePositiveAutocount(0, Automorf1.NumeroPaginaAttiva) = AreaPositivi
					Automorf1.ContatoreGlobaleCellulePositiveAutocount(0, Automorf1.NumeroPaginaAttiva) = NumeroCellulePositivePerTile
					Automorf1.AreaGlobaleMillimetriQuadratiAutocount(0, Automorf1.NumeroPaginaAttiva) = AreaTotalePerTile / 1000000
				End If
				If Automorf1.FlagElaborazioneBatch And Automorf1.FlagGestioneBackgroundPeriferico = 0 Then
					Automorf1.ContatoreGlobaleAreaCellulePositiveAutocount(0, Automorf1.NumeroPaginaAttiva) = AreaPositivi
					Automorf1.ContatoreGlobaleCellulePositiveAutocount(0, Automorf1.NumeroPaginaAttiva) = NumeroCellulePositivePerTile
					Automorf1.AreaGlobaleMillimetriQuadratiAutocount(0, Automorf1.NumeroPaginaAttiva) = AreaTotalePerTile / 1000000
				End If
				If Automorf1.FlagElaborazioneBatch And Automorf1.FlagGestioneBackgroundPeriferico > 0 Then
					Automorf1.ContatoreGlobaleAreaCellulePositiveAutocount(0, Automorf1.NumeroPaginaAttiva) = AreaPositivi
					Automorf1.ContatoreAreaAutoEsclusionePerifericaGlobal(0, Automorf1.NumeroPaginaAttiva) = AreaPositivi
					Automorf1.ContatoreAutoEsclusionePerifericaGlobal(0, Automorf1.NumeroPaginaAttiva) = NumeroCellulePositivePerTile
					Automorf1.AreaAutoTotEsclusionePerifericaGlobal(0, Automorf1.NumeroPaginaAttiva) = AreaTotalePerTile / 1000000
				End If
				
				' In the batch case with peripheral filtering, the area goes only to
				' AreaAutoTotEsclusionePerifericaGlobal, so the density is computed from the
				' area measured in this pass.
				CellularDensity = NumeroCellulePositivePerTile / (AreaTotalePerTile / 1000000)
				OperazioniFinaliAutocount(0, ImmagineDaTrasformare)
				System.Windows.Forms.Application.DoEvents()
				
		End Select
		
		' With `/` two Integers give a floating result, so a zero ContaAreeTrovate (as after case
		' 255) yields a non-finite value instead of an error.
		PercentRossoIniziale = (ContaPixelPositivi * 100) / ContaAreeTrovate
		' Manual analysis skips both the density check and the retry.
		If Automorf1.FlagAnalysisType = 1 Then GoTo uscita
		
		' On the second pass the result is accepted whatever its density: it is shown with
		' VisualizzaImmagineElaborazioneAutomatica unless running in batch mode, and then the code
		' goes to uscita.
		If TestoSuccessivo Then
			If Not Automorf1.FlagElaborazioneBatch Then
				Dim rit As Boolean
				rit = VisualizzaImmagineElaborazioneAutomatica(AreaPositivi, NumeroCellulePositivePerTile, CellularDensity)
			End If
			GoTo uscita
		End If
		
		' The range test is inclusive at both ends. On failure, LitMaxSetup and CutOffRGBSum
		' return to their basic values and are written with SaveImageData(1), the counterpart of
		' the LoadImageData(1) call the pass makes after Passaggio.
		If Automorf1.FlagElaborazioneBatch Then
			If CellularDensity >= Automorf1.CutOffDensitàMinimaCelluleTrovate And CellularDensity <= Automorf1.CutOffDensitàMassimaCelluleTrovate Then
				GoTo uscita
			Else
				'     NON E' SODDISFATTO RIFACCIO IL CICLO
				'     CON PARAMETRI BASE FISSI
				Automorf1.LitMaxSetup = Automorf1.LightnessMaxBasic
				Automorf1.CutOffRGBSum = Automorf1.RGBSumBasic
				Automorf1.SaveImageData(1)
				TestoSuccessivo = True
				GoTo Passaggio
			End If
		Else 'gestione normale
			' Interactive path: the rectangle group box is hidden, and an in-range density is
			' shown before leaving.
			GroupBoxRettangoli.Visible = False
			If CellularDensity >= Automorf1.CutOffDensitàMinimaCelluleTrovate And CellularDensity <= Automorf1.CutOffDensitàMassimaCelluleTrovate Then
				Dim rit As Boolean
				rit = VisualizzaImmagineElaborazioneAutomatica(AreaPositivi, NumeroCellulePositivePerTile, CellularDensity)
				GoTo uscita
			Else
				'     NON E' SODDISFATTO RIFACCIO IL CICLO
				'     CON PARAMETRI BASE FISSI
				Automorf1.LitMaxSetup = Automorf1.LightnessMaxBasic
				Automorf1.CutOffRGBSum = Automorf1.RGBSumBasic
				Automorf1.SaveImageData(1)
				TestoSuccessivo = True
				GoTo Passaggio
			End If
		End If
		
uscita: 
		' -------------------------------------------
		If NumeroCellulePositivePerTile > 9 Then
			Stringa = Trim(Str(Int(NumeroCellulePositivePerTile)))
		Else
			Stringa = Automorf1.ArrotondaAUnaCifra(Trim(Str(NumeroCellulePositivePerTile)))
		End If
		
		_Label2_1.Text = Stringa
		Label5.Text = Automorf1.ArrotondaADueCifre(Trim(Automorf1.MyStr(CellularDensity)))
		Label2.Text = Automorf1.ArrotondaADueCifre(Trim(Str(Automorf1.AreaDefaultCelluleAutocount))) & " " & Automorf1.MicronChar & Automorf1.PotenzaChar
		AggiornaLabelGroupBoxTuning()
		AggiornaLabelGroupBoxRettangoli()
		
		' With administrator logging on, each run appends one block to the log file in
		' PathSetupMyProgram. The block holds the image file name, batch counter, NumReg, count,
		' density, positive percentage and the lightness and RGB-sum cut-offs used, followed by a
		' blank line.
		If Automorf1.FlagAdministratorEnabled_2 Then
			Dim FF As Integer
			FF = FreeFile()
			FileOpen(FF, Automorf1.PathSetupMyProgram & "\" & Automorf1.NomeFileLogAdministrator1, OpenMode.Append)
			Stringa = UCase(Automorf1.OttieniNomeFile(Automorf1.NomeImmagineContatoreAutomatico))
			PrintLine(FF, Stringa)
			Stringa = "General counter = " & Str(Automorf1.ContatoreGeneralePassaggiBatch)
			PrintLine(FF, Stringa)
			Stringa = "NumReg = " & Str(Automorf1.NumReg)
			PrintLine(FF, Stringa)
			Stringa = "Positive cells count = " & Str(NumeroCellulePositivePerTile)
			PrintLine(FF, Stringa)
			Stringa = "Positive cells density = " & Str(CellularDensity)
			PrintLine(FF, Stringa)
			Stringa = "Positive pixels % = " & Automorf1.ArrotondaADueCifre(Trim(Str(PercentRossoIniziale)))
			PrintLine(FF, Stringa)
			Stringa = "Lightness max = " & Str(Automorf1.LitMaxSetup)
			PrintLine(FF, Stringa)
			Stringa = "RGB sum = " & Str(Automorf1.CutOffRGBSum)
			PrintLine(FF, Stringa)
			PrintLine(FF, "")
			FileClose(FF)
		End If
		
		' Only the normal exit reaches this block: the buttons come back, the cursor resets and
		' the wait message closes. The test-image return skips it.
		CommandBack.Enabled = True
		CommandFordward.Enabled = True
		Command4.Enabled = True
		Command6.Enabled = True
		
		System.Windows.Forms.Cursor.Current = Cursors.Default
		Automorf1.ChiudiFormMessage()
		System.Windows.Forms.Application.DoEvents()
		' Manual analysis with at least one color selection enables the further editing controls.
		If Automorf1.FlagAnalysisType = 1 And Automorf1.ContaSelezioniColori > 0 Then
			Button12.Enabled = True
			Button4.Visible = True
			Button14.Enabled = True
		End If
		
		If Automorf1.FlagAdministratorEnabled_2 Then
			If Automorf1.FlagAnalysisType = 0 Then
				If Automorf1.NumeroLinfocitiMisuratiVideataAttiva > 0 Then
					Stringa4 = Str(CSng(Automorf1.AreaLinfocitariaTotaleVideataAttiva / Automorf1.NumeroLinfocitiMisuratiVideataAttiva))
				Else
					Stringa4 = "0"
				End If
				' In administrator mode the title is replaced by NumReg, the RGB-sum cut-off and
				' the lightness range.
				Stringa3 = "NumReg = " & Trim(Str(Automorf1.NumReg)) & " / RGBsum cut-off = " & Trim(Str(Automorf1.CutOffRGBSum)) & " / Lightness = " & Str(Automorf1.LitMinSetup) & " -" & Str(Automorf1.LitMaxSetup)
				Me.Text = Stringa3
			End If
		End If
		
		' Storing image data for the current analysis type is the last step of a normal exit.
		MemorizzaImageData(Automorf1.FlagAnalysisType)
		
Exit Sub
' Errors 5 and 6 each show a restart message and End the process. Error 6 first closes every file
' opened with FileOpen, clears the AOI, zeroing-AOI and color-selection counts, and calls OnlyKill
' on the image data file. Any other error shows its text and number and Ends as well.
ErrorHandlerTASTOMarker: 
		System.Windows.Forms.Cursor.Current = Cursors.Default
		Automorf1.ChiudiFormMessage()
		System.Windows.Forms.Application.DoEvents()
		If Err.Number = 5 Then
			Automorf1.MsgRestartMyProgramBasic("")
			End
		End If
		If Err.Number = 6 Then 'overflow
			FileSystem.Reset()
			Automorf1.MsgFormMessage = "WARNING: FILE ERROR."
			Automorf1.ButtonsFormMessage = 1
			Automorf1.ApriFormMessage(1)
			Automorf1.ContaAOI = 0
			Automorf1.NumeroAOIAzzeranti = 0
			Automorf1.ContaSelezioniColori = 0
			Automorf1.OnlyKill(1, Automorf1.NomeFileImageData)
			Automorf1.MsgRestartMyProgramBasic("(YOU MUST REPEAT LAST ANALYSIS)")
			End
		End If
		Automorf1.TestoMessaggio = UCase(ErrorToString(Err.Number)) & " - N°" & Str(Err.Number) & " (AutoCount_GeneralCounter)"
		Automorf1.rit = Automorf1.DisplayMessaggio(Automorf1.TestoMessaggio, 0)
		End
		
	End Sub

End Class
