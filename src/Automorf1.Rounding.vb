' Helpers shared by the image-analysis code: string rounding of decimal numbers, swapping of the
' decimal separator, RGB/HSL conversion on integer scales, histogram building, threshold tables
' and small dialog-driven settings. The rounding functions first pass their input through
' DaVirgolaAPunto and MyVal, then round the digit string by comparing the dropped digits against a
' half unit. The positive-pixel histogram needs a fixed call order: RidimensionaArrayPixelPositivi
' sizes the shared pixel arrays, CaricaIstogrammaPixelPositivi fills them from index 1, and
' RicavaIstogrammaRGBPixelPositivi converts each pixel with RGBtoHSLnew and opens the histogram
' form. Most results travel through module-level globals that forms and other routines also read,
' and Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports System.Globalization

Partial Public Module Automorf1

    ''' <summary>
    ''' Rounds a numeric string to two decimals by cutting its digits and rounding half-down, and
    ''' returns it through DaPuntoAVirgola. For example, "3.14159" keeps "3.14" because the dropped
    ''' "159" is below 500, and "2.996" becomes "3.00".
    ''' </summary>
    Public Function ArrotondaADueCifre(ByVal NumeroInput As String) As String

        ' Any runtime error below jumps to Errore, for example CDbl failing on text that is not a
        ' number, or CULng overflowing on 20 or more dropped digits, because 5 followed by 19
        ' zeros exceeds ULong.
        On Error GoTo Errore
        Dim P1 As Integer
        Dim LenAux As Integer
        Dim NumeratoreAux As ULong
        Dim DenominatoreAux As ULong
        Dim DecimaliAux As String
        Dim ResultStr As String
        Dim ResultAux As Double

        ResultStr = ""
        DecimaliAux = ""

        ' The input is normalised so that the separator search with CaratterePunto below finds the
        ' decimal point.
        NumeroInput = DaVirgolaAPunto(NumeroInput)

        ResultAux = MyVal(NumeroInput)

        ' Only strictly positive values below 1e-7 return "0". That result has no decimals and
        ' skips the separator swap. Zero and negative values go on to the digit handling.
        If Sign(ResultAux) = 1 Then
            If ResultAux < 0.0000001 Then
                ResultStr = "0"
                Return (ResultStr)
            End If
        End If

        P1 = InStr(NumeroInput, CaratterePunto, CompareMethod.Text)

        ' Whole numbers return here, before the ".00" suffix step at the end, so "12" comes back
        ' as "12".
        If P1 = 0 Then
            ResultStr = NumeroInput
            Return (DaPuntoAVirgola(ResultStr))
        Else
            ' LenAux counts the digits after the point, for example 5 for "3.14159" (length 7,
            ' point at position 2).
            LenAux = Len(NumeroInput) - P1

            Select Case LenAux

                Case 1
                    ResultStr = NumeroInput & "0"

                Case 2
                    ResultStr = NumeroInput

                Case Is > 2
                    ' Keeps everything up to the second decimal and moves the surplus digits into
                    ' DecimaliAux. For "3.14159", 7 - (5 - 2) = 4 gives "3.14", and the tail is
                    ' "159".
                    ResultStr = Left(NumeroInput, Len(NumeroInput) - (LenAux - 2))
                    DecimaliAux = Right(NumeroInput, Len(NumeroInput) - Len(ResultStr))
                    NumeratoreAux = CULng(MyVal(DecimaliAux))
                    ' The denominator is 5 followed by one zero fewer than the tail has digits,
                    ' which is half a unit in the last kept place: "159" is compared with 500, and
                    ' "6" is compared with 5.
                    DenominatoreAux = CULng(MyVal("5" & StrDup(Len(DecimaliAux) - 1, "0")))

                    ' Only a tail strictly above half rounds up. An exact half such as "1.125"
                    ' stays "1.12", and lower tails are simply truncated.
                    Select Case NumeratoreAux
                        Case Is < DenominatoreAux
                        Case = DenominatoreAux

                        Case Is > DenominatoreAux
                            ' Decimal arithmetic avoids binary rounding noise. Multiplying by Sign
                            ' moves negatives away from zero, so "-1.236" becomes -1.23 - 0.01 =
                            ' "-1.24". The "#.00" format drops a leading zero, so "0.126" gives
                            ' ".13".
                            ResultStr = (CDec(MyVal(ResultStr)) + 0.01D * Sign(ResultAux)).ToString("#.00", CultureInfo.InvariantCulture)

                    End Select

            End Select

        End If

        ' Adding 0.01 can carry into a whole number. For example, "2.996" becomes 2.99 + 0.01 = 3,
        ' which is formatted as "3.00". A result with no point would get ".00" put back.
        P1 = InStr(ResultStr, CaratterePunto, CompareMethod.Text)

        If P1 = 0 Then
            ResultStr = ResultStr & ".00"
        End If

        ' The separator is swapped back with DaPuntoAVirgola, so callers get the same separator
        ' style they passed in.
        Return (DaPuntoAVirgola(ResultStr))

Errore:

        ' Every failure yields ".00", which passes through the same separator swap as a normal
        ' result.
        ResultStr = ".00"

        Return (DaPuntoAVirgola(ResultStr))

    End Function

    ''' <summary>
    ''' Three-decimal version of the same half-down digit rounding. Unlike the two-decimal version,
    ''' it returns strings with the literal "." and never swaps the separator back.
    ''' </summary>
    Public Function ArrotondaATreCifre(ByVal NumeroInput As String) As String

        On Error GoTo Errore
        Dim P1 As Integer
        Dim LenAux As Integer
        Dim NumeratoreAux As ULong
        Dim DenominatoreAux As ULong
        Dim DecimaliAux As String
        Dim ResultStr As String
        Dim ResultAux As Double

        ResultStr = ""
        DecimaliAux = ""

        NumeroInput = DaVirgolaAPunto(NumeroInput)

        ResultAux = MyVal(NumeroInput)

        ' Any value below 1e-7 returns ".000", and that includes zero and every negative number,
        ' so the later digit logic only ever sees positive values.
        If ResultAux < 0.0000001 Then
            ResultStr = ".000"
            Return (ResultStr)
        End If

        P1 = InStr(NumeroInput, ".", CompareMethod.Text)

        ' Whole numbers get ".000" appended here, so "12" becomes "12.000".
        If P1 = 0 Then
            ResultStr = NumeroInput
            ResultStr = ResultStr & ".000"
            Return (ResultStr)
        Else
            LenAux = Len(NumeroInput) - P1

            Select Case LenAux

                Case 1
                    ResultStr = NumeroInput & "00"

                Case 2
                    ResultStr = NumeroInput & "0"

                Case 3
                    ResultStr = NumeroInput

                Case Is > 3
                    ' Trims to three decimals. For "1.23456" this keeps "1.234", the tail "56" is
                    ' compared with 50, and because 56 > 50 the result becomes 1.235.
                    ResultStr = MyLeft(NumeroInput, Len(NumeroInput) - (LenAux - 3))
                    DecimaliAux = MyRight(NumeroInput, Len(NumeroInput) - Len(ResultStr))
                    NumeratoreAux = CULng(MyVal(DecimaliAux))
                    DenominatoreAux = CULng(MyVal("5" & StrDup(Len(DecimaliAux) - 1, "0")))

                    Select Case NumeratoreAux
                        Case Is < DenominatoreAux
                        Case = DenominatoreAux

                        Case Is > DenominatoreAux
                            ' The 0.001 is added without a sign, which holds because negative
                            ' inputs have already returned. Carrying works as in the two-decimal
                            ' version, so "0.9996" gives "1.000".
                            ResultStr = (CDec(MyVal(ResultStr)) + 0.001D).ToString("#.000", CultureInfo.InvariantCulture)

                    End Select

            End Select


        End If

        P1 = InStr(ResultStr, ".", CompareMethod.Text)

        If P1 = 0 Then
            ResultStr = ResultStr & ".000"
        End If

        Return (ResultStr)

Errore:

        ' Errors such as non-numeric text in MyVal end here with ".000".
        ResultStr = ".000"

        Return (ResultStr)

    End Function

    ''' <summary>
    ''' Trims the input and replaces every CarattereVirgola with CaratterePunto, but only if the
    ''' string holds no CaratterePunto at all. A string that already has a point is returned trimmed
    ''' and otherwise untouched, so mixed text is never rewritten.
    ''' </summary>
    Public Function DaVirgolaAPunto(ByVal StringaInput As String) As String

        Dim Contatore As Integer
        Dim OutputString As String

        OutputString = Trim(StringaInput)


        If InStr(StringaInput, CaratterePunto, CompareMethod.Text) > 0 Then
            Return (OutputString)
        End If

        If InStr(StringaInput, CarattereVirgola, CompareMethod.Text) = 0 Then
            Return (OutputString)
        End If

        For Contatore = 1 To Len(OutputString)
            If Mid(OutputString, Contatore, 1) = CarattereVirgola Then
                ' The Mid statement overwrites one character in place, so the string keeps its
                ' length.
                Mid(OutputString, Contatore, 1) = CaratterePunto
            End If
        Next Contatore

        Return (OutputString)

    End Function

    ''' <summary>
    ''' Mirror of DaVirgolaAPunto. It replaces each CaratterePunto with CarattereVirgola only when
    ''' the string contains no CarattereVirgola yet.
    ''' </summary>
    Public Function DaPuntoAVirgola(ByVal StringaInput As String) As String

        Dim Contatore As Integer
        Dim OutputString As String

        OutputString = Trim(StringaInput)


        If InStr(StringaInput, CarattereVirgola, CompareMethod.Text) > 0 Then
            Return (OutputString)
        End If

        If InStr(StringaInput, CaratterePunto, CompareMethod.Text) = 0 Then
            Return (OutputString)
        End If

        For Contatore = 1 To Len(OutputString)
            If Mid(OutputString, Contatore, 1) = CaratterePunto Then
                Mid(OutputString, Contatore, 1) = CarattereVirgola
            End If
        Next Contatore

        Return (OutputString)

    End Function

    ''' <summary>
    ''' Empty or blank text gives 0. Anything else goes to CDbl, which uses the current culture and
    ''' throws on non-numeric text. The rounding functions rely on their On Error handlers to catch
    ''' that.
    ''' </summary>
    Public Function MyVal(ByVal InputString As String) As Double

        Dim OutputString As String
        Dim OutputNumber As Double

        OutputNumber = 0

        OutputString = DaVirgolaAPunto(Trim(InputString))

        If OutputString <> "" Then
            OutputNumber = CDbl(OutputString)
        End If

        Return (OutputNumber)

    End Function

    ''' <summary>
    ''' Builds the lightness and RGB-sum threshold tables used per pass: 4 passes when
    ''' FlagIsolaRegioniType is 0 and 5 when it is 1. Any other flag value leaves the tables
    ''' unchanged. ReDim without Preserve clears ArrayNumRegLoc, and the arrays are filled from
    ''' index 1, so index 0 stays zero.
    ''' </summary>
    Public Sub SetLoopLightness()

        Select Case FlagIsolaRegioniType

            Case Is = 0
                NumeroLoopLightnessMaxGlob = 4
                ReDim ArrayNumRegLoc(NumeroLoopLightnessMaxGlob)
                ReDim IndexLightMaxGlob(NumeroLoopLightnessMaxGlob)
                ReDim RGBSumGlob(NumeroLoopLightnessMaxGlob)
                IndexLightMaxGlob(1) = LightnessMaxBasic
                ' Thresholds rise above LightnessMaxBasic by +13, +27 and +40 in four passes, or
                ' in steps of 11 in the five-pass case below.
                IndexLightMaxGlob(2) = LightnessMaxBasic + 13
                IndexLightMaxGlob(3) = LightnessMaxBasic + 27
                IndexLightMaxGlob(4) = LightnessMaxBasic + 40
                RGBSumGlob(1) = RGBSumBasic
                RGBSumGlob(2) = RGBSumBasic + 13
                RGBSumGlob(3) = RGBSumBasic + 27
                RGBSumGlob(4) = RGBSumBasic + 40

            Case Is = 1
                NumeroLoopLightnessMaxGlob = 5
                ReDim ArrayNumRegLoc(NumeroLoopLightnessMaxGlob)
                ReDim IndexLightMaxGlob(NumeroLoopLightnessMaxGlob)
                ReDim RGBSumGlob(NumeroLoopLightnessMaxGlob)
                IndexLightMaxGlob(1) = LightnessMaxBasic
                IndexLightMaxGlob(2) = LightnessMaxBasic + 11
                IndexLightMaxGlob(3) = LightnessMaxBasic + 22
                IndexLightMaxGlob(4) = LightnessMaxBasic + 33
                IndexLightMaxGlob(5) = LightnessMaxBasic + 44
                RGBSumGlob(1) = RGBSumBasic
                RGBSumGlob(2) = RGBSumBasic + 11
                RGBSumGlob(3) = RGBSumBasic + 22
                RGBSumGlob(4) = RGBSumBasic + 33
                RGBSumGlob(5) = RGBSumBasic + 44

        End Select

    End Sub

    ''' <summary>
    ''' Builds per-pass hue and saturation thresholds. Hue min rises and hue max falls by 4 per
    ''' pass, which narrows the hue window from both sides, while the saturation threshold rises by
    ''' 7 and the RGB sum by 8. ArrayNumRegLoc and RGBSumGlob are shared with SetLoopLightness, so
    ''' whichever routine runs last decides their size and contents.
    ''' </summary>
    Public Sub SetLoopHueSaturation()

        Dim HueMinAux As Integer
        Dim HueMaxAux As Integer
        Dim SaturationAux As Integer

        HueMinAux = HueMinBasic
        HueMaxAux = HueMaxBasic
        SaturationAux = SaturationMaxBasic

        Select Case FlagIsolaRegioniType

            Case Is = 0
                NumeroLoopHueSaturationMaxGlob = 4
                ReDim ArrayNumRegLoc(NumeroLoopHueSaturationMaxGlob)
                ReDim IndexHueSaturation1MaxGlob(NumeroLoopHueSaturationMaxGlob)
                ReDim IndexHueSaturation2MaxGlob(NumeroLoopHueSaturationMaxGlob)
                ReDim IndexHueSaturation3MaxGlob(NumeroLoopHueSaturationMaxGlob)
                ReDim RGBSumGlob(NumeroLoopHueSaturationMaxGlob)
                IndexHueSaturation1MaxGlob(1) = HueMinAux
                IndexHueSaturation1MaxGlob(2) = HueMinAux + 4
                IndexHueSaturation1MaxGlob(3) = HueMinAux + 8
                IndexHueSaturation1MaxGlob(4) = HueMinAux + 12
                IndexHueSaturation2MaxGlob(1) = HueMaxAux
                IndexHueSaturation2MaxGlob(2) = HueMaxAux - 4
                IndexHueSaturation2MaxGlob(3) = HueMaxAux - 8
                IndexHueSaturation2MaxGlob(4) = HueMaxAux - 12
                IndexHueSaturation3MaxGlob(1) = SaturationAux
                IndexHueSaturation3MaxGlob(2) = SaturationAux + 7
                IndexHueSaturation3MaxGlob(3) = SaturationAux + 14
                IndexHueSaturation3MaxGlob(4) = SaturationAux + 21
                RGBSumGlob(1) = RGBSumBasic
                RGBSumGlob(2) = RGBSumBasic + 8
                RGBSumGlob(3) = RGBSumBasic + 16
                RGBSumGlob(4) = RGBSumBasic + 24

            Case Is = 1
                NumeroLoopHueSaturationMaxGlob = 5
                ReDim ArrayNumRegLoc(NumeroLoopHueSaturationMaxGlob)
                ReDim IndexHueSaturation1MaxGlob(NumeroLoopHueSaturationMaxGlob)
                ReDim IndexHueSaturation2MaxGlob(NumeroLoopHueSaturationMaxGlob)
                ReDim IndexHueSaturation3MaxGlob(NumeroLoopHueSaturationMaxGlob)
                ReDim RGBSumGlob(NumeroLoopHueSaturationMaxGlob)
                IndexHueSaturation1MaxGlob(1) = HueMinAux
                IndexHueSaturation1MaxGlob(2) = HueMinAux + 4
                IndexHueSaturation1MaxGlob(3) = HueMinAux + 8
                IndexHueSaturation1MaxGlob(4) = HueMinAux + 12
                IndexHueSaturation1MaxGlob(5) = HueMinAux + 16
                IndexHueSaturation2MaxGlob(1) = HueMaxAux
                IndexHueSaturation2MaxGlob(2) = HueMaxAux - 4
                IndexHueSaturation2MaxGlob(3) = HueMaxAux - 8
                IndexHueSaturation2MaxGlob(4) = HueMaxAux - 12
                IndexHueSaturation2MaxGlob(5) = HueMaxAux - 16
                IndexHueSaturation3MaxGlob(1) = SaturationAux
                IndexHueSaturation3MaxGlob(2) = SaturationAux + 7
                IndexHueSaturation3MaxGlob(3) = SaturationAux + 14
                IndexHueSaturation3MaxGlob(4) = SaturationAux + 21
                IndexHueSaturation3MaxGlob(5) = SaturationAux + 28
                RGBSumGlob(1) = RGBSumBasic
                RGBSumGlob(2) = RGBSumBasic + 8
                RGBSumGlob(3) = RGBSumBasic + 16
                RGBSumGlob(4) = RGBSumBasic + 24
                RGBSumGlob(5) = RGBSumBasic + 32

        End Select

    End Sub

    ''' <summary>
    ''' Uses the standard max/min HSL formulas on channels divided by RGBMaxRange. The outputs are
    ''' rescaled to HueMaxRange and SatLitMaxRange and rounded to whole numbers, so they can serve
    ''' directly as histogram bins.
    ''' </summary>
    Public Sub RGBtoHSLnew(ByVal R As Double, ByVal G As Double, ByVal B As Double, ByRef Hue As Double, ByRef Sat As Double, ByRef Lit As Double)

        ' CONVERTE L'INPUT RGB IN HSL.
        ' LE VARIABILI RGB SONO VALORI COMPRESI NEL RANGE [0-255]

        Dim MinValore As Double
        Dim MaxValore As Double
        Dim DelMax As Double
        Dim DelR As Double
        Dim DelG As Double
        Dim DelB As Double

        R = R / RGBMaxRange
        G = G / RGBMaxRange
        B = B / RGBMaxRange

        Hue = 0
        Sat = 0
        Lit = 0

        MaxValore = R
        If MaxValore < G Then MaxValore = G
        If MaxValore < B Then MaxValore = B

        MinValore = R
        If MinValore > G Then MinValore = G
        If MinValore > B Then MinValore = B

        DelMax = MaxValore - MinValore

        Lit = (MaxValore + MinValore) / 2

        ' Grey pixels, whose max and min are nearly equal, get hue and saturation 0. This also
        ' avoids dividing by DelMax when it is zero.
        If Abs(DelMax) < 0.000001 Then
            Sat = 0
            Hue = 0
        Else
            If Lit <= 0.5 Then
                Sat = DelMax / (MaxValore + MinValore)
            Else
                Sat = DelMax / (2 - MaxValore - MinValore)
            End If

            DelR = (MaxValore - R) / DelMax
            DelG = (MaxValore - G) / DelMax
            DelB = (MaxValore - B) / DelMax

            ' The channel holding the maximum picks the hue sector, and red wins ties before
            ' green. Pure green (0, 255, 0) gives 2 + 1 - 1 = 2, which is 120 degrees, or one
            ' third of HueMaxRange.
            If R = MaxValore Then
                Hue = DelB - DelG
            ElseIf G = MaxValore Then
                Hue = 2 + DelR - DelB
            Else
                Hue = 4 + DelG - DelR
            End If

            Hue = Hue * 60
            If Hue < 0 Then Hue = Hue + 360

        End If

        ' Math.Round rounds halves to even, so an exact x.5 may round down.
        Hue = Round(Hue * HueMaxRange / 360)
        Sat = Round(Sat * SatLitMaxRange)
        Lit = Round(Lit * SatLitMaxRange)


    End Sub

    ''' <summary>
    ''' Inverse of RGBtoHSLnew for inputs on the HueMaxRange and SatLitMaxRange integer scales. Each
    ''' division adds half the divisor first, so it rounds instead of truncating. Results are capped
    ''' at 255 only from above.
    ''' </summary>
    Public Sub HSLtoRGBnew(ByVal Hue As Double, ByVal Sat As Double, ByVal Lit As Double, ByRef R As Double, ByRef G As Double, ByRef B As Double)

        ' CONVERTE L'INPUT HSL IN RGB.
        ' LE VARIABILI RGB SONO RESTITUITE NEL RANGE [0-255]

        Dim Var1 As Double
        Dim Var2 As Double

        If Sat = 0 Then
            ' With zero saturation all three channels are equal: a lightness of half
            ' SatLitMaxRange gives half of RGBMaxRange.
            R = (Lit * RGBMaxRange) / CDbl(SatLitMaxRange)
            G = R
            B = R
        Else
            If Lit <= (SatLitMaxRange / 2) Then
                ' Var2 is the upper channel level and Var1 = 2·Lit − Var2 is the lower one, both
                ' kept on the SatLitMaxRange scale.
                Var2 = ((Lit * (SatLitMaxRange + Sat)) + (SatLitMaxRange / 2)) / CDbl(SatLitMaxRange)
            Else
                Var2 = Lit + Sat - ((Lit * Sat + (SatLitMaxRange / 2)) / CDbl(SatLitMaxRange))
            End If

            Var1 = Lit * 2 - Var2

            R = ((HueToRGB(Var1, Var2, Hue + (CDbl(SatLitMaxRange) / 3)) * RGBMaxRange) + SatLitMaxRange / 2) / CDbl(SatLitMaxRange)
            G = ((HueToRGB(Var1, Var2, Hue) * RGBMaxRange) + SatLitMaxRange / 2) / CDbl(SatLitMaxRange)
            B = ((HueToRGB(Var1, Var2, Hue - (CDbl(SatLitMaxRange) / 3)) * RGBMaxRange) + SatLitMaxRange / 2) / CDbl(SatLitMaxRange)
        End If


        If R > 255 Then R = 255
        If G > 255 Then G = 255
        If B > 255 Then B = 255

    End Sub

    ''' <summary>
    ''' Piecewise channel curve. It ramps from n1 to n2 over the first sixth of HueMaxRange, holds
    ''' n2 until half, ramps back down until two thirds, and then stays at n1. Adding HueMaxRange/12
    ''' before dividing by HueMaxRange/6 rounds to the nearest value.
    ''' </summary>
    Private Function HueToRGB(ByVal n1 As Double, ByVal n2 As Double, ByVal hue As Double) As Double

        ' Hue is wrapped only once in each direction, so the input must lie within one full range
        ' of [0, HueMaxRange].
        If hue < 0 Then
            hue += HueMaxRange
        End If

        If hue > HueMaxRange Then
            hue -= HueMaxRange
        End If

        If hue < (HueMaxRange / 6) Then
            Return (n1 + (((n2 - n1) * hue + HueMaxRange / 12) / (HueMaxRange / 6)))
        End If

        If hue < (HueMaxRange / 2) Then
            Return (n2)
        End If

        If hue < (HueMaxRange * 2 / 3) Then
            Return (n1 + (((n2 - n1) * ((HueMaxRange * 2 / 3) - hue) + HueMaxRange / 12) / (HueMaxRange / 6)))
        End If

        Return (n1)

    End Function

    ''' <summary>
    ''' Zeroes bins 0 to 256 of the four histograms, then counts every pixel of the InitialWidth by
    ''' InitialHeight image by red, green, blue and grey level. The source matrices must be at least
    ''' that large.
    ''' </summary>
    Public Sub CalcolaIstogrammiGLFormAutocount()

        Dim RedPix, GreenPix, BluePix As Integer
        Dim X, Y, W, H As Integer
        Dim Contatore As Integer

        W = InitialWidth
        H = InitialHeight

        For Contatore = 0 To 256
            ArrayValoriIstogrammaRed(Contatore) = 0
            ArrayValoriIstogrammaGreen(Contatore) = 0
            ArrayValoriIstogrammaBlue(Contatore) = 0
            ArrayValoriIstogrammaGL(Contatore) = 0
        Next Contatore

        For X = 0 To W - 1
            For Y = 0 To H - 1
                RedPix = MatriceOriginaleRed(X, Y)
                GreenPix = MatriceOriginaleGreen(X, Y)
                BluePix = MatriceOriginaleBlue(X, Y)
                ' The grey level is the channel mean rounded by CInt, for example (10, 20, 31)
                ' gives 61/3 = 20.33, which becomes 20. It is stored in R, which is not a local
                ' here and is therefore overwritten.
                R = (CInt((RedPix + GreenPix + BluePix) / 3))
                ArrayValoriIstogrammaRed(RedPix) = ArrayValoriIstogrammaRed(RedPix) + 1
                ArrayValoriIstogrammaGreen(GreenPix) = ArrayValoriIstogrammaGreen(GreenPix) + 1
                ArrayValoriIstogrammaBlue(BluePix) = ArrayValoriIstogrammaBlue(BluePix) + 1
                ArrayValoriIstogrammaGL(R) = ArrayValoriIstogrammaGL(R) + 1
            Next Y
        Next X

    End Sub

    ''' <summary>
    ''' Sizes the three shared pixel arrays with upper bound width × height, so the 1-based filling
    ''' used by the histogram routine fits.
    ''' </summary>
    Public Sub RidimensionaArrayPixelPositivi(ByVal LarghezzaLoc As Short, ByVal AltezzaLoc As Short)

        Dim NumeroTotalePixel As UInteger

        ' Widening to Integer before multiplying keeps the product from overflowing Short: 640 ×
        ' 480 = 307200.
        NumeroTotalePixel = CUInt(CInt(LarghezzaLoc) * AltezzaLoc)

        ReDim PixRedGlob(NumeroTotalePixel)
        ReDim PixGreenGlob(NumeroTotalePixel)
        ReDim PixBlueGlob(NumeroTotalePixel)

    End Sub

    ''' <summary>
    ''' Stores one pixel at the given index. Callers count from 1 and must stay within the bound set
    ''' by RidimensionaArrayPixelPositivi.
    ''' </summary>
    Public Sub CaricaIstogrammaPixelPositivi(ByVal ContaPixelLoc As Integer, ByVal RedLoc As Byte, ByVal GreenLoc As Byte, ByVal BlueLoc As Byte)

        PixRedGlob(ContaPixelLoc) = RedLoc
        PixGreenGlob(ContaPixelLoc) = GreenLoc
        PixBlueGlob(ContaPixelLoc) = BlueLoc

    End Sub

    ''' <summary>
    ''' Bins pixels 1 to ContaPixelPositiviLoc by the HSL component chosen with DisplayHistogramType
    ''' (1 hue, 2 saturation, 3 lightness), keeping a pixel count and a sum of each channel per bin.
    ''' It then turns those sums into mean colours and shows the histogram form.
    ''' </summary>
    Public Sub RicavaIstogrammaRGBPixelPositivi(ByVal ContaPixelPositiviLoc As Integer)

        Dim Contatore As Integer
        Dim RedLoc As Double
        Dim GreenLoc As Double
        Dim BlueLoc As Double
        Dim HueHSLLoc As Double
        Dim SaturationHSLLoc As Double
        Dim LightnessHSLLoc As Double
        Dim MinimoValoreIstogramma As Double
        Dim MassimoValoreIstogramma As Double
        Dim FormIstogramma As MyHistogramHueForm

        ' The starting values 1000 and 0 mean that with no pixels, or a type other than 1 to 3,
        ' the averaging loop below runs zero times.
        MinimoValoreIstogramma = 1000
        MassimoValoreIstogramma = 0

        ' These ReDims clear and resize the same channel arrays that
        ' CalcolaIstogrammiGLFormAutocount fills, so its counts are lost.
        ReDim ArrayContaGlobParametroBase(LitMaxRange)
        ReDim ArrayValoriIstogrammaRed(LitMaxRange)
        ReDim ArrayValoriIstogrammaGreen(LitMaxRange)
        ReDim ArrayValoriIstogrammaBlue(LitMaxRange)

        For Contatore = 1 To ContaPixelPositiviLoc

            RedLoc = PixRedGlob(Contatore)
            GreenLoc = PixGreenGlob(Contatore)
            BlueLoc = PixBlueGlob(Contatore)
            RGBtoHSLnew(RedLoc, GreenLoc, BlueLoc, HueHSLLoc, SaturationHSLLoc, LightnessHSLLoc)

            Select Case DisplayHistogramType

                Case 1
                    If MinimoValoreIstogramma > HueHSLLoc Then MinimoValoreIstogramma = HueHSLLoc
                    If MassimoValoreIstogramma < HueHSLLoc Then MassimoValoreIstogramma = HueHSLLoc
                    ' The Double bin index is converted implicitly. The values are already whole
                    ' because RGBtoHSLnew rounds them.
                    ArrayContaGlobParametroBase(HueHSLLoc) = ArrayContaGlobParametroBase(HueHSLLoc) + 1
                    ArrayValoriIstogrammaRed(HueHSLLoc) = ArrayValoriIstogrammaRed(HueHSLLoc) + RedLoc
                    ArrayValoriIstogrammaGreen(HueHSLLoc) = ArrayValoriIstogrammaGreen(HueHSLLoc) + GreenLoc
                    ArrayValoriIstogrammaBlue(HueHSLLoc) = ArrayValoriIstogrammaBlue(HueHSLLoc) + BlueLoc

                Case 2
                    If MinimoValoreIstogramma > SaturationHSLLoc Then MinimoValoreIstogramma = SaturationHSLLoc
                    If MassimoValoreIstogramma < SaturationHSLLoc Then MassimoValoreIstogramma = SaturationHSLLoc
                    ArrayContaGlobParametroBase(SaturationHSLLoc) = ArrayContaGlobParametroBase(SaturationHSLLoc) + 1
                    ArrayValoriIstogrammaRed(SaturationHSLLoc) = ArrayValoriIstogrammaRed(SaturationHSLLoc) + RedLoc
                    ArrayValoriIstogrammaGreen(SaturationHSLLoc) = ArrayValoriIstogrammaGreen(SaturationHSLLoc) + GreenLoc
                    ArrayValoriIstogrammaBlue(SaturationHSLLoc) = ArrayValoriIstogrammaBlue(SaturationHSLLoc) + BlueLoc

                Case 3
                    If MinimoValoreIstogramma > LightnessHSLLoc Then MinimoValoreIstogramma = LightnessHSLLoc
                    If MassimoValoreIstogramma < LightnessHSLLoc Then MassimoValoreIstogramma = LightnessHSLLoc
                    ArrayContaGlobParametroBase(LightnessHSLLoc) = ArrayContaGlobParametroBase(LightnessHSLLoc) + 1
                    ArrayValoriIstogrammaRed(LightnessHSLLoc) = ArrayValoriIstogrammaRed(LightnessHSLLoc) + RedLoc
                    ArrayValoriIstogrammaGreen(LightnessHSLLoc) = ArrayValoriIstogrammaGreen(LightnessHSLLoc) + GreenLoc
                    ArrayValoriIstogrammaBlue(LightnessHSLLoc) = ArrayValoriIstogrammaBlue(LightnessHSLLoc) + BlueLoc

            End Select

        Next Contatore

        For Contatore = CInt(MinimoValoreIstogramma) To CInt(MassimoValoreIstogramma)

            If ArrayContaGlobParametroBase(Contatore) > 0 Then
                ' Turns the channel sums into a mean colour per bin, for example two pixels in one
                ' bin with red 200 and 100 give 300 / 2 = 150. Only bins between the observed min
                ' and max are visited.
                ArrayValoriIstogrammaRed(Contatore) = CInt(ArrayValoriIstogrammaRed(Contatore) / ArrayContaGlobParametroBase(Contatore))
                ArrayValoriIstogrammaGreen(Contatore) = CInt(ArrayValoriIstogrammaGreen(Contatore) / ArrayContaGlobParametroBase(Contatore))
                ArrayValoriIstogrammaBlue(Contatore) = CInt(ArrayValoriIstogrammaBlue(Contatore) / ArrayContaGlobParametroBase(Contatore))
            Else
                ArrayValoriIstogrammaRed(Contatore) = 0
                ArrayValoriIstogrammaGreen(Contatore) = 0
                ArrayValoriIstogrammaBlue(Contatore) = 0
            End If

        Next

        DisplayHistogramOrder = 2
        FlagTipoMyHistogram = 1

        AltezzaIstogrammaGlobal = 400
        LarghezzaIstogrammaGlobal = 720
        TopIstogrammaGlobal = 0
        LeftIstogrammaGlobal = 0
        ' The display settings are globals that the histogram form reads while it is open modally.
        NumeroPixelIstogrammaHSL = ContaPixelPositiviLoc

        FormIstogramma = New MyHistogramHueForm
        FormIstogramma.ShowDialog()
        FormIstogramma.Dispose()

    End Sub

    ''' <summary>
    ''' On a little-endian machine GetBytes puts the lowest byte first, so bytes 2, 1 and 0 hold
    ''' red, green and blue of an 0xAARRGGBB value: &amp;H00FF8000 gives 255, 128, 0.
    ''' </summary>
    Public Sub IntegerToRGB(ByVal IntegerInput As Integer, ByRef RedOutput As Byte, ByRef GreenOutput As Byte, ByRef BlueOutput As Byte)

        Dim ByteArray() As Byte

        ByteArray = BitConverter.GetBytes(IntegerInput)

        RedOutput = ByteArray(2)
        GreenOutput = ByteArray(1)
        BlueOutput = ByteArray(0)

    End Sub

    ''' <summary>
    ''' Returns 0 (white text) for dark backgrounds and 1 (black text) otherwise. The threshold 383
    ''' is about half of the maximum sum 765. For example (128, 128, 126) sums to 382 and gives 0.
    ''' </summary>
    Public Function SetColorTextLabel(ByVal RL As Byte, ByVal GL As Byte, ByVal BL As Byte) As Byte

        Dim BrightnessLoc As Integer

        ' Converting RL to Integer first makes the addition Integer, so 200 + 200 + 200 cannot
        ' overflow Byte.
        BrightnessLoc = CInt(RL) + GL + BL

        If BrightnessLoc < 383 Then
            Return (0) 'WHITE
        Else
            Return (1) 'BLACK
        End If

    End Function

    Public Sub CropImageEdge()

        Dim FromFormQuestion As String
        Dim ValoreNumericoInserito As Integer
        Dim LarghezzaBordoAttuale As Byte
        Dim FormScelta As Form

        FromFormQuestion = ""

        FlagTipoFormChooseNew = 4

        FormScelta = New FormChooseNew
        FormScelta.ShowDialog()

        ' A return of 2 clears the crop border and 3 leaves it unchanged. Both exit, while 1, or
        ' any other value, goes on to ask for a width.
        Select Case FlagReturnFormChooseNew

            Case Is = 1

            Case Is = 2
                FlagLarghezzaCropBordo = 0
                Exit Sub

            Case Is = 3
                Exit Sub

        End Select

        LarghezzaBordoAttuale = FlagLarghezzaCropBordo

        Do

            ' Each pass presets the input box with the stored width, not with the rejected entry.
            ValoreNumericoInserito = LarghezzaBordoAttuale

            If ValoreNumericoInserito > 0 Then
                MIBDefValue = Trim(Str(ValoreNumericoInserito))
            Else
                MIBDefValue = "0"
            End If

            MIBLabel = "Enter the width of image border (127 pixels max.)"
            Dim FormInput As MyInputBox
            FormInput = New MyInputBox
            FormInput.ShowDialog()
            FormInput.Dispose()
            FromFormQuestion = Trim(MIBOutputValue)

            ' An empty answer cancels and leaves FlagLarghezzaCropBordo unchanged.
            If FromFormQuestion = "" Then
                Exit Sub
            End If


            ' Entries longer than three characters are rejected before Val reads them. Val then
            ' takes only the leading number, so "12a" counts as 12.
            If Len(Trim(FromFormQuestion)) > 3 Then

                Beep()
                FromFormQuestion = "WARNING: WRONG PIXEL NUMBER (RANGE: 1-127)"

                MsgFormMessage = FromFormQuestion
                ButtonsFormMessage = 1
                ApriFormMessage(1)

            Else
                ValoreNumericoInserito = CInt(Val(FromFormQuestion))

                If ValoreNumericoInserito <= 0 Then

                    Beep()
                    FromFormQuestion = "WARNING: WRONG PIXEL NUMBER (RANGE: 1-127)"

                    MsgFormMessage = FromFormQuestion
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)

                Else


                    If ValoreNumericoInserito > 127 Then

                        Beep()

                        FromFormQuestion = "WARNING: THE MAXIMUM ALLOWED PIXEL NUMBER IS 127"

                        MsgFormMessage = FromFormQuestion
                        ButtonsFormMessage = 1
                        ApriFormMessage(1)

                    Else

                        Exit Do

                    End If

                End If

            End If

        Loop

        ' The value reaching here is always in 1 to 127, so CByte cannot overflow.
        FlagLarghezzaCropBordo = CByte(ValoreNumericoInserito)


    End Sub

    ''' <summary>
    ''' Handles menu items 3 to 6, and any other value does nothing. Item 3 restores the
    ''' peripheral-background, white-area, blank-rectangle and crop settings to their defaults and
    ''' saves. Items 4 to 6 open the shared slider form with a range and reset value, and only an
    ''' OutputFlagFormSlider of 1 stores the new value and calls SalvaSetup.
    ''' </summary>
    Public Sub GestioneComuneMenuOptions(ByVal MenuItemInput As Byte)

        Dim SliderForm As FormSlider

        Select Case MenuItemInput
            Case 3
                FlagGestioneBackgroundPeriferico = 0
                CutOffMinimoGrandezzaZonePeriferiche = DefaultCutOffMinimoGrandezzaZonePeriferiche
                IntensitàDetectionAreeBianche = DefaultIntensitàDetectionAreeBianche
                AmpiezzaAreaBianca = DefaultAmpiezzaAreaBianca
                FlagBlankRectangle = False
                BlankTopX = 0
                BlankTopY = 0
                BlankBottomX = 0
                BlankBottomY = 0
                FlagLarghezzaCropBordo = 0
                SalvaSetup()

            Case 4

                TitoloFormSlider = "Cut-off of image white areas sum (no. of pixels)"
                ValMinFormSlider = 0
                ' The slider's upper limit is 25 times the default cut-off.
                ValMaxFormSlider = DefaultCutOffMinimoGrandezzaZonePeriferiche * 25
                ValueFormSlider = CutOffMinimoGrandezzaZonePeriferiche
                ResetValueFormSlider = DefaultCutOffMinimoGrandezzaZonePeriferiche

                SliderForm = New FormSlider
                SliderForm.ShowDialog()

                Select Case OutputFlagFormSlider

                    Case 0

                    Case 1
                        CutOffMinimoGrandezzaZonePeriferiche = ValueFormSlider
                        SalvaSetup()

                    Case 2

                End Select

            Case 5

                TitoloFormSlider = "Strength of whitening (range: 1-100)"
                ValMinFormSlider = 1
                ValMaxFormSlider = 100
                ValueFormSlider = IntensitàDetectionAreeBianche
                ResetValueFormSlider = DefaultIntensitàDetectionAreeBianche

                SliderForm = New FormSlider
                SliderForm.ShowDialog()

                Select Case OutputFlagFormSlider

                    Case 0

                    Case 1

                        IntensitàDetectionAreeBianche = ValueFormSlider
                        SalvaSetup()

                    Case 2

                End Select

            Case 6

                TitoloFormSlider = "Minimum side of a white square unit (no. of pixels)"
                ValMinFormSlider = 1
                ValMaxFormSlider = 40
                ValueFormSlider = AmpiezzaAreaBianca
                ResetValueFormSlider = DefaultAmpiezzaAreaBianca

                SliderForm = New FormSlider
                SliderForm.ShowDialog()

                Select Case OutputFlagFormSlider

                    Case 0

                    Case 1

                        AmpiezzaAreaBianca = ValueFormSlider
                        SalvaSetup()

                    Case 2

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' After SubSortTiles reorders DensitàCellulePositiveTile, this averages the
    ''' NumeroTilesDaOrdinare entries found by walking down from index ContatoreTilesElaborati. The
    ''' decrement changes only the ByVal copy. A count of 0 gives 0/0, which is NaN in Single
    ''' division.
    ''' </summary>
    Public Function StatisticaDensitàTilesConSort(ByVal IndiceTipoBackgroundTileLoc As Integer, ByVal ContatoreTilesElaborati As Integer, ByVal NumeroTilesDaOrdinare As Byte) As Single

        Dim Contatore As Integer
        Dim DensitàMassima As Single
        Dim LoopMax As Byte

        DensitàMassima = 0

        LoopMax = NumeroTilesDaOrdinare

        SubSortTiles(ContatoreTilesElaborati, DensitàCellulePositiveTile)

        For Contatore = 1 To LoopMax
            DensitàMassima = DensitàMassima + DensitàCellulePositiveTile(IndiceTipoBackgroundTileLoc, ContatoreTilesElaborati)
            ContatoreTilesElaborati = ContatoreTilesElaborati - 1
        Next Contatore

        DensitàMassima = CSng(DensitàMassima / NumeroTilesDaOrdinare)

        Return (DensitàMassima)

    End Function

    ''' <summary>
    ''' Turns the three channel matrices into a bitmap, applies the brightness/contrast/gamma stage
    ''' and then the per-channel colour stage, and writes the result back into the same ByRef
    ''' matrices. Each stage is skipped when all its settings equal 100 and FlagForceTester is off.
    ''' </summary>
    Private Sub Tester(ByRef MatriceRedLoc As Byte(,), ByRef MatriceGreenLoc As Byte(,), ByRef MatriceBlueloc As Byte(,))

        Dim BitmapInput As Bitmap
        Dim BitmapOutput As Bitmap
        Dim AlphaSng As Single
        Dim LightnessSng As Single
        Dim ContrastSng As Single
        Dim GammaSng As Single
        Dim RedSng As Single
        Dim GreenSng As Single
        Dim BlueSng As Single

        AlphaSng = 1
        LightnessSng = 1
        ContrastSng = 1
        GammaSng = 1

        RedSng = 1
        GreenSng = 1
        BlueSng = 1

        BitmapInput = DaMatriciColoreABitmap(MatriceRedLoc, MatriceGreenLoc, MatriceBlueloc)

        If Not FlagForceTester And BrightnessTransform = 100 And ContrastTransform = 100 And GammaTransform = 100 Then
            BitmapOutput = BitmapInput
        Else
            LightnessSng = DaPercentualeASingle(BrightnessTransform)
            ContrastSng = DaPercentualeASingle(ContrastTransform)
            GammaSng = ConversioneGammaDaByteASingle(GammaTransform)
            BitmapOutput = MyChangeImageAttributes(BitmapInput, LightnessSng, ContrastSng, GammaSng)
        End If

        If Not FlagForceTester And RedTransform = 100 And GreenTransform = 100 And BlueTransform = 100 Then
            ' The two bitmap variables swap roles, so BitmapInput now holds the output of the
            ' second stage that gets written back.
            BitmapInput = BitmapOutput
        Else
            RedSng = DaPercentualeASingle(RedTransform)
            GreenSng = DaPercentualeASingle(GreenTransform)
            BlueSng = DaPercentualeASingle(BlueTransform)
            BitmapInput = MyChangeColorImageAttributes(BitmapOutput, RedSng, GreenSng, BlueSng)
        End If

        DaBitmapAMatriciColore(BitmapInput, MatriceRedLoc, MatriceGreenLoc, MatriceBlueloc)

    End Sub


End Module
