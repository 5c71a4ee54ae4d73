' Holds shared module state for the image-analysis program: public fields with default thresholds,
' flags, calibration points and running totals, plus small helper routines that other modules
' call. Several routines read or write globals declared elsewhere. CreaMatriceElaborazione and
' GetInfoImmagine both take their sizes from OriginalBitmap, so a bitmap must be loaded before
' either runs. RidimensionaArrays needs NumMaxGruppi, NumeroMassimoNuclei and
' NumMaxNumeriNellaRiga to be set first, and it wipes every measurement array it touches. The two
' cleanup routines delete the FileDat and FileBmpTmp temporary files, and they report problems
' through DisplayMessaggio using the shared TestoMessaggio and rit.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Management
Imports System.Drawing.Color
Imports System.Drawing.ColorTranslator
Imports System.Security.Cryptography
Imports System.Reflection

Partial Public Module Automorf1

    Public FlagForceTester As Boolean = False
    Public MemBrightnessTransform As Byte = 0
    Public MemContrastTransform As Byte = 0
    Public MemGammaTransform As Byte = 0
    Public MemRedTransform As Byte = 0
    Public MemGreenTransform As Byte = 0
    Public MemBlueTransform As Byte = 0
    ''' <summary>
    ''' VB array bounds are inclusive, so Pts(2048) holds 2049 points, indexed 0 to 2048.
    ''' </summary>
    Public Pts(2048) As POINTAPI
    Public CarattereVirgola As String = ","
    Public CaratterePunto As String = "."
    Public TipoFormHistory As Byte = 0
    Public ContaPassaggiTestImageFile As Integer = 0
    Public FlagTestImageFile As Boolean = False
    Public BlankTopX As Short = 0
    Public BlankTopY As Short = 0
    Public BlankBottomX As Short = 0
    Public BlankBottomY As Short = 0
    Public LunghezzaSpazioRiservato As Short = 80
    Public FlagJumpLetturaParteInizialeFile As Boolean = False
    Public NumeroBuild As UShort = 0
    Public AutomaticDetectionAlgorithm As Byte = 2
    Public FlagJumpCheckActivation As Boolean = False
    ''' <summary>
    ''' Freccia puts one space on each side of the HexToChar result, so it can be joined straight
    ''' into message text without adding separators.
    ''' </summary>
    Public Freccia As String = " " & HexToChar("2794") & " "
    Public ApreComando As String = HexToChar("3008")
    Public ChiudeComando As String = HexToChar("3009")
    Public AprePath As String = HexToChar("3014")
    Public ChiudePath As String = HexToChar("3015")
    Public ApreMsg As String = HexToChar("003C")
    Public ChiudeMsg As String = HexToChar("003E")
    Public FlagPasteX As Boolean = False
    Public CheckAnalisiAutomaticaWizard As Boolean = False
    Public ContatoreDisplayAlternati As UShort = 0
    Public FlagMIBFormIsMovable As Boolean = False
    Public FlagMIBResetIsVisible As Boolean = False
    Public FlagMIBResetAction As Boolean = False
    Public ContatoreFilesAnalizzatiDaRinominaFiles As Integer = 0
    Public NumeroMassimoColonneTxt As Integer = 15
    Public NumeroMassimoRigheExcel As Integer = 2500
    Public FlagElaborazioneAutomaticaOnTheFly As Boolean = False
    Public FlagElaborazioneAutomaticaOnTheFlyExecuted As Boolean = False
    Public CountRegionsErrorNumber As Integer = 0
    Public ActivePreset As Byte = 0
    Public FlagActiveArea As Byte = 1
    Public SogliaSegnalazioneColorataAreaOttimale As Single = 1.0F
    Public SogliaNumericaLayerMaskCleaning As Byte = 5
    Public MemoriaAreaLinfocitariaTotaleVideataAttiva As Double = 0.0
    Public FlagIngrandimentoMinoreDiDieci As Boolean = False
    Public FlagGestioneAOIAttiva As Byte = 255
    Public FlagSelezioneAOIInCorso As Boolean = False
    Public FlagAOIAperta As Boolean = False
    Public FlagStabiloIsCalledByAutomorf As Boolean = False
    Public FlagSalvaImmagineElaborata As Boolean = False
    Public FlagDisplayAlternatoFormStabilo As Byte = 0
    Public FlagForceEnd As Boolean = False
    Public FlagForceReloadForm As Boolean = False
    Public CounterStop As Byte = 0
    Public FlagElaborazioneSingolaSoglia As Integer = 0
    Public ColoreNumeroAOIGlobal As System.Drawing.Color = System.Drawing.Color.Brown
    ''' <summary>
    ''' RGB packs the three channels into an OLE colour value and FromOle turns it back into a
    ''' Color: red 255, green 255, blue 110.
    ''' </summary>
    Public SfondoColoreLineeSelezionate As System.Drawing.Color = FromOle(RGB(255, 255, 110))
    Public GlobalSumDiametro1 As Single = 0
    Public GlobalSumDiametro2 As Single = 0
    Public GlobalSumSumArea As Single = 0
    Public GlobalSumCellCounter As Integer = 0
    Public PathWinFullMenuDisplay As Boolean = False
    Public BF As New clsEncryption1()
    Public TF As New clsEncryption2()
    Public HF As New clsCompression2()
    Public FlagCalibrazioneAttiva As Byte = 0
    Public FlagNoMessage As Boolean = False
    Public FlagElaborazioneBatch As Boolean = False
    Public FlagElaborazioneFullAuto As Boolean = False
    Public FlagSaveAllBatchFiles As Boolean = False
    Public FlagVisualizzazioneAutocount As Boolean = True
    Public FlagMinimizzaFinestraAutoCount As Boolean = False
    Public FlagTipoAOI As Byte = 0
    Public FlagLarghezzaCropBordo As Byte = 0
    Public FlagGestioneBackgroundPeriferico As Byte = 0
    Public CutOffSogliaIsolamentoAreeChiare As Byte = 255
    Public CorrezioneBiancoRed As Integer = 0
    Public CorrezioneBiancoGreen As Integer = 0
    Public CorrezioneBiancoBlue As Integer = 0
    Public ContaSelezioniColori As Integer = 0
    Public NumeroSelezioniFormIngrandimento As Integer = 0
    Public MemoriaNumeroSelezioniFormIngrandimento As Integer = 0
    Public RedBiancoManuale As Integer = 0
    Public GreenBiancoManuale As Integer = 0
    Public BlueBiancoManuale As Integer = 0
    Public DevPix As Integer = 1
    Public SogliaRedGlobal As Byte = 182
    Public SogliaGreenGlobal As Byte = 1
    Public SogliaBlueGlobal As Byte = 245
    Public LockFileBW As Byte = 0
    Public LockFileCOL As Byte = 0
    Public SogliaAltaImpostazioneBaseFilesNUC As Integer = 240
    Public SogliaBassaImpostazioneBaseFilesNUC As Integer = 200
    Public TipoSogliaCounterNuc As Byte = 0
    Public SuffissoFileSoglieNuc As String = ""
    Public FlagConfezionamentoFiles As Boolean = False
    Public FlagConversioneVirgoleSPSS As Boolean = True
    Public CutOffSaturationIsocolor As Single = 0.5F
    Public CutoffBrightnessIsocolor As Single = 0.5F
    Public NomeFileAnalisiGL As String = ""
    Public NomeFileVariabile1AnalisiGL As String = ""
    Public NomeFileVariabile2AnalisiGL As String = ""
    Public FlagFileMascheraOutput As Boolean = False
    Public FlagTuttoSfondo As Boolean = False
    Public FlagAnalisiSoglia0 As Boolean = False
    Public FlagAnalisiSoglia1 As Boolean = False
    Public FlagAnalisiSoglia2 As Boolean = False
    Public FlagAnalisiSoglia3 As Boolean = False
    Public FlagAnalisiSoglia4 As Boolean = False
    Public FlagAnalisiSoglia5 As Boolean = False
    Public FlagAnalisiSoglia6 As Boolean = False
    Public FlagAnalisiSoglia7 As Boolean = False
    Public FlagAnalisiSoglia8 As Boolean = False
    Public FlagAnalisiProgrammaticaAdHoc1 As Boolean = False
    Public FlagAnalisiProgrammaticaAdHoc2 As Boolean = False
    Public FlagAnalisiProgrammaticaAdHoc3 As Boolean = False
    Public FlagAnalisiBW As Boolean = False
    Public FlagAnalisiGLBase As Boolean = False
    Public FlagAnalisiGLAbbassata As Boolean = False
    Public FlagAnalisiGLEspansa As Boolean = False
    Public FlagAnalisiSoloDatiSignificativi As Byte = 0
    Public FlagAnalisiInvertita As Boolean = False
    Public FlagOperatoreAND As Boolean = False
    Public FlagOperatoreOR As Boolean = False
    Public FlagCaricamentoDatiInvertiti As Boolean = False
    Public FlagDisplayInvertitoAreeTrovate As Boolean = False
    Public CutOffAnalisiGL As Single = 1.5F
    Public CutoffAnalisiInferioreAlValoreMedioPixel As Byte = 0
    Public CutoffAnalisiSuperioreAlValoreMedioPixel As Byte = 0
    Public ContaNucleiInMeno As Integer = 0
    Public FiltroNucDark As Short = -1
    Public FiltroNucBright As Short = -1
    Public SogliaMinimaGl As Byte = 0
    ''' <summary>
    ''' Each Minima/Massima pair defaults to the whole Byte range, 0 to 255, so no level is excluded
    ''' until these values are changed.
    ''' </summary>
    Public SogliaMassimaGl As Byte = 255
    Public SogliaMinimaRed As Byte = 0
    Public SogliaMassimaRed As Byte = 255
    Public SogliaMinimaGreen As Byte = 0
    Public SogliaMassimaGreen As Byte = 255
    Public SogliaMinimaBlue As Byte = 0
    Public SogliaMassimaBlue As Byte = 255
    Public NumeroEventiContatore As Integer = 100
    Public TipoFileImmagineSoglia As Byte = 5
    Public FlagEnhance As Short = 0
    Public FlagKernel As Short = 0
    Public PercentageResize As Double = 100.0
    Public PrefissoImmaginiCircolari As String = "IC"
    Public PrefissoRicomposizioneImmaginiNucleari As String = "IN"
    Public CtPixImgCir As ULong = 0
    Public FlagAcquisizioneCerchiAttivata As Boolean = False
    Public RaggioCerchio As Integer = 100
    Public PosizioneXCerchio As Integer = 0
    Public PosizioneYCerchio As Integer = 0
    Public FlagAvvenutoCaricamentoImmaginiAutomorf As Boolean = False
    Public FlagAvvenutoCaricamentoImmaginiWincount32 As Boolean = False
    Public StepMovimento As Integer = 16
    Public FlagRetinoCaricato As Boolean = False
    Public PixelXAttivo As Double = 0.0
    Public PixelYAttivo As Double = 0.0
    Public PixelXCal1 As Double = 0.0
    Public PixelYCal1 As Double = 0.0
    Public PixelXCal2 As Double = 0.0
    Public PixelYCal2 As Double = 0.0
    Public PixelXCal3 As Double = 0.0
    Public PixelYCal3 As Double = 0.0
    Public PixelXCal4 As Double = 0.0
    Public PixelYCal4 As Double = 0.0
    Public PixelXCal5 As Double = 0.0
    Public PixelYCal5 As Double = 0.0
    Public PixelXCal6 As Double = 0.0
    Public PixelYCal6 As Double = 0.0
    Public FattoreRidimensionamento As Byte = 0
    Public ActiveExtension As String = "BMP"
    Public AltPress As Boolean = False
    Public CtrlPress As Boolean = False
    Public ShiftPress As Boolean = False
    Public ButtonGlobal As Short = 0
    Public NumeroPuntiNucleoInMemoria As Integer = 0
    Public ContatorePuntiNellaLinea As Integer = 0
    Public UltimoPuntoCancellatoX As Short = 0
    Public UltimoPuntoCancellatoY As Short = 0
    Public FlagIlluminazione As Byte = 0
    Public FlagAdministratorEnabled_1 As Boolean = False
    Public FlagAdministratorEnabled_2 As Boolean = False
    Public SumLongGL As ULong = 0
    Public SumLongRed As ULong = 0
    Public SumLongGreen As ULong = 0
    Public SumLongBlue As ULong = 0
    Public CtLoc As ULong = 0
    Public NumeroDisplaySingoloNucleo As Short = 0
    Public FlagColoreNumeroNuclei As Short = 0
    Public NumeroNucleoInMemoria As Short = 0
    Public UltimoPuntoX As Short = 0
    Public UltimoPuntoY As Short = 0
    Public DisplayHistogramOrder As Byte = 0
    Public DisplayHistogramType As Byte = 0

    ''' <summary>
    ''' Returns how much must be added to DimensionWidth to reach the next multiple of 4, a value
    ''' from 0 to 3. Int floors the quotient. Width 10 gives Quoziente 2 and 2*4+4-10 = 2. Width 12
    ''' gives 3*4+4-12 = 4, which is turned into 0 because the width is already aligned.
    ''' </summary>
    Public Function PixelAggiunti(ByRef DimensioneWidth As Integer) As Integer
        Dim Quoziente As Short = CShort(Int(DimensioneWidth / 4))
        Dim Aggiunti As Short = CShort(Quoziente * 4 + 4 - DimensioneWidth)
        If Aggiunti = 4 Then Aggiunti = 0
        Return Aggiunti
    End Function

    Sub ConvertToGray(ByRef Image As Short)
    End Sub
    Sub CreaMatriceElaborazione()
        ' ReDim without Preserve throws away the old contents. The inclusive bounds give Width+1
        ' by Height+1 cells, so indices equal to the width or the height are valid.
        ReDim MatriceElaborazione(0 To OriginalBitmap.Width, 0 To OriginalBitmap.Height)
    End Sub

    ''' <summary>
    ''' Rebuilds every per-group and per-nucleus result array at its full size. Because ReDim is
    ''' used without Preserve, every result already stored in these arrays is lost, so call it only
    ''' before a new analysis starts.
    ''' </summary>
    Public Sub RidimensionaArrays()
        'Rem necessario al fine di consentire la chiamata alla
        'funzione di trasformazione in analisi singole!
        NumeroMassimoAOI = 60
        NumeroMassimoPuntiAOI = 7500
        ' The local copy keeps the value 60 for the two file-name tables below, before it is
        ' lowered to 3 further down.
        Dim NumMaxAOI As Integer = NumeroMassimoAOI
        ' MaxPuntiProfilo follows the AOI point limit only when FormAttivo is 1; otherwise it
        ' keeps whatever value it already had.
        If FormAttivo = 1 Then MaxPuntiProfilo = NumeroMassimoPuntiAOI
        ReDim NomeFileSequenzaDiElaborazione(0 To NumMaxGruppi, 0 To NumMaxAOI)
        ReDim NomeFileImageDataContatoreAutomatico(0 To NumMaxGruppi, 0 To NumMaxAOI)
        ReDim AreaNucleareVideo(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim NomeFileElaborato(0 To NumMaxGruppi)
        ' From here on, NumMaxAOI is 3, so the second dimension of RisultatoSomma runs from 0 to
        ' 3, while the file-name tables above still run from 0 to 60.
        NumMaxAOI = 3
        ReDim ContatoreCerchi(0 To NumMaxGruppi)
        ReDim AreaNucleo(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim Perimetro(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim DiametroMinimo(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim DiametroMassimo(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim AspectRatio(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim Roundness(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        'definizione arrays intensitadi grigio
        ReDim GLMinimo(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim GLMassimo(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim GLMedio(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        'definizione arrays livelli medi di Red Green e Blue
        ReDim LRedMedio(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim LGreenMedio(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim LBlueMedio(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        'definizione arrays DO integrata
        ReDim ODIntegrataGL(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim ODIntegrataRed(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim ODIntegrataGreen(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim ODIntegrataBlue(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        'definizione arrays SDOD
        ReDim PiccoGL(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim PiccoRed(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim PiccoGreen(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim PiccoBlue(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        'definizione arrays DOM
        ReDim DensitaOtticaMediaGL(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim DensitaOtticaMediaRed(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim DensitaOtticaMediaGreen(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim DensitaOtticaMediaBlue(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        'definizione arrays SD ODGL
        ReDim SDODGL(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim SDODRed(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim SDODGreen(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        ReDim SDODBlue(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        'definizione arrays flag
        ReDim FlagEsclusioneNucleo(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        'definizione arrays flag
        ReDim FlagCancellazioneNucleo(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei)
        'definizione arrays risultati analitici
        ReDim RisultatoSomma(0 To NumMaxGruppi, 0 To NumMaxAOI, 0 To NumMaxNumeriNellaRiga)
        ReDim RisultatoAnalitico(0 To NumMaxGruppi, 0 To NumeroMassimoNuclei, 0 To NumMaxNumeriNellaRiga)
        ReDim NumeroRisultatiAnalitici(0 To NumMaxGruppi)
        'definizione arrays aree nucleari video
        ReDim AreaNucleareTotaleGrezza(0 To NumMaxGruppi)
        ReDim AreaNucleareTotaleCorretta(0 To NumMaxGruppi)
        ReDim AreaCitoplasmaticaTotale(0 To NumMaxGruppi)
        'definizione array arrays somme e medie
        ReDim SommaMedia1(0 To 9)
        ReDim SommaMedia2(0 To 9)
        ReDim ValoreMinimo(0 To NumMaxGruppi, 0 To 9)
        ReDim ValoreMassimo(0 To NumMaxGruppi, 0 To 9)
        ReDim Sd(0 To NumMaxGruppi, 0 To 9)
        ReDim MisuraMedia(0 To NumMaxGruppi, 0 To 9)
    End Sub

    ''' <summary>
    ''' Shows a message box and turns the button pressed into a number. CStr on the MsgBoxResult
    ''' gives its numeric text, so OK returns 1 and Cancel returns 2. For any TipoMessaggio other
    ''' than 0 or 1 no box is shown, and the empty Ritorno is passed to MyVal.
    ''' </summary>
    Public Function DisplayMessaggio(ByVal TestoMessaggio As String, ByVal TipoMessaggio As Short) As Short
        'visualizza messaggio sotto forma di MsgBox
        'TipoMessaggio = 0 : solo messaggio
        'TipoMessaggio = 1 : valore restituito 1 se si clicca Ok, 2 se si clicca Cancel

        Dim Testo As String
        Dim Ritorno As String = ""
        Testo = Trim(TestoMessaggio)
        ' DoEvents lets pending window messages run first, so forms are repainted before the modal
        ' box blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()
        Select Case TipoMessaggio
            Case 0
                Ritorno = CStr(MsgBox(Testo, vbOKOnly, ""))
            Case 1
                Ritorno = CStr(MsgBox(Testo, vbOKCancel, ""))
        End Select
        Return CShort(MyVal(Ritorno))
    End Function

    ''' <summary>
    ''' A zero divisor gives 0 instead of infinity or NaN, so for example Divisione(5, 0) returns 0.
    ''' The arguments are ByRef but are only read, never changed.
    ''' </summary>
    Public Function Divisione(ByRef Dividendo As Single, ByRef Divisore As Single) As Single
        If Divisore = 0 Then
            Divisione = 0
        Else
            Divisione = Dividendo / Divisore
        End If
    End Function

    ''' <summary>
    ''' If the check raises an error, the handler returns True, so callers treat the folder as
    ''' existing and go on.
    ''' </summary>
    Public Function MyDirExists(ByVal InputDir As String) As Boolean
        On Error GoTo errore

        MyDirExists = System.IO.Directory.Exists(InputDir)
        Exit Function

errore:
        MyDirExists = True

    End Function

    ''' <summary>
    ''' Copies the size of OriginalBitmap into the page-size globals. It then resets the working
    ''' rectangle (Cima, Fondo, Sinistra, Destra) to cover the whole image, so any earlier narrower
    ''' region is dropped.
    ''' </summary>
    Public Sub GetInfoImmagine()
        'ridefinizione dimensioni immagine
        LarghezzaImmaginePrincipale = OriginalBitmap.Width
        AltezzaImmaginePrincipale = OriginalBitmap.Height
        'ridefinizione dimensioni immagine
        'Rem solo le size di pagina sono cambiate
        DestraDoc = CShort(OriginalBitmap.Width)
        FondoDoc = CShort(OriginalBitmap.Height)
        'ridefinizione dimensioni immagine
        'ridefinizione dimensioni immagine
        Cima = 0
        Fondo = FondoDoc
        Sinistra = 0
        Destra = DestraDoc
        'ridefinizione dimensioni immagine
    End Sub

    ''' <summary>
    ''' Reads the bits of a signed Integer as an unsigned 32-bit value. The low 31 bits are
    ''' converted directly. When the Integer is widened to Long for the And with 2147483648, its
    ''' sign bit carries across, so a negative input adds 2^31. For example, -1 gives 2147483647 +
    ''' 2147483648 = 4294967295, while 5 stays 5.
    ''' </summary>
    Public Function ULongToDouble(ByVal [Ulong] As Integer) As Double
        ' In VB.Net UInt32 is Unsigned and Int32 is signed.
        ' If Unsigned > 2147483647, then cast Unsigned to Signed then to Double.
        ' else Cast Unsigned directly to Double.

        Dim Temp As Double = CType(([Ulong] And 2147483647), Double)
        If (([Ulong] And 2147483648) <> 0) Then
            Temp += 2147483648.0
        End If

        Return Temp

    End Function

    ''' <summary>
    ''' Asks an OK/Cancel question through DisplayMessaggio and returns 1 for OK or 2 for Cancel.
    ''' The answer is also left in the shared rit.
    ''' </summary>
    Public Function ShowIstogram(ByRef Messaggio As String) As Short
        ' parametri finestra
        rit = 0 ' per default
        Dim LargFinestra, AltFinestra As Short
        Dim XFinestra, YFinestra As Short
        LargFinestra = CShort(300)
        AltFinestra = CShort(200)
        'posizion lato basso , al centro dello schermo
        YFinestra = CShort(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - AltFinestra)
        XFinestra = CShort(CShort(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 2) - (LargFinestra / 2))
        rit = DisplayMessaggio(Messaggio, 1)
        Return rit
    End Function

    ''' <summary>
    ''' Deletes each FileDat and FileBmpTmp file that exists. ContatoreErrori is 1 only while a Kill
    ''' is running, so a failed deletion resumes at the next line and that file is simply skipped.
    ''' </summary>
    Public Sub CancellazioneInizialeFilesTMP()
        On Error GoTo errore
        Dim ContatoreErrori As Byte = 0

        If File.Exists(FileDat1) Then
            ContatoreErrori = 1
            Kill(FileDat1)
            ContatoreErrori = 0
        End If
        If File.Exists(FileDat2) Then
            ContatoreErrori = 1
            Kill(FileDat2)
            ContatoreErrori = 0
        End If
        If File.Exists(FileDat3) Then
            ContatoreErrori = 1
            Kill(FileDat3)
            ContatoreErrori = 0
        End If
        ' Checking FileDat3 a second time does nothing if the first Kill succeeded, because
        ' File.Exists then returns False.
        If File.Exists(FileDat3) Then
            ContatoreErrori = 1
            Kill(FileDat3)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp01) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp01)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp02) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp02)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp03) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp03)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp04) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp04)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp05) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp05)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp06) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp06)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp07) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp07)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp08) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp08)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp09) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp09)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp10) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp10)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp11) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp11)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp12) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp12)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp13) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp13)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp14) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp14)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp15) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp15)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp16) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp16)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp17) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp17)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp18) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp18)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp19) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp19)
            ContatoreErrori = 0
        End If
        If File.Exists(FileBmpTmp20) Then
            ContatoreErrori = 1
            Kill(FileBmpTmp20)
            ContatoreErrori = 0
        End If
        Exit Sub

errore:
        ' Error 76 (path not found) is tested before ContatoreErrori, so if it happens during a
        ' Kill the user is asked to set the paths and the remaining files are not deleted.
        If Err.Number = 76 Then
            TestoMessaggio = "N.B.: Impostare i percorsi dei files."
            rit = DisplayMessaggio(TestoMessaggio, 0)
        Else
            ' Any other error outside a Kill beeps, shows the error text with the routine name,
            ' and then End stops the whole application.
            If ContatoreErrori = 1 Then Resume Next
            Beep()
            TestoMessaggio = UCase$(ErrorToString(Err.Number)) + " (CancellazioneInizialeFilesTMP)"
            rit = DisplayMessaggio(TestoMessaggio, 0)
            End
        End If
    End Sub

    ''' <summary>
    ''' Deletes the same set of temporary files in one pass, without the per-file counter. Segnale
    ''' stays 2 for the whole sweep and is reset to 0 only when the sweep finishes; Segnale is
    ''' shared, so other code can see the value left behind.
    ''' </summary>
    Public Sub CancellazioneOrdinariaFilesTMP()
        On Error GoTo errore

        ' ----------------------------------------------------------
        'il segnale serve per individuare quale dei seguenti errore
        'si è verificato in caso di errore ed è settato subito
        'dopo l'evento della cancellazione del file in questione.
        'se il segnale è 1 e 53 significa che ho cancellato un file
        'che ancora non era stato creato e va rivisto il puntatore
        'se il segnale è 2 e 55 significa che ho cancellato senza
        'che fosse correttamente chiuso un file precedente e va
        'rivisto il controllo del puntatore alla cancellazione
        '-------------------------------------------------------------

        Segnale = 2
        If File.Exists(FileDat1) Then Kill(FileDat1)
        If File.Exists(FileDat2) Then Kill(FileDat2)
        If File.Exists(FileDat3) Then Kill(FileDat3)
        If File.Exists(FileBmpTmp01) Then Kill(FileBmpTmp01)
        If File.Exists(FileBmpTmp02) Then Kill(FileBmpTmp02)
        If File.Exists(FileBmpTmp03) Then Kill(FileBmpTmp03)
        If File.Exists(FileBmpTmp04) Then Kill(FileBmpTmp04)
        If File.Exists(FileBmpTmp05) Then Kill(FileBmpTmp05)
        If File.Exists(FileBmpTmp06) Then Kill(FileBmpTmp06)
        If File.Exists(FileBmpTmp07) Then Kill(FileBmpTmp07)
        If File.Exists(FileBmpTmp08) Then Kill(FileBmpTmp08)
        If File.Exists(FileBmpTmp09) Then Kill(FileBmpTmp09)
        If File.Exists(FileBmpTmp10) Then Kill(FileBmpTmp10)
        If File.Exists(FileBmpTmp11) Then Kill(FileBmpTmp11)
        If File.Exists(FileBmpTmp12) Then Kill(FileBmpTmp12)
        If File.Exists(FileBmpTmp13) Then Kill(FileBmpTmp13)
        If File.Exists(FileBmpTmp14) Then Kill(FileBmpTmp14)
        If File.Exists(FileBmpTmp15) Then Kill(FileBmpTmp15)
        If File.Exists(FileBmpTmp16) Then Kill(FileBmpTmp16)
        If File.Exists(FileBmpTmp17) Then Kill(FileBmpTmp17)
        If File.Exists(FileBmpTmp18) Then Kill(FileBmpTmp18)
        If File.Exists(FileBmpTmp19) Then Kill(FileBmpTmp19)
        If File.Exists(FileBmpTmp20) Then Kill(FileBmpTmp20)
        Segnale = 0
        Exit Sub

errore:
        ' When the paths are empty, error 76 ends the routine quietly, leaves the remaining files
        ' in place and leaves Segnale at 2.
        If Err.Number = 76 Then ' se path vuoti
            Exit Sub
        Else
            If Segnale = 1 And Err.Number = 53 Then Resume Next
            ' While Segnale is 2, error 55 (file already open) resumes at the next line, so that
            ' file is left on disk and the sweep goes on. Segnale is 2 for this whole sweep, so
            ' the error 53 check on the line above never matches here.
            If Segnale = 2 And Err.Number = 55 Then Resume Next
            ' Any error not handled above beeps, shows a message and ends the program with End.
            Beep()
            TestoMessaggio = UCase$(ErrorToString(Err.Number)) + " (CancellazioneOrdinariaFilesTMP)"
            rit = DisplayMessaggio(TestoMessaggio, 0)
            End
        End If
    End Sub

    ''' <summary>
    ''' Pads At on the left with zeros up to Lunnum characters. For example, "7" with 3 becomes
    ''' "007". If At is already longer, the loop from 1 to a negative bound runs zero times and At
    ''' is returned as it is, not shortened.
    ''' </summary>
    Public Function CompletaNumero(ByVal At As String, ByVal Lunnum As Integer) As String
        ' completa il numero con 0 come primo carattere
        Dim i As Integer
        Dim LungheRegAt, Lung As Integer
        LungheRegAt = Lunnum

        Lung = Len(At)
        If LungheRegAt = Lung Then
            CompletaNumero = At
            Exit Function
        Else
            For i = 1 To LungheRegAt - Lung
                At = "0" & At
            Next i
            CompletaNumero = At
        End If
    End Function

#Region "Funzioni_di_Trasposizione"

    ''' <summary>
    ''' Returns a new array in which element (r, c) of arr is stored at (c, r); arr itself is not
    ''' changed. A 0..1 by 0..2 input becomes a 0..2 by 0..1 result, so arr(1,2) ends up in
    ''' temp(2,1).
    ''' </summary>
    Public Function TransposeMatrix1(ByVal arr As Byte(,)) As Byte(,)
        Dim X As Long
        Dim Y As Long
        Dim I As Long
        Dim J As Long
        Dim Riga, Colonna As Long
        X = LBound(arr, 1)
        Y = UBound(arr, 1)
        I = LBound(arr, 2)
        J = UBound(arr, 2)
        'create new array
        Dim temp(J, Y) As Byte
        'transpose the array
        For Riga = X To Y
            For Colonna = I To J
                temp(Colonna, Riga) = arr(Riga, Colonna)
            Next Colonna
        Next Riga
        TransposeMatrix1 = temp
    End Function

#End Region

End Module
