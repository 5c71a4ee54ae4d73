' Manages one page of the automatic lymphocyte counter: it checks image file names against the
' configured labels, runs region isolation on the thresholded bitmap, and records measured
' rectangles. OttieniNomiFileContatoreAutomaticoStabilo resolves the image, image-data and area
' file names for the current case and page, and sets the reference cell area.
' ClonezzillaFormStabilo rebuilds MatriceImSoglia from BitmapConSoglia, counts regions, and writes
' the filtered pixels back. Rectangles measured in the magnifier accumulate in the Loc arrays.
' ChiudiFinestraIngrandimento appends them to the Glob arrays, which
' CheckRettangoliSovrappostiGlobal scans, and saves them through SalvaFileAreeLinfocitarie.
Option Compare Text

Imports System.Windows.Forms.Application
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing        'x Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.IO.MemoryStream
Imports System.Security.Permissions
Imports System.Runtime.Serialization.Formatters.Binary

Imports Microsoft.VisualBasic
Imports System.Threading
Imports VB = Microsoft.VisualBasic

Partial Public Class FormStabilo
    Inherits System.Windows.Forms.Form

#Region "SubFunctions"
    ''' <summary>
    ''' Returns True when any integer point of the new rectangle also lies in one of the stored
    ''' global rectangles, with all bounds inclusive. Stored rectangles are 1-based, from index 1 to
    ''' NumeroRettangoliMisuratiGlob. Work grows with the product of the two areas. For example,
    ''' stored (10,10)-(20,20) and new (20,5)-(30,15) share the point (20,10), so the result is
    ''' True. A new rectangle with XMinNew &gt; XMaxNew never matches.
    ''' </summary>
    Public Function CheckRettangoliSovrappostiGlobal(ByVal XMinNew As Integer, ByVal YMinNew As Integer, ByVal XMaxNew As Integer, ByVal YMaxNew As Integer) As Boolean
        ' viene eseguito subito prima di misurare un nuovo rettangolo. nel caso in cui si rilevi una sovrapposizione tra il nuovo rettangolo e uno già rilevato, i punti vengono scartati.
        CheckRettangoliSovrappostiGlobal = False
        ' With no stored rectangles nothing can overlap, so the result stays False.
        If NumeroRettangoliMisuratiGlob = 0 Then Exit Function
        Dim X As Integer
        Dim Y As Integer
        Dim w As Integer
        Dim z As Integer
        Dim XX As Integer
        Dim yy As Integer
        Dim XPrev1 As Integer
        Dim XPrev2 As Integer
        Dim YPrev1 As Integer
        Dim YPrev2 As Integer
        For X = 1 To NumeroRettangoliMisuratiGlob
            XPrev1 = ArrayX1Glob(X)
            XPrev2 = ArrayX2Glob(X)
            YPrev1 = ArrayY1Glob(X)
            YPrev2 = ArrayY2Glob(X)
            For Y = XPrev1 To XPrev2
                For w = YPrev1 To YPrev2
                    For XX = XMinNew To XMaxNew
                        For yy = YMinNew To YMaxNew
                            ' Y and w walk the stored rectangle's X and Y ranges, and XX and yy
                            ' walk the new one's, so equality means the same pixel is in both.
                            If Y = XX And w = yy Then
                                CheckRettangoliSovrappostiGlobal = True
                                Exit Function
                            End If
                        Next
                    Next
                Next
            Next
        Next
    End Function
#End Region

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' While the magnified window is open, closing is refused, so rectangles still held in the
        ' Loc arrays are not skipped.
        If IngrandimentoOn Then
            Beep()
            MsgFormMessage = "WARNING: YOU MUST CLOSE MAGNIFIED WINDOW" & vbLf & vbLf & "(RIGHT-CLICK OR PRESS Esc KEY)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        Else
            If FlagStabiloIsCalledByAutomorf Then
                ' The area file is written only when at least one rectangle was merged into the
                ' Glob arrays.
                If NumeroRettangoliMisuratiGlob > 0 Then SalvaFileAreeLinfocitarie(FlagAnalysisType)
                FlagStabiloIsCalledByAutomorf = False
                Me.Close()
            Else
                MsgFormMessage = "WARNING: F5 COMMAND IS DISABLED"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
            End If
        End If
    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")>
    Private Sub ClonezzillaFormStabilo()

        ' Any runtime error jumps to the handler at the end, which only resets the cursor and
        ' closes the wait windows. The page is then left as it was at the failing step.
        On Error GoTo ErroreCloneAndRangeSelect

        Dim IIX As Integer
        Dim IIY As Integer
        Dim CurPixelLoc As Color
        Dim CurPixelValueLoc As Byte

        Dim ColoreLinfocitiTrovati As Color

        Dim x0 As Integer
        Dim y0 As Integer
        Dim x1 As Integer
        Dim y1 As Integer

        ' inizializzazione delle variabili x0, y0, x1 ed y1, che delimitano l'area di working
        ColoreLinfocitiTrovati = ImpostaColoreLinfocitiTrovati()
        ' The working area is the whole thresholded bitmap, from (0,0) to (Width-1, Height-1).
        x0 = 0
        y0 = 0
        x1 = BitmapConSoglia.Width - 1
        y1 = BitmapConSoglia.Height - 1

        Dim FormAtt As New FormAttendereNew
        TipoFormAttendere = 2
        FormAtt.Show()
        Application.DoEvents()

        ' creazione di una copia della zona di working

        Dim RettCopy As New Rectangle(x0, y0, Math.Abs(x1 - x0) + 1, Math.Abs(y1 - y0) + 1)
        ' The copy keeps the source pixel format, so the later GetPixel and SetPixel round trip
        ' does not convert colours.
        Dim FMTCopy As System.Drawing.Imaging.PixelFormat = BitmapConSoglia.PixelFormat
        Dim DisplayBitmapPreClone As Bitmap = BitmapConSoglia.Clone(RettCopy, FMTCopy)
        Dim MaxBitMapWidth As Integer = DisplayBitmapPreClone.Width
        Dim MaxBitMapHeight As Integer = DisplayBitmapPreClone.Height

        ' controllo dei pixel della nuova bitmap e assegnazione del relativo valore nella MatriceImSoglia

        ReDim MatriceImSoglia(MaxBitMapWidth, MaxBitMapHeight)

        ' The matrix is filled 1-based: pixel (IIX,IIY) goes to cell (IIX+1, IIY+1). ReDim with
        ' upper bounds Width and Height leaves row and column 0 unused. A pixel for which
        ' CheckPixelColorMask returns 0 becomes 3, and every other pixel becomes 1.
        For IIX = 0 To MaxBitMapWidth - 1
            For IIY = 0 To MaxBitMapHeight - 1

                CurPixelLoc = DisplayBitmapPreClone.GetPixel(IIX, IIY)
                CurPixelValueLoc = CheckPixelColorMask(CurPixelLoc, ColoreAreeMyMASK, ColoreLinfocitiTrovati)

                If CurPixelValueLoc = 0 Then
                    MatriceImSoglia(IIX + 1, IIY + 1) = 3
                Else
                    MatriceImSoglia(IIX + 1, IIY + 1) = 1
                End If

            Next IIY
        Next IIX

        ' parametri base per l'operazione di decontaminazione e isolamento delle regioni

        BitmapWidth = MaxBitMapWidth
        BitmapHeight = MaxBitMapHeight

        ' The region-counting row count equals the bitmap width, because the matrix's first index
        ' is X.
        NumeroRigheContaRegioniGlob = BitmapWidth

        ' FlagIsolaRegioniType selects the isolation routine, and NumReg is read right afterwards.
        ' A value other than 0 or 1 runs neither routine and leaves NumReg unchanged.
        Select Case FlagIsolaRegioniType
            Case 0
                IsolaRegioniOLD()
            Case 1
                IsolaRegioniNEW()
        End Select

        ' Zero regions ends the run here: the pre-clone bitmap is disposed and BitmapConSoglia is
        ' left untouched.
        If NumReg = 0 Then
            Cursor.Current = Cursors.Default

            ChiudiFormMessage()
            Application.DoEvents()
            Beep()
            MsgFormMessage = "WARNING: NO CELL FOUND"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            DisplayBitmapPreClone.Dispose()

            FormAtt.Close()
            Application.DoEvents()
            Exit Sub

        End If

        ' alert sulla presenza di almeno una regione  (potrebbero essercene anche di fuori range analitico, ma almeno ce n'è una!!!!!)

        Dim RegRect1 As New Rectangle(0, 0, MaxBitMapWidth, MaxBitMapHeight)
        ' A second clone becomes the new DisplayBitmapBase. The magnifier is repointed before the
        ' old image is disposed, so it never shows a disposed bitmap.
        Dim DisplayBitmapForClone As Bitmap = DisplayBitmapPreClone.Clone(RegRect1, FMTCopy)
        DisplayBitmapPreClone.Dispose()
        Dim DisplayBitmapBasePrec As Image = DisplayBitmapBase
        DisplayBitmapBase = DisplayBitmapForClone
        If DisplayBitmapBasePrec IsNot Nothing Then
            If IngrandimentoBase.Image Is DisplayBitmapBasePrec Then IngrandimentoBase.Image = DisplayBitmapBase
            DisplayBitmapBasePrec.Dispose()
        End If
        ' updatelista regioni, cringione, e copia  con filtraggio-inversione dei colori dei pixel fuori dall'intervallo analitico.
        NumReg = CommonUpdateRegioni(DisplayBitmapForClone, ColoreLinfocitiTrovati)
        ' controllo numero regioni trovate in uscita
        If NumReg = 0 Then

            Cursor.Current = Cursors.Default

            ChiudiFormMessage()
            Application.DoEvents()
            Beep()
            MsgFormMessage = "WARNING: ALL CELLS ARE OUT OF SIZE RANGE"
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            FormAtt.Close()
            Application.DoEvents()
            Exit Sub

        End If

        'calcolo area lisimetrica e x-valid dell'immagine mediante metodo videata attiva
        AreaLinfocitariaTotaleVideataAttiva = OttieniAreaTotaleLinfocitiIdentificati()
        ' NumReg is nonzero at this point, so the mean area below cannot divide by zero. For
        ' example, a total of 1200 over 8 cells shows 150.
        NumeroLinfocitiMisuratiVideataAttiva = NumReg

        'visualizzazione area media lisimetrica  (area media cellulare)

        If x0 < 0 Then x0 = 0
        If x0 > DisplayBitmapBase.Width - 1 Then x0 = DisplayBitmapBase.Width - 1

        If x1 < 0 Then x1 = 0
        If x1 > DisplayBitmapBase.Width - 1 Then x1 = DisplayBitmapBase.Width - 1

        If y0 < 0 Then y0 = 0
        If y0 > DisplayBitmapBase.Height - 1 Then y0 = DisplayBitmapBase.Height - 1

        If y1 < 0 Then y1 = 0
        If y1 > DisplayBitmapBase.Height - 1 Then y1 = DisplayBitmapBase.Height - 1

        ' The mean area is rounded by ArrotondaADueCifre and followed by the micron and power
        ' characters for the square-micron unit.
        At = ArrotondaADueCifre(Trim(Str(AreaLinfocitariaTotaleVideataAttiva / NumeroLinfocitiMisuratiVideataAttiva))) & " " & MicronChar & PotenzaChar

        Label2.Text = Trim(Str(NumeroLinfocitiMisuratiVideataAttiva))
        Label5.Text = At


        ' passaggio diretto delle aree di working dalla seconda alla prima bitmap,con il prevedibile effetto di sostituzione al colore originale del rosso modificato  

        For IIX = 0 To MaxBitMapWidth - 1
            For IIY = 0 To MaxBitMapHeight - 1
                CurPixelLoc = DisplayBitmapForClone.GetPixel(IIX, IIY)
                BitmapConSoglia.SetPixel(IIX, IIY, CurPixelLoc)
            Next IIY
        Next IIX


        ImmagineFormStabilo.Image = BitmapConSoglia

        Application.DoEvents()

        Cursor.Current = Cursors.Default

        ChiudiFormMessage()
        Application.DoEvents()

        FormAtt.Close()
        Application.DoEvents()

        Exit Sub

' The wait form and message are closed here too, so a failure does not leave them on screen.
ErroreCloneAndRangeSelect:

        Cursor.Current = Cursors.Default

        ChiudiFormMessage()
        Application.DoEvents()

        FormAtt.Close()
        Application.DoEvents()

    End Sub

    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        If IngrandimentoOn Then Beep() : Exit Sub    ' NEW 18/04/2011
        If IngrandimentoOn Then Beep() : Exit Sub    ' NEW 18/04/2011
        ' The picture box is hidden while the AOI dialog runs and is shown and focused again
        ' afterwards.
        ImmagineFormStabilo.Visible = False
        Application.DoEvents()
        AttivaSelezioneAOI()
        ImmagineFormStabilo.Visible = True
        ImmagineFormStabilo.Focus()
        Application.DoEvents()
    End Sub

    Private Sub AttivaSelezioneAOI()

        ' LoadImageData reads the image-data file, so it is created first when missing.
        If FileExists(NomeFileImageData) = False Then InizializzaFileImageData()
        LoadImageData(0)

        ' FormAOI is modal, and this form stays hidden until it closes.
        Me.Visible = False
        Dim ZZZ As New FormAOI
        ZZZ.ShowDialog()
        Me.Visible = True
        ' The flag is set only for this save and cleared right after, so it reaches
        ' SaveImageData(0) and nothing else.
        FlagJumpLetturaParteInizialeFile = True
        SaveImageData(0)
        FlagJumpLetturaParteInizialeFile = False

        ' The page image is reloaded from disk and passed through OperazioniFinaliStabilo before
        ' display, and the line point counter restarts at zero.
        BitmapAOI = CaricaBitmapImmagineFormStabilo(NomeImmagineContatoreAutomatico)
        OperazioniFinaliStabilo(1, BitmapAOI)
        ImmagineFormStabilo.Image = BitmapAOI
        ContatorePuntiNellaLinea = 0

        Label4.Text = Trim(Str(ContaAOI))
        Label16.Text = Trim(Str(ContaSelezioniColori))

        Button8.Text = "Set"
        Button8.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button8.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)


        ' Button9 is enabled only when at least one AOI is defined.
        If ContaAOI = 0 Then Button9.Enabled = False Else Button9.Enabled = True

        FlagStopDisplayAlternatoFormStabilo = True
    End Sub

#Region "Subroutine"
    Private Sub SettaBitmapIngrandimento()
        IngrandimentoBase.Image = DisplayBitmapBase
    End Sub
    Private Sub ChiudiFinestraIngrandimento()

        ' Closing the magnifier clears the selection and hides its window before the measured
        ' rectangles are merged.
        RettangoloSelezionato = Nothing

        IngrandimentoOn = False
        IngrandimentoBase.Visible = False
        ButtonCloseWindow.Visible = False
        Application.DoEvents()

        Dim PP As Integer
        Dim runningcontarettangolo As Integer
        If NumeroRettangoliMisuratiLoc > 0 Then
            ' The merge runs only when the combined count stays strictly below
            ' NumeroMassimoRettangoli. Otherwise the local rectangles are not copied. For example,
            ' with 3 global and 2 local rectangles, the local ones fill slots 4 and 5 and the
            ' global count becomes 5.
            If NumeroRettangoliMisuratiGlob + NumeroRettangoliMisuratiLoc < NumeroMassimoRettangoli Then
                runningcontarettangolo = NumeroRettangoliMisuratiGlob + 1

                For PP = 1 To NumeroRettangoliMisuratiLoc
                    ArrayNumeroLinfocitiRettangoloGlob(runningcontarettangolo) = ArrayNumeroLinfocitiRettangoloLoc(PP)
                    ArrayX1Glob(runningcontarettangolo) = ArrayX1Loc(PP)
                    ArrayY1Glob(runningcontarettangolo) = ArrayY1Loc(PP)
                    ArrayX2Glob(runningcontarettangolo) = ArrayX2Loc(PP)
                    ArrayY2Glob(runningcontarettangolo) = ArrayY2Loc(PP)
                    TotalAreaGlob(runningcontarettangolo) = TotalAreaLoc(PP)
                    runningcontarettangolo += 1
                Next
                NumeroRettangoliMisuratiGlob += NumeroRettangoliMisuratiLoc
            End If
        End If

        ' The area file is rewritten even when nothing was merged.
        SalvaFileAreeLinfocitarie(FlagAnalysisType)

        OttieniTotaliRettangoliVideataAttiva()

        ' Rectangle borders are drawn straight onto the bitmap the picture box is showing.
        Dim ZBitmap As Bitmap = DirectCast(ImmagineFormStabilo.Image, Bitmap)

        TracciaBordoRettangoliFormStabilo(ZBitmap)
        AggiornaTitoloFormStabilo()
        AggiornaLabelNumeroPagina()

        Application.DoEvents()
        ' The short pause after DoEvents gives the hidden controls time to repaint before focus
        ' returns to the image.
        Threading.Thread.Sleep(150)
        ImmagineFormStabilo.Focus()
    End Sub

#End Region

    Private Sub ButtonCloseWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCloseWindow.Click

        ChiudiFinestraIngrandimento()
        Application.DoEvents()

    End Sub

    Public Sub OttieniNomiFileContatoreAutomaticoStabilo()

        ' Both names depend on NumeroCasoInEsame and NumeroPaginaAttiva, so those must be set
        ' before calling.
        NomeImmagineContatoreAutomatico = NomeFileSequenzaDiElaborazione(NumeroCasoInEsame, NumeroPaginaAttiva)
        NomeFileImageData = NomeFileImageDataContatoreAutomatico(NumeroCasoInEsame, NumeroPaginaAttiva)

        Dim TestoScritta As String
        Dim TestoScritta2 As String

        Dim NomeFileStep1 As String

        Dim NomeFileStep2 As String

        NomeFileStep1 = UCase(OttieniNomeFile(NomeImmagineContatoreAutomatico))

        Dim X As Integer
        Dim XX As Byte

        Dim AreaTemp As Single

        ' The last three characters of the upper-cased file name are dropped, and Ext2GlobalString
        ' is appended to form the area file in PathFilesImmagini.
        NomeFileStep2 = MyLeft(NomeFileStep1, Len(NomeFileStep1) - 3)

        NomeFileAreaLinfocitaria = PathFilesImmagini & "\" & NomeFileStep2 & Ext2GlobalString

        ' The rectangle arrays are cleared before loading, so a page without an area file starts
        ' with no rectangles.
        SvuotaRidimensionaRettangoli()

        Dim CheckFile As Byte

        ' The area file is loaded only when LarghezzaImmagineOriginale is nonzero.
        If LarghezzaImmagineOriginale Then
            CheckFile = CaricaFileAreeLinfocitarie(FlagAnalysisType)
        End If

        Dim XXX As Byte

        XXX = NumeroAnticorpoNelNomeDelFile(NomeFileStep1)
        ' A name without a known antibody label stops the program after the message, because End
        ' follows.
        If XXX Then
            TestoScritta = Trim(UCase(Antibody(XXX)))
            Label21.Text = TestoScritta
        Else
            Beep()
            TestoScritta = "WARNING: MISMATCH BETWEEN SETUP ANTIBODY LABELS AND ANTIBODY LABELS OF FILES"
            TestoScritta2 = "CHECK <Start " & Freccia & " #1 Set folders and labels>.  YOU NEED TO RESTART " & ProgramGlobalString & "."
            MsgFormMessage = TestoScritta & vbLf & vbLf & TestoScritta2
            ButtonsFormMessage = 128 + 1
            ApriFormMessage(1)
            End
        End If

        XXX = 0

        ' Site labels 1 to 4 are tried in order, empty ones are skipped, and the first label found
        ' anywhere in the name is taken. The match ignores case.
        For X = 1 To 4
            TestoScritta = Trim(UCase(GlobalSiteString(X)))

            If TestoScritta <> "" Then
                If InStr(NomeFileStep1, TestoScritta, CompareMethod.Text) Then XXX = X : Exit For
            End If
        Next

        If XXX Then
            TestoScritta = Trim(UCase(GlobalSiteString(XXX)))
            Label19.Text = TestoScritta
        Else
            Beep()
            TestoScritta = "WARNING: MISMATCH BETWEEN SETUP SITE LABELS AND SITE LABELS OF FILES"
            TestoScritta2 = "CHECK <Start " & Freccia & " #1 Set folders and labels>.  YOU NEED TO RESTART " & ProgramGlobalString & "."
            MsgFormMessage = TestoScritta & vbLf & vbLf & TestoScritta2
            ButtonsFormMessage = 128 + 1
            ApriFormMessage(1)
            End
        End If

        XXX = 0

        ' Magnification labels 1 to 6 are matched the same way. The one found must also equal the
        ' active magnification TextIngrandimento, or the program ends.
        For X = 1 To 6
            TestoScritta = Trim(UCase(Magnification(X)))

            If TestoScritta <> "" Then
                If InStr(NomeFileStep1, TestoScritta, CompareMethod.Text) Then XXX = X : Exit For
            End If
        Next


        If XXX Then

            TestoScritta = Trim(UCase(Magnification(XXX)))

            If UCase(TextIngrandimento) <> TestoScritta Then

                Beep()
                TestoScritta = "WARNING: MISMATCH BETWEEN ACTIVE MAGNIFICATION AND MAGNIFICATION LABEL OF FILE"
                TestoScritta2 = "CHECK <Start " & Freccia & " #1 Set folders and labels>.  YOU NEED TO RESTART " & ProgramGlobalString & "."
                MsgFormMessage = TestoScritta & vbLf & vbLf & TestoScritta2
                ButtonsFormMessage = 128 + 1
                ApriFormMessage(1)
                End

            End If
        Else
            Beep()
            TestoScritta = "WARNING: MISMATCH BETWEEN ACTIVE MAGNIFICATION AND MAGNIFICATION LABEL OF FILE"
            TestoScritta2 = "CHECK <Start " & Freccia & " #1 Set folders and labels>.  YOU NEED TO RESTART " & ProgramGlobalString & "."
            MsgFormMessage = TestoScritta & vbLf & vbLf & TestoScritta2
            ButtonsFormMessage = 128 + 1
            ApriFormMessage(1)
            End

        End If

        ' Pixel format codes 1, 2, 5, 15 and 255 end the program, and every other code lets
        ' loading continue.
        Select Case CheckPixelFormatBitmapGlobal(NomeImmagineContatoreAutomatico)
            Case 1, 2, 5, 15, 255
                TestoScritta = "WARNING: INVALID INPUT FILE FORMAT"
                TestoScritta2 = "IMAGES MUST BE AT LEAST 24-BIT RGB (TRUE COLOR)"
                MsgFormMessage = TestoScritta & vbLf & vbLf & TestoScritta2
                ButtonsFormMessage = 128 + 1
                ApriFormMessage(1)
                End

            Case 3

            Case 4, 6, 7, 8

            Case 9

            Case 10

            Case 11

            Case 12

            Case 13

            Case 14

        End Select

        ' The default area is chosen in rising priority: the global default, then the antibody's
        ' CellMeanArea, then a nonzero reference lymphocyte area when
        ' FlagReferenceLymphocyteAreaSelection is above 1.
        AreaDefaultCelluleStabilo = AreaDefaultCellule
        X = NumeroAnticorpoNelNomeDelFile(NomeFileStep1)

        If X Then
            AreaDefaultCelluleStabilo = CellMeanArea(X)
        End If

        ' NEW 04/06/2018
        If FlagReferenceLymphocyteAreaSelection > 1 Then
            AreaTemp = OttieniAreaLinfocitaDiRiferimento(NomeImmagineContatoreAutomatico)
            If AreaTemp Then
                AreaDefaultCelluleStabilo = AreaTemp
            End If
        End If

        ' The automatic range is symmetric around AreaDefaultCelluleAutocount. For example, 100
        ' with AreaAutoFixedRange 30 gives 70 to 130.
        AutoLymphocyteRangeMin = AreaDefaultCelluleAutocount - AreaAutoFixedRange
        AutoLymphocyteRangeMax = AreaDefaultCelluleAutocount + AreaAutoFixedRange

    End Sub

End Class
