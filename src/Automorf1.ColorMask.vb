Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Color
Imports System.Drawing.Text
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.ApplicationServices
Partial Public Module Automorf1
    ''' <summary>
    ''' Returns True only for Nothing. No return type is declared, so the result is an Object
    ''' holding a Boolean.
    ''' </summary>
    Public Function TrapNullReferenceImage(ByVal InputImage As Image)
TrapNullReferenceImage = False
If InputImage Is Nothing Then TrapNullReferenceImage = True : Exit Function
End Function
Public Function TrapNullReferenceBitmap(ByVal InputBitmap As Bitmap)
TrapNullReferenceBitmap = False
If InputBitmap Is Nothing Then TrapNullReferenceBitmap = True : Exit Function
End Function
    ''' <summary>
    ''' Only in manual mode: each measured rectangle is analysed on its own copy, its processed
    ''' pixels are written back into bit, and TotalAreaGlob gets the area, -1 (no region) or -2
    ''' (colour present, no region formed).
    ''' </summary>
    Public Sub AggiornamentoGeneraleAreaRettangoli(ByRef bit As Bitmap)
        Dim coloreLoc, LocColore As Color
        Dim LocalBitmap, MyHalfBitmap As Bitmap
        Dim IsColore, LocPixRed As Byte
        Dim RisArea, ArrayPixPur As Double

        Dim XLoc, YLoc, LocBitmapWidth, LocBitmapHeight As Integer
        Dim LocPixX1, LocPixY1, LocPixX2, LocPixY2 As Integer
        Dim Indice As Integer
        Dim NumRectsInRange, NumRectsOutRange, NumRectsOutRangeLOC As UShort
        Dim NumeroLinfocitiRettangoloLOC As Integer

        Dim MyPixelFormat As Imaging.PixelFormat

        On Error GoTo MyTrap

        'Se siamo N ModoConta solo Immagine non elaborata 
        If FlagAnalysisType = 1 And NumeroRettangoliMisuratiGlob = 0 Then Exit Sub

        'Stabilisce quali sono i colori delle regioni liberate 
        LocColore = ImpostaColoreLinfocitiTrovati()
        'Stabilisce il reale formato dei pixel in modo da preservare la qualità dell'immagine
        MyPixelFormat = bit.PixelFormat

        ' NumeroRigheContaRegioniGlob is overwritten with each rectangle's width below, so it is
        ' restored from this copy on every exit, the error path included.
        NumeroLinfocitiRettangoloLOC = NumeroRigheContaRegioniGlob
        'Enhancement R 4.9.0 
        'ad ogni interruzione pgm deve essere aggiornato il file della soglia
        IsColore = CaricaFileAreeLinfocitarie(FlagAnalysisType)
        'DRABEMEX Rel.5.3.0 
        'Enhancement Rel.5.1.0 Calcolo Aree Rettangoli Definiti
        Select Case FlagAnalysisType
            Case 0    'CountMode = Automatic 
            Case 1    'CountMode = Manual 
                'Altro loop 
                For Indice = 1 To NumeroRettangoliMisuratiGlob

                    ' A skipped rectangle keeps its old TotalAreaGlob value, and the warning count
                    ' below still reads it.
                    If ArrayNumeroLinfocitiRettangoloGlob(Indice) = -1 Then Continue For

                    LocPixX1 = Math.Min(CInt(ArrayX1Glob(Indice)), CInt(ArrayX2Glob(Indice)))
                    LocPixY1 = Math.Min(CInt(ArrayY1Glob(Indice)), CInt(ArrayY2Glob(Indice)))
                    LocPixX2 = Math.Max(CInt(ArrayX1Glob(Indice)), CInt(ArrayX2Glob(Indice)))
                    LocPixY2 = Math.Max(CInt(ArrayY1Glob(Indice)), CInt(ArrayY2Glob(Indice)))

                    ' The origin is always the upper-left corner, and width and height are absolute
                    ' differences: X1 10, X2 50 gives width 40. Clone raises an error if the
                    ' rectangle leaves the bitmap, which goes to MyTrap.
                    Dim MyRectangle As Rectangle =
                        New Rectangle(LocPixX1,
                                      LocPixY1,
                                      Math.Abs(LocPixX2 - LocPixX1),
                                      Math.Abs(LocPixY2 - LocPixY1))
                    'Necessario il clone di Bit perchè individuare le singole regioni verrebbe alterato l'intera immagine
                    LocalBitmap = bit.Clone(MyRectangle, MyPixelFormat)
                    'Definisce i limiti x e y dell'immagine
                    LocBitmapWidth = LocalBitmap.Width
                    LocBitmapHeight = LocalBitmap.Height
                    'Crea Matrice Immagine con Soglia
                    ReDim MatriceImSoglia(LocBitmapWidth, LocBitmapHeight)

                    For XLoc = 0 To LocBitmapWidth - 1
                        For YLoc = 0 To LocBitmapHeight - 1
                            coloreLoc = LocalBitmap.GetPixel(XLoc, YLoc)
                            LocPixRed = CheckPixelColorMask(coloreLoc, ColoreAreeMyMASK, LocColore)
                            If LocPixRed = 0 Then
                                'Riempita con dato non significativo dai valori tutto il colore identificato
                                MatriceImSoglia(XLoc + 1, YLoc + 1) = 3
                            Else
                                'Riempita con dato significativo i pixel soglia da trattare 
                                MatriceImSoglia(XLoc + 1, YLoc + 1) = 1
                            End If
                        Next YLoc
                    Next XLoc
                    ' The globals take the rectangle's size before the isolation step runs.
                    BitmapWidth = LocBitmapWidth
                    BitmapHeight = LocBitmapHeight

                    'Redimensiona le righe di IsolaRegioni
                    NumeroRigheContaRegioniGlob = BitmapWidth

                    Select Case FlagIsolaRegioniType
                        Case 0
                            'Localizza le regioni con Flag Old
                            IsolaRegioniOLD()
                        Case 1
                            'Localizza le regioni con Flag New
                            IsolaRegioniNEW()
                    End Select
                    If NumReg = 0 Then
                        'Non ha trovato linfociti nel rettangolo analizzato
                        RisArea = -1
                    Else
                        'DRABEMEX Rel.5.2.1 
                        'Definitiva correzione definitiva bubble rettangoli pieni di linfociti 
                        Dim MyRectangleFullSize As Rectangle =
                            New Rectangle(0,
                                          0,
                                          LocBitmapWidth,
                                          LocBitmapHeight)

                        ' CommonUpdateRegioni works on this full copy. Its pixels then replace the
                        ' rectangle in bit: local (3,4) in a rectangle at (100,50) lands on
                        ' (103,54).
                        MyHalfBitmap = LocalBitmap.Clone(MyRectangleFullSize, MyPixelFormat)
                        'Effettua la localizzazione 
                        'DRABEMEX Rel.4.8.1 
                        'Nuova Soglia Relativa (da provare sul campo) NumReg e non NumRigheContaRegioni) 
                        NumReg = CommonUpdateRegioni(MyHalfBitmap, LocColore)
                        If NumReg = 0 Then
                            'CASO ECCEZIONALE: il colore identificato BGR come presente non ha posto in essere pix sufficient a formare una regione 
                            RisArea = -2
                        Else
                            'Correzione con Nuovo Num Linfociti 
                            ArrayNumeroLinfocitiRettangoloGlob(Indice) = NumReg
                            'Costruisce il rettangolo originariamente illuminato soltanto con le regioni trovate
                            'Nello IsolaRegioni gia' illuminate 
                            For XLoc = 0 To LocBitmapWidth - 1
                                For YLoc = 0 To LocBitmapHeight - 1
                                    'DRABEMEX Rel.5.2.1 
                                    coloreLoc = MyHalfBitmap.GetPixel(XLoc, YLoc)

                                    'DRABEMEX R 5.2.4 (pulizia) 
                                    bit.SetPixel(LocPixX1 + XLoc,
                                                 LocPixY1 + YLoc,
                                                 coloreLoc)
                                Next YLoc
                            Next XLoc
                            'Modifiche DRABEMEX Rel.4.7.3
                            RisArea = OttieniAreaTotaleLinfocitiIdentificati()
                        End If
                        MyHalfBitmap.Dispose()
                    End If
                    LocalBitmap.Dispose()
                    TotalAreaGlob(Indice) = RisArea
                Next Indice
        End Select

        SalvaFileAreeLinfocitarie(FlagAnalysisType)

        If FlagAnalysisType = 1 Then
            'DRABEMEX Rel. 6.0.0/B39 (6.0.0 finale) 
            For Indice = 1 To NumeroRettangoliMisuratiGlob
                ' Both -1 and -2 add to the out-of-range total. Positive areas are not counted.
                ArrayPixPur = TotalAreaGlob(Indice)
                If ArrayPixPur = -1 Then
                    'TotAreaMono Gli verrà sommato zero
                    NumRectsInRange = NumRectsInRange + 1
                Else
                    If ArrayPixPur = -2 Then
                        'TotAreaMono Gli verrà sommato zero
                        NumRectsOutRange = NumRectsOutRange + 1
                    End If
                End If
            Next Indice

            NumRectsOutRangeLOC = NumRectsInRange + NumRectsOutRange

            If NumRectsOutRangeLOC > 0 Then
                ' Only when every rectangle is out of range does the text say "ALL". Otherwise it
                ' gives the number, trimmed of the sign space Str$ adds: 2 of 5 gives "2
                ' RECTANGLE(S)".
                If NumRectsOutRangeLOC = NumeroRettangoliMisuratiGlob Then
                    Dt = "ALL RECTANGLES"
                Else
                    Dt = Trim(Str$(NumRectsOutRangeLOC)) & " RECTANGLE(S)"
                End If

                At = "WARNING: THE CELL AREA OF " & Dt & " IS OUT OF RANGE"
                Bt = "INFO: DATA FROM OUT-OF-RANGE RECTANGLES ARE ALWAYS EXCLUDED FROM THE COUNT"
                'DRABEMEX Rel.5.2.1 
                MsgFormMessage = At & vbLf & vbLf & Bt
                ButtonsFormMessage = 1
                ApriFormMessage(1)
            End If
        End If
        NumeroRigheContaRegioniGlob = NumeroLinfocitiRettangoloLOC
        Exit Sub
' Any error still saves the area file. Error 5 only warns and returns, and every other error warns
' and then ends the whole program.
MyTrap:
        NumeroRigheContaRegioniGlob = NumeroLinfocitiRettangoloLOC
        If LocalBitmap IsNot Nothing Then LocalBitmap.Dispose()
        If MyHalfBitmap IsNot Nothing Then MyHalfBitmap.Dispose()
        If Err.Number = 5 Then
            SalvaFileAreeLinfocitarie(FlagAnalysisType)
            MsgFormMessage = "WARNING: INCOMPLETE OPERATION"

            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        SalvaFileAreeLinfocitarie(FlagAnalysisType)
        MsgFormMessage = "WARNING: INCOMPLETE OPERATION"

        ButtonsFormMessage = 1
        ApriFormMessage(1)

        MsgRestartMyProgramBasic("")
        End
    End Sub
    ''' <summary>
    ''' Draws each AOI as a closed outline plus its number near the centre of its bounding box.
    ''' Reset AOIs (those listed in PosizioneAOIAzzerante) use the second pen and number colour.
    ''' </summary>
    Public Sub TracciaTutteLeAOI(ByVal FormMandante As Integer, ByRef Bit As Bitmap)

        Dim IndiceAOI, IndicePtrAOI As Integer
        Dim LocPixX1, LocPixY1, LocPixX2, LocPixY2 As Integer
        Dim LocPixX3, LocPixY3 As Integer
        'Enhancement Verify OIB 4.5
        Dim PixelXMin, PixelYMin As Short

        Dim MyGraphics As Graphics
        Dim MyBrushBLU As Pen
        Dim MyBrushBLACK As Pen

        'DRABEMEX Release 3.6
        On Error GoTo MyTrap

        ' With no AOI, only the image and labels are refreshed. FormMandante 4 is handled only on
        ' this path.
        If ContaAOI = 0 Then
            Select Case FormMandante
                Case 1
                    FormAutoCount.ImmagineFormAutoCount.Image = Bit
                    FormAutoCount.Label4.Text = Trim(Str(ContaAOI))
                    FormAutoCount.Label16.Text = Trim(Str(ContaSelezioniColori))
                Case 3
                    FormStabilo.ImmagineFormStabilo.Image = Bit
                Case 4
                    FormAOI.ImmagineAOI.Image = Bit
            End Select
            BitmapConSoglia = Bit
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        ' Width 1 for outlines, set back to 3 before a normal return.
        SpessoreLineaProfili = 1

        MyGraphics = Graphics.FromImage(Bit)
        MyBrushBLACK = New Pen(ColoreBordoAOINormali, SpessoreLineaProfili)
        MyBrushBLU = New Pen(ColoreBordoAOIAzzeranti, SpessoreLineaProfili)


        ColoreBordoAOINormali = Color.DarkGreen

        ColoreNumeroAOINormali = Color.Red

        ColoreBordoAOIAzzeranti = Color.Blue
        ColoreNumeroAOIAzzeranti = MyColoreGialloChiaro


        'New Rel.3.1
        Dim TracciaAOI As Byte

        For IndiceAOI = 1 To ContaAOI

            TracciaAOI = 1
            For IndicePtrAOI = 1 To NumeroAOIAzzeranti
                If IndiceAOI = PosizioneAOIAzzerante(IndicePtrAOI) Then
                    TracciaAOI = 2
                End If
            Next IndicePtrAOI

            'LINEE
            For IndicePtrAOI = 1 To NumeroPuntiAOI(IndiceAOI) - 1
                'Scrive le linee superiori
                LocPixX1 = MemoXAOI(IndiceAOI, IndicePtrAOI)
                LocPixX2 = MemoXAOI(IndiceAOI, IndicePtrAOI + 1)
                LocPixY1 = MemoYAOI(IndiceAOI, IndicePtrAOI)
                LocPixY2 = MemoYAOI(IndiceAOI, IndicePtrAOI + 1)
                If TracciaAOI = 1 Then
                    MyGraphics.DrawLine(MyBrushBLACK, LocPixX1, LocPixY1, LocPixX2, LocPixY2)
                Else
                    MyGraphics.DrawLine(MyBrushBLU, LocPixX1, LocPixY1, LocPixX2, LocPixY2)
                End If
            Next IndicePtrAOI
            'Uniamo il primo punto con l'ultimo 
            IndicePtrAOI = NumeroPuntiAOI(IndiceAOI)
            LocPixX1 = MemoXAOI(IndiceAOI, IndicePtrAOI)
            LocPixX2 = MemoXAOI(IndiceAOI, 1)
            LocPixY1 = MemoYAOI(IndiceAOI, IndicePtrAOI)
            LocPixY2 = MemoYAOI(IndiceAOI, 1)
            If TracciaAOI = 1 Then
                MyGraphics.DrawLine(MyBrushBLACK, LocPixX1, LocPixY1, LocPixX2, LocPixY2)
            Else
                MyGraphics.DrawLine(MyBrushBLU, LocPixX1, LocPixY1, LocPixX2, LocPixY2)
            End If
        Next IndiceAOI

        'VALORI AOI
        For IndiceAOI = 1 To ContaAOI

            TracciaAOI = 1
            For IndicePtrAOI = 1 To NumeroAOIAzzeranti
                If IndiceAOI = PosizioneAOIAzzerante(IndicePtrAOI) Then
                    TracciaAOI = 2
                End If
            Next IndicePtrAOI

            If NumeroPuntiAOI(IndiceAOI) = 0 Then Continue For
            'Scrive i valori Aree Trovate cercando il punto più in alto
            'Individua un punto in pixel appartenenti ad una specifica AOI 

            PixelXMin = 32000
            PixelYMin = 32000
            LocPixX3 = 0 : LocPixY3 = 0

            For IndicePtrAOI = 1 To NumeroPuntiAOI(IndiceAOI)
                X1 = MemoXAOI(IndiceAOI, IndicePtrAOI)
                Y1 = MemoYAOI(IndiceAOI, IndicePtrAOI)
                'Cerca il punto più a sinistra e più in alto della figura
                'Punti inferiori a sinistra della AOI
                If X1 < PixelXMin Then
                    PixelXMin = X1
                End If
                If Y1 < PixelYMin Then
                    PixelYMin = Y1
                End If

                'Rintraccia Punti Superiori a destra della AOI
                If X1 > LocPixX3 Then
                    LocPixX3 = X1
                End If
                If Y1 > LocPixY3 Then
                    LocPixY3 = Y1
                End If

            Next IndicePtrAOI
            'DRABEMEX Rel.4.7 
            MyCurrentX = PixelXMin + (LocPixX3 - PixelXMin) / 2 - 5
            MyCurrentY = PixelYMin + (LocPixY3 - PixelYMin) / 2 - 5

            'DRABEMEX Rel. 4.7 
            At = LTrim$(Str$(IndiceAOI))

            If TracciaAOI = 1 Then
                Dim StringToWrite As String
                StringToWrite = At
                Dim MyFont As Drawing.Font
                ' A font, brush and format are created for each label and disposed right after
                ' drawing.
                MyFont = New Drawing.Font("Microsoft serif", 16)
                Dim MyBrush As SolidBrush
                MyBrush = New SolidBrush(ColoreNumeroAOINormali)
                Dim MyFormat As StringFormat
                MyFormat = New StringFormat
                MyGraphics.DrawString(StringToWrite, MyFont, MyBrush, MyCurrentX, MyCurrentY, MyFormat)
                MyFont.Dispose()
                MyBrush.Dispose()
                MyFormat.Dispose()
            Else
                Dim StringToWrite As String
                StringToWrite = At
                Dim MyFont As Drawing.Font
                MyFont = New Drawing.Font("Microsoft serif", 16)
                Dim MyBrush As SolidBrush
                MyBrush = New SolidBrush(ColoreNumeroAOIAzzeranti)
                Dim MyFormat As StringFormat
                MyFormat = New StringFormat
                MyGraphics.DrawString(StringToWrite, MyFont, MyBrush, MyCurrentX, MyCurrentY, MyFormat)
                MyFont.Dispose()
                MyBrush.Dispose()
                MyFormat.Dispose()
            End If
        Next IndiceAOI

        Select Case FormMandante
            Case 1
                FormAutoCount.ImmagineFormAutoCount.Image = Bit
                FormAutoCount.Label4.Text = Trim(Str(ContaAOI))
                FormAutoCount.Label16.Text = Trim(Str(ContaSelezioniColori))
            Case 3
                FormStabilo.ImmagineFormStabilo.Image = Bit
        End Select
        BitmapConSoglia = Bit
        MyBrushBLACK.Dispose()
        MyBrushBLU.Dispose()
        MyGraphics.Dispose()
        SpessoreLineaProfili = 3
        System.Windows.Forms.Application.DoEvents()
        Exit Sub
' Any drawing error shows its message and ends the program.
MyTrap:
        'DRABEMEX Release 3.6
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (DrawAllAOI)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End
    End Sub
    'DRABEMEX Rel.7.0.0/B1.3 (Paradox) 
    Public Sub SalvaImmagineElaborata(ByRef Bit As Bitmap)

        ' Saves nothing when the flag is off, the name is empty, or the extension is not BMP, JPG
        ' or TIF. The extension match ignores case.
        If FlagSalvaImmagineElaborata = True And NomeFileImmagineElaborataGlobal <> "" Then

            'DRABEMEX Rel 3.8
            Select Case UCase(ActiveFileExt)
                Case "BMP"
                    Bit.Save(IO.Path.GetFullPath(NomeFileImmagineElaborataGlobal), System.Drawing.Imaging.ImageFormat.Bmp)
                Case "JPG"
                    Bit.Save(IO.Path.GetFullPath(NomeFileImmagineElaborataGlobal), System.Drawing.Imaging.ImageFormat.Jpeg)
                Case "TIF"
                    Bit.Save(IO.Path.GetFullPath(NomeFileImmagineElaborataGlobal), System.Drawing.Imaging.ImageFormat.Tiff)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Removes the last two system menu items by position (&amp;H400 by position, &amp;H1000
    ''' remove). On a standard menu these are Close and its separator, which also disables the
    ''' title-bar close button. Errors are ignored.
    ''' </summary>
    Public Sub DisableX(ByVal frm As System.Windows.Forms.Form)
        Dim hMenu As Integer
        Dim nCount As Integer
        'DRABEMEX Rel.4.9.2 
        On Error GoTo MyTrap

        'Get Handle of System menu
        hMenu = GetSystemMenu(frm.Handle.ToInt32, 0)
        'Get number of menu items
        nCount = GetMenuItemCount(hMenu)
        'Remove menu items 
        RemoveMenu(hMenu, nCount - 1, &H1000 Or &H400)
        RemoveMenu(hMenu, nCount - 2, &H1000 Or &H400)
        ' Redraw the menu bar 
        DrawMenuBar(frm.Handle.ToInt32)
        Exit Sub
MyTrap:
    End Sub
    ''' <summary>
    ''' Counts lines split by line feed. A trailing line feed adds no line: "A" &amp; vbLf &amp; "B"
    ''' gives 2, "A" &amp; vbLf gives 1, and an empty string gives 1.
    ''' </summary>
    Public Function GetRowsNumber(ByVal TestoMessaggio As String) As Short

        Dim pri As Integer
' Identifies the position of the first carriage return
pri = InStr(1, TestoMessaggio, Chr(&HA))
GetRowsNumber = 1
' The cycle stops when no further carriage return is found or it is the last character of the text
Do While pri <> 0 And pri < Len(TestoMessaggio)
    ' search for the next carriage return
    pri = InStr(pri + 1, TestoMessaggio, Chr(&HA))
    GetRowsNumber = GetRowsNumber + 1
Loop

End Function
''' <summary>
''' Returns the longest line split by line feed, the first one on a tie, or "" for empty text. Short
''' counters make text over 32767 characters overflow.
''' </summary>
Public Function GetRowsMaxString(ByVal M As String) As String

        Dim c, TestoRaderoNome, Carattere As String
        Dim a, w, pri, LenRigaMax As Short
        TestoRaderoNome = ""
        w = 0
        LenRigaMax = 0
        c = ""
        pri = Len(M)
        For a = 1 To pri
            ' "Carattere" contains the letter that is being examined
            Carattere = Mid(M, a, 1)
            Select Case Carattere
                Case vbLf
                    If w > LenRigaMax Then
                        LenRigaMax = w
                        TestoRaderoNome = c
                    End If
                    w = 0
                    c = ""
                Case Else
                    'w +1
                    w = w + 1
                    'Concatenazione della riga corrente
                    c = c & Carattere
            End Select
        Next a

        If w > LenRigaMax Then
            LenRigaMax = w
            TestoRaderoNome = c
        End If
        GetRowsMaxString = TestoRaderoNome
    End Function

    ''' <summary>
    ''' Returns 0 or 1 for one pixel. Mode 0 uses the RGB sum and the hue, saturation and lightness
    ''' limits. Otherwise the pixel is matched against the selected colours and exclusion masks,
    ''' then against the hue limits.
    ''' </summary>
    Public Function SetMyMASK(ByVal RedLoc As Byte, ByVal GreenLoc As Byte, ByVal BlueLoc As Byte) As Byte
        'PRIMO PIXEL

        'ricalcolo della soglia
        'DRABEMEX Rel.3.9
        'DRABEMEX Release 7.6.0 - 7.6.1 (7.6.1 MyRelease) 
        Dim Hue, Sat, Lit As Double
        Dim RGBSum As Integer
        Dim RosoCorretto As Integer
        ' Every call resets CutOffRGBSum to RGBSumBasic, so the sum test below always uses
        ' RGBSumBasic, whatever a settings file loaded into CutOffRGBSum.
        CutOffRGBSum = RGBSumBasic
        RosoCorretto = RedLoc
        ' Widened to Integer before adding, since a Byte sum overflows past 255. Example: 200 +
        ' 180 + 90 = 470.
        RGBSum = CInt(RedLoc) + CInt(GreenLoc) + CInt(BlueLoc)
        'DRABEMEX Release 3.8
        'DRABEMEX 7.6.0 - (7.6.1 MyRelease in Betabeta Q (7.6.0)) Big Bug 
        If FlagAnalysisType = 0 Then
            'DRABEMEX Rel.4.7.8 
            If RGBSum >= CutOffRGBSum Then
                'Colore Ammesso 
                SetMyMASK = 0
                Exit Function
            Else
                'ricalcolo della soglia 
                'ricalcolo per controllare il rosso livello FIV marrone
                RGBtoHSLnew(RedLoc, GreenLoc, BlueLoc, Hue, Sat, Lit)
                'Le specifiche dell'hue dipendono dalla colorazione utilizzata
                'DRABEMEX Release 4.016 
                If CInt(Hue) > HueMinSetup And CInt(Hue) < HueMaxSetup Then
                    SetMyMASK = 0
                    Exit Function
                Else
                    If CInt(Sat) < SatMinSetup Or CInt(Sat) > SatMaxSetup Then
                        SetMyMASK = 0
                        Exit Function
                    Else
                        If CInt(Lit) < LitMinSetup Or CInt(Lit) > LitMaxSetup Then
                            SetMyMASK = 0
                            Exit Function
                        Else
                            SetMyMASK = 1
                            Exit Function
                        End If
                    End If
                End If
            End If
        Else
            Dim R2, r3, a, B, G, V As Integer
            Dim a3, a4, a5, Z As Integer
            Dim a2 As UShort
            Dim RangePos3Dim, RangePos3New As Integer
            Dim Incremento3DimGlob As UShort
            Dim IncrementoAA As Integer
            Dim IncrementoBB As Short
            Dim FlagSogliaAppartenenza As Byte
            Dim FlagSogliaMascheraEsclusione As Byte
            Dim LocRGBSumBasic As Integer

            LocRGBSumBasic = RGBSumBasic
            IncrementoBB = ColorFineTuningBB

            If IncrementoBB = 0 Then
                RangePos3Dim = 0
                Incremento3DimGlob = 1
                IncrementoAA = 0
            Else
                ' Each selection colour is scanned over 2*BB+1 steps of AA per channel, centred on
                ' it: red 100, AA 4, BB 3 starts at 88 and tries 88, 92, ... 112. With BB 0 only
                ' the colour itself is tried.
                RangePos3Dim = IncrementoBB * ColorFineTuningAA
                Incremento3DimGlob = 2 * IncrementoBB + 1
                IncrementoAA = ColorFineTuningAA
            End If

            RangePos3New = 40
            a2 = 11

            Z = 8
            a3 = 12
            a4 = 12
            a5 = 12

            FlagSogliaAppartenenza = SOGLIA_ASSENTE
            FlagSogliaMascheraEsclusione = SOGLIA_ASSENTE

            For R2 = 1 To ContaSelezioniColori

                ' A positive red value marks a colour to accept; zero or negative marks an
                ' exclusion mask, whose red is taken as its absolute value.
                If Math.Sign(RedColoreSelezionato(R2)) = 1 Then

                    'devo fare un controllo solo sui colori da liberare
                    'cerco di vedere se ha alcuni dei pixel hanno suoi colori
                    If FlagSogliaAppartenenza = 1 Then
                        ' la verifica se si deve liberare è positiva
                        'esco dalla selezione
                        Continue For
                    End If

                    'DRABEMEX R 5.0.5 (dev) 
                    'Se presente FlagElaborazioneSingolaSoglia
                    'provvede a bypassare tutte le soglie non interessate
                    If FlagElaborazioneSingolaSoglia <> 0 Then
                        'Elaborazione SingolaSoglia 
                        If R2 <> FlagElaborazioneSingolaSoglia Then
                            'La soglia non è quella da elaborare
                            Continue For
                        End If
                    End If


                    'vede se il colore BGR selezionato e il colore BGR da esaminare
                    'sono abbastanza lontani da essere liberato
                    'se sono rosso leggermente positivi rispetto al nero
                    'mi porta a considerarlo nero
                    a = RedColoreSelezionato(R2) - RangePos3Dim
                    G = GreenColoreSelezionato(R2) - RangePos3Dim
                    B = BlueColoreSelezionato(R2) - RangePos3Dim

                    ' Start points are clamped at 0 and each step is capped at 255, so
                    ' a scan near either end repeats the edge value instead of leaving the byte
                    ' range.
                    If a < 0 Then
                        a = 0
                    End If

                    If G < 0 Then
                        G = 0
                    End If

                    If B < 0 Then
                        B = 0
                    End If

                    For V = 1 To Incremento3DimGlob
                        'DRABEMEX Rel.4.9.9 (release) (2) 
                        'DRABEMEX Rel.4.9.6 (4) 
                        'Espresso in valore assoluto perchè i colori 
                        'dipedono tutti dalla chiave 
                        'che una volta definita è da considerare comune a tutti i colori 
                        'DRABEMEX Rel.4.9.8.4 (Sicuro 5) 
                        If Math.Abs(RedLoc - a) <= RangeSelezionePositivaRed And Math.Abs(GreenLoc - G) <= RangeSelezionePositivaGreen And Math.Abs(BlueLoc - B) <= RangeSelezionePositivaBlue Then
                            'tutte le soglie in quel punto confermano il colore da liberare
                            FlagSogliaAppartenenza = 1

                        End If

                        'incremento soglia da elaborare
                        a = a + IncrementoAA
                        G = G + IncrementoAA
                        B = B + IncrementoAA

                        If a > 255 Then
                            a = 255
                        End If
                        If G > 255 Then
                            G = 255
                        End If
                        If B > 255 Then
                            B = 255
                        End If

                    Next V

                Else
                    'I limiti non sono volutamente essere maggiorati di uno 
                    'DRABEMEX R 5.0.5 (dev) 
                    'Se presente FlagElaborazioneSingolaSoglia
                    'le maschere di esclusione non vengono considerate
                    If FlagElaborazioneSingolaSoglia <> 0 Then
                        Continue For
                    End If

                    If FlagSogliaMascheraEsclusione = 1 Then
                        'esco dalla selezione se la mia maschera esclude il colore
                        Continue For
                    End If

                    'verifico che il pixel non abbia uno dei colori che non voglio mi venga considerato vero linfocita
                    'come fanno per il calcolo della soglia li cerco vicino al colore che ha come colori il BGR selezionato 
                    'i colori che sono vicini al BGR selezionato mi determinano una trasparenza che maschera
                    r3 = Math.Abs(RedColoreSelezionato(R2))
                    ' Exclusion masks use a fixed scan: start 40 below the mask colour, a2 steps
                    ' of 8, tolerance a3/a4/a5 per channel, independent of the fine tuning values.
                    a = r3 - RangePos3New
                    G = GreenColoreSelezionato(R2) - RangePos3New
                    B = BlueColoreSelezionato(R2) - RangePos3New

                    'Itero un range 3Dim rispetto al BGR
                    If a < 0 Then
                        a = 0
                    End If
                    If G < 0 Then
                        G = 0
                    End If
                    If B < 0 Then
                        B = 0
                    End If
                    'scorro i colori nel range3D rispetto al BGR
                    For V = 1 To a2
                        'vede se ha uno dei colori da escludere
                        If Math.Abs(RedLoc - a) <= a3 And Math.Abs(GreenLoc - G) <= a4 And Math.Abs(BlueLoc - B) <= a5 Then
                            'ha uno dei colori da escludere
                            FlagSogliaMascheraEsclusione = 1

                        End If

                        'incremento soglia da elaborare
                        a = a + Z
                        G = G + Z
                        B = B + Z

                        If a > 255 Then
                            a = 255
                        End If
                        If G > 255 Then
                            G = 255
                        End If
                        If B > 255 Then
                            B = 255
                        End If
                    Next V
                End If
            Next R2

            ' Exclusion wins over acceptance. With no accept match, including when
            ' ContaSelezioniColori is 0, the result is 0. Only then is hue checked, and this range
            ' is inclusive, unlike the strict one in mode 0.
            If FlagSogliaMascheraEsclusione = 1 Then
                'maschera il colore
                SetMyMASK = 0
                Exit Function
            Else
                If FlagSogliaAppartenenza = 1 Then
                Else
                    'non deve ERRONEAMENTE essere liberato
                    SetMyMASK = 0
                    Exit Function
                End If
                'ricalcolo della soglia 
                'ricalcolo per controllare il rosso livello FIV marrone
                RGBtoHSLnew(RedLoc, GreenLoc, BlueLoc, Hue, Sat, Lit)
                'Le specifiche dell'hue dipendono dalla colorazione utilizzata
                'DRABEMEX Release 4.016 
                If CInt(Hue) >= HueMinSetup And CInt(Hue) <= HueMaxSetup Then
                    'Colore Escluso 
                    SetMyMASK = 0
                    Exit Function
                Else
                    SetMyMASK = 1
                    Exit Function
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns 0 when red reaches the cutoff, or when hue is between 0 and GestPixBrown_HueMin with
    ''' the RGB sum above the low cutoff. Otherwise it returns 1.
    ''' </summary>
    Private Function GestionePixelMarrone(ByVal HueLoc As Double, ByVal RossoCorrettoLoc As Integer, ByVal RGBSumCorrettoLoc As Integer) As Byte

        'DRABEMEX Rel.5.0.8.5 (Rel.4.9.8.5)
        If RossoCorrettoLoc >= GestPixBrown_CutOffRedEscludiMarroncino Then
            GestionePixelMarrone = 0
            'Colore Escluso 
            Exit Function
        End If
        'HueMin deve essere lo stesso dell'altra procedura
        'DRABEMEX Rel. 6.0.0/B39 (B38) 
        If CInt(HueLoc) >= 0 And CInt(HueLoc) <= GestPixBrown_HueMin Then
            'DRABEMEX Rel. 6.0.0/B39 (B38)  Nuove specifiche su modello Concessionario

            If RGBSumCorrettoLoc > GestPixBrown_CutOffRGBSumBasso Then
                GestionePixelMarrone = 0
                'Colore Escluso 
                Exit Function
            End If
        End If
        GestionePixelMarrone = 1
        'Colore Ammesso 
    End Function
    ''' <summary>
    ''' False for a blank name or a missing file, True only when the file exists.
    ''' </summary>
    Public Function VerificaPresenzaFileImageData() As Boolean
        'DRABEMEX release 3.5
        If Trim(NomeFileImageData) = "" Then
            VerificaPresenzaFileImageData = False
            Exit Function
        End If
        If System.IO.File.Exists(NomeFileImageData) = False Then
            VerificaPresenzaFileImageData = False
            Exit Function
        End If
        VerificaPresenzaFileImageData = True
    End Function

    Public Sub LoadImageDataWinimage(ByVal FileTypeLoc As Byte)
        'Carica Immagine con Dati BGR 

        Dim IndiceColore As Integer
        Dim FilePresence As Boolean
        'DRABEMEX Rel. 2.2.V
        'DRABEMEX Rel. 2.2.Bugs
        Dim FileNo As Integer
        Dim NomeFile As String
        'DRABEMEX Rel.4.9.8.1 (4.9.9.1 mini) 
        Dim b3, b4 As Byte
        Dim b2, b1 As Byte
        Dim BBArr(3) As Byte
        'DRABEMEX Rel.6.0.4 
        'DRABEMEX Rel.4.8.2
        Dim A1, A2, A3, A4, A5, A6, A7, A8, A9 As Integer

        NomeFile = ""


        Select Case FileTypeLoc
            Case 1
                NomeFile = NomeFileImageDataWinimage
            Case 2
                NomeFile = PathSetupMyProgram & "\" & NomeFileMyProgramColorSaved

            Case 3
                NomeFile = PathSetupMyProgram & "\" & NomeFileMyProgramColorSavedTemp

        End Select

        'Verifica se file esiste
        FilePresence = FileExists(NomeFile)

        If FilePresence = True Then

            'DRABEMEX Rel.3.8
            'OIB Free Apertura
            FileNo = FreeFile()
            ' The read order below must match the write order in UpdateImageDataWinimage field by
            ' field. FileGet reads as many bytes as each variable's type holds, so changing a
            ' global's type shifts every later field.
            FileOpen(FileNo, NomeFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            'Legge primi 18 bytes linfociti misurati oggi
            ReadFileCommonHeader(FileNo)

            'Legge 3 bytes variabili seguenti globali (offset + RGB)
            'DRABEMEX Release 8.0.4 - 8.0.5 (8.0.5 Uguali) 
            FileGet(FileNo, CorrezioneBiancoRed)
            FileGet(FileNo, CorrezioneBiancoGreen)
            FileGet(FileNo, CorrezioneBiancoBlue)

            '---------------------------------------
            'DRABEMEX Rel.O.I.Q.4.9.8.1 (4.9.9.1 mini) 
            '-------GREEN---------------------------
            'DRABEMEX Release 4.016
            '----------------------------------------
            FileGet(FileNo, b3)
            FileGet(FileNo, b4)
            FileGet(FileNo, b2)
            FileGet(FileNo, b1)

            BBArr(0) = b3
            BBArr(1) = b4
            BBArr(2) = b2
            BBArr(3) = b1

            Dim B As UInt16
            B = BitConverter.ToUInt16(BBArr, 0)
            ColorFineTuningAA = B
            '----------------------------------------
            FileGet(FileNo, ColorFineTuningBB)
            FileGet(FileNo, RangeSelezionePositivaRed)
            FileGet(FileNo, RangeSelezionePositivaGreen)
            FileGet(FileNo, RangeSelezionePositivaBlue)

            'DRABEMEX Rel.6.0.4 
            'Enhancement R 5.4.4 Integra Programma N Rosso caricamento file
            'Carica N Selezioni Colori
            FileGet(FileNo, ContaSelezioniColori)
            'Carica Rosso relativo ai colori selezionati
            For IndiceColore = 1 To ContaSelezioniColori
                FileGet(FileNo, RedColoreSelezionato(IndiceColore))
                'Carica verde relativo ai colori selezionati
                FileGet(FileNo, GreenColoreSelezionato(IndiceColore))
                'Carica blu relativo ai colori selezionati
                FileGet(FileNo, BlueColoreSelezionato(IndiceColore))
            Next IndiceColore
            'DRABEMEX Release 4.016 e Release 4.017
            'DRABEMEX Rel.7.5.0 
            'DRABEMEX Rel.Specific Tools
            'DRABEMEX Rel. 5.3.0 
            If NumeroVersioneCommonHeader > 0 Then
                'DRABEMEX Release 3.9
                'DRABEMEX R 4.3.3
                FileGet(FileNo, FlagCromogeno)
                FileGet(FileNo, FlagAnalysisType)
                FileGet(FileNo, A1)
                FileGet(FileNo, A2)
                FileGet(FileNo, A3)
                FileGet(FileNo, A4)
                FileGet(FileNo, A5)
                FileGet(FileNo, A6)
                FileGet(FileNo, A7)
                FileGet(FileNo, A8)
                FileGet(FileNo, A9)

                ' The hue pair is stored twice, and the second copy (A3, A4) is the value kept.
                HueMinSetup = A1
                HueMaxSetup = A2
                HueMinSetup = A3
                HueMaxSetup = A4
                SatMinSetup = A5
                SatMaxSetup = A6

                LitMinSetup = A7
                LitMaxSetup = A8
                CutOffRGBSum = A9

            End If
            FileClose(FileNo)
        End If
        'DRABEMEX R 3.9
        If FileTypeLoc = 3 Then
            NomeFile = PathSetupMyProgram & "\" & NomeFileMyProgramColorSavedTemp
            'DRABEMEX Release 5.3.4 TEST 
            OnlyKill(1, NomeFile)
        Else
            'DRABEMEX Rel. 5.5.7 
            'Tolto lampeggio riga comando finestra 
            If ContaSelezioniColori = 0 Then
                MsgFormMessage = "INFO: NO COLOR MASK TO LOAD"
                'DRABEMEX R 3.9
                '   Define button (0 or 1)
                ButtonsFormMessage = 1
                'DRABEMEX Rel.4.1
                ApriFormMessage(1)
            End If
        End If

    End Sub
    'DRABEMEX Rel.6.0.4
    Public Sub UpdateImageDataWinimage(ByVal FileTypeLoc As Byte)
        'Crea Immagine con BGR e offset calcolato 
        Dim FileNo As Integer
        Dim x As Integer

        Dim NomeFile As String
        NomeFile = ""

        Select Case FileTypeLoc
            Case 1
                NomeFile = NomeFileImageDataWinimage
            Case 2
                NomeFile = PathSetupMyProgram & "\" & NomeFileMyProgramColorSaved
            Case 3
                ' With no colour selected, no temporary file is written, and the type 3 load then
                ' finds nothing.
                If ContaSelezioniColori = 0 Then Exit Sub
                NomeFile = PathSetupMyProgram & "\" & NomeFileMyProgramColorSavedTemp

        End Select

        ' FileTypeLoc values other than 1, 2 and 3 leave the name empty and write nothing.
        If Trim(NomeFile) = "" Then Exit Sub
        ' Binary mode does not truncate an existing file. Deleting first keeps stale bytes from a
        ' longer older file from following the new data.
        If FileExists(NomeFile) = True Then Kill(NomeFile)

        'DRABEMEX Rel.3.7
        FileNo = FreeFile()
        FileOpen(FileNo, NomeFile, OpenMode.Binary, OpenAccess.Write)
        WriteFileCommonHeader(FileNo)
        'Scrive 3 bytes seguenti (offset + RGB)
        FilePut(FileNo, CorrezioneBiancoRed)
        FilePut(FileNo, CorrezioneBiancoGreen)
        FilePut(FileNo, CorrezioneBiancoBlue)
        'DRABEMEX Release 4.016 e Release 4.017
        FilePut(FileNo, ColorFineTuningAA)
        FilePut(FileNo, ColorFineTuningBB)
        FilePut(FileNo, RangeSelezionePositivaRed)
        FilePut(FileNo, RangeSelezionePositivaGreen)
        FilePut(FileNo, RangeSelezionePositivaBlue)
        'Carica N Selezioni Colori
        FilePut(FileNo, ContaSelezioniColori)
        For x = 1 To ContaSelezioniColori
            'Carica Rosso relativo ai colori selezionati
            FilePut(FileNo, RedColoreSelezionato(x))
            'Carica verde relativo ai colori selezionati
            FilePut(FileNo, GreenColoreSelezionato(x))
            'Carica blu relativo ai colori selezionati
            FilePut(FileNo, BlueColoreSelezionato(x))
        Next x
        'DRABEMEX Release 4.016 e Release 4.017
        'DRABEMEX Release 3.9
        'DRABEMEX Rel.5.3.0 
        'DRABEMEX Rel.6.0.1 
        'DRABEMEX R 4.3.3
        '-------------------------------------------
        'DRABEMEX Rel.Specific Tools
        'DRABEMEX Rel. 5.3.0 
        FilePut(FileNo, FlagCromogeno)
        FilePut(FileNo, FlagAnalysisType)
        FilePut(FileNo, HueMinSetup)
        FilePut(FileNo, HueMaxSetup)
        FilePut(FileNo, HueMinSetup)
        FilePut(FileNo, HueMaxSetup)
        FilePut(FileNo, SatMinSetup)
        FilePut(FileNo, SatMaxSetup)
        FilePut(FileNo, LitMinSetup)
        FilePut(FileNo, LitMaxSetup)
        FilePut(FileNo, CutOffRGBSum)
        '-------------------------------------------

        FileClose(FileNo)

    End Sub

End Module
