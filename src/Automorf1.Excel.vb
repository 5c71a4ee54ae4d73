' Writes a table of results either to an Excel workbook driven through late-bound COM or, when
' FlagPresenzaInstallazioneExcel is False, to the OutputDatiAlternativo array that is saved as
' tab-separated text. The calls must run in order: InizializzaOutputExcel, then
' InserisciCellaExcel for each cell, then the optional formatting calls, then SalvaFileExcel. They
' share oExcel, oBook, oSheet, the array and the last column and row written. Any error in these
' routines shows a message, quits Excel through ChiudiExcel and ends the program. The module also
' checks a file's stored calibration against the active one, returns the fit-to-screen percentage,
' totals object areas from a binary file, and tests strings for digits only.
Option Compare Text

Imports Microsoft.Win32

Partial Module Automorf1
    ''' <summary>
    ''' These are Excel's own alignment constants, declared here because the late-bound oSheet gives
    ''' no access to Excel's enumerations.
    ''' </summary>
    Public Const xlCenter As Integer = -4108
    Public Const xlTop As Integer = -4160

    ''' <summary>
    ''' Returns 0 when the file's calibration matches, 1 after showing a warning, and 128 on any
    ''' runtime error. The decoded string holds six X/Y pixel-size pairs in its first 96 characters,
    ''' then calibration names, each ending in vbLf.
    ''' </summary>
    Function DecodificaStringaCalibrazione(ByVal InputString As String, ByVal InputCalibration As String) As Byte
        On Error GoTo DecodificaStringaCalibrazioneErr
        Dim InputStringDecrypted, TempString1, TempString2, RemainingString, xaus, CalibrationString As String
        Dim TestoMessaggio As String = vbCrLf
        Dim i, n As Integer
        Dim Calibration() As String = New String(6) {}
        Dim FlagStatus, k As Byte
        Dim PixelXLoc As Double = 0.0
        Dim PixelYLoc As Double = 0.0
        Dim PixelXArrayComodoLoc(6), PixelYArrayComodoLoc(6) As Double
        Dim PixelXArray(6), PixelYArray(6) As Double
        Dim PixelXAttivaLoc, PixelYAttivaLoc As Double

        ' Index 0 of these arrays is never filled, so calibrations are numbered 1 to 6.
        PixelXArray(1) = PixelXCal1
        PixelYArray(1) = PixelYCal1

        PixelXArray(2) = PixelXCal2
        PixelYArray(2) = PixelYCal2

        PixelXArray(3) = PixelXCal3
        PixelYArray(3) = PixelYCal3

        PixelXArray(4) = PixelXCal4
        PixelYArray(4) = PixelYCal4

        PixelXArray(5) = PixelXCal5
        PixelYArray(5) = PixelYCal5

        PixelXArray(6) = PixelXCal6
        PixelYArray(6) = PixelYCal6

        InputStringDecrypted = DecodeData1(InputString)
        ' Six pairs times two values times eight characters gives 96. CvNumbers.CVD reads each
        ' 8-character slice as a Double.
        TempString1 = MyLeft(InputStringDecrypted, 96)
        i = 1
        xaus = Mid(TempString1, i, 8) : PixelXArrayComodoLoc(1) = CvNumbers.CVD(xaus) : i = i + 8 : xaus = Mid(TempString1, i, 8) : PixelYArrayComodoLoc(1) = CvNumbers.CVD(xaus) : i = i + 8
        xaus = Mid(TempString1, i, 8) : PixelXArrayComodoLoc(2) = CvNumbers.CVD(xaus) : i = i + 8 : xaus = Mid(TempString1, i, 8) : PixelYArrayComodoLoc(2) = CvNumbers.CVD(xaus) : i = i + 8
        xaus = Mid(TempString1, i, 8) : PixelXArrayComodoLoc(3) = CvNumbers.CVD(xaus) : i = i + 8 : xaus = Mid(TempString1, i, 8) : PixelYArrayComodoLoc(3) = CvNumbers.CVD(xaus) : i = i + 8
        xaus = Mid(TempString1, i, 8) : PixelXArrayComodoLoc(4) = CvNumbers.CVD(xaus) : i = i + 8 : xaus = Mid(TempString1, i, 8) : PixelYArrayComodoLoc(4) = CvNumbers.CVD(xaus) : i = i + 8
        xaus = Mid(TempString1, i, 8) : PixelXArrayComodoLoc(5) = CvNumbers.CVD(xaus) : i = i + 8 : xaus = Mid(TempString1, i, 8) : PixelYArrayComodoLoc(5) = CvNumbers.CVD(xaus) : i = i + 8
        xaus = Mid(TempString1, i, 8) : PixelXArrayComodoLoc(6) = CvNumbers.CVD(xaus) : i = i + 8 : xaus = Mid(TempString1, i, 8) : PixelYArrayComodoLoc(6) = CvNumbers.CVD(xaus)
        '
        TempString1 = MyRight(InputStringDecrypted, Len(InputStringDecrypted) - 96)
        '
        CalibrationString = ""
        '
        n = 0
        ' Splits the rest on vbLf. "10X" & vbLf & "20X" & vbLf gives Calibration(1) = "10X" and
        ' Calibration(2) = "20X". Text after the last vbLf is dropped. A seventh name overflows
        ' Calibration(6) and ends at the error label with 128.
        For i = 1 To Len(TempString1)
            TempString2 = Mid(TempString1, i, 1)
            If TempString2 <> vbLf Then
                CalibrationString = CalibrationString & TempString2
            Else
                n = n + 1
                Calibration(n) = CalibrationString
                CalibrationString = ""
            End If
        Next
        '
        FlagStatus = 0
        k = 0
        '
        For i = 1 To 6
            ' The comparison ignores case, and the last matching name wins. Its stored pixel sizes
            ' are used only in the second warning text.
            If UCase(Calibration(i)) = UCase(InputCalibration) Then k = i : PixelXLoc = PixelXArrayComodoLoc(k) : PixelYLoc = PixelYArrayComodoLoc(k)
        Next

        If k = 0 Then
            MsgFormMessage = "WARNING: FILE WAS CAPTURED WITH A DIFFERENT MAGNIFICATION"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            FlagStatus = 1
        Else
            '
            PixelXAttivaLoc = PixelXArray(CInt(FlagCalibrazioneAttiva)) : PixelYAttivaLoc = PixelYArray(CInt(FlagCalibrazioneAttiva))
            k = 0
            '
            For i = 1 To 6
                Dim p1, p2 As Double
                p1 = PixelXArrayComodoLoc(i)
                p2 = PixelYArrayComodoLoc(i)
                If (PixelXAttivaLoc = p1) And (PixelYAttivaLoc = p2) Then k = i
            Next
            If k = 0 Then
                TempString1 = "WARNING: FILE WAS CAPTURED WITH DIFFERENT MAGNIFICATION SETTINGS"
                ' Str puts a leading space before positive numbers, and Trim removes it.
                RemainingString = "(pixel X = " & Trim(Str(PixelXLoc)) & ";  "
                CalibrationString = "pixel Y = " & Trim(Str(PixelYLoc)) & ")"
                MsgFormMessage = TempString1 & TestoMessaggio & TestoMessaggio & RemainingString & CalibrationString
                ButtonsFormMessage = 2
                ApriFormMessage(1)
                FlagStatus = 1
            Else
                'Non faccio nulla
            End If
        End If
        DecodificaStringaCalibrazione = FlagStatus
        Exit Function
' Any failure, including in DecodeData1 or CVD, returns 128 without showing a message.
DecodificaStringaCalibrazioneErr:
        FlagStatus = 128
        DecodificaStringaCalibrazione = FlagStatus
        Exit Function
    End Function

    ''' <summary>
    ''' Looks for the application's ProgID key under HKEY_CLASSES_ROOT. Any registry error also
    ''' gives False.
    ''' </summary>
    Function isInstalled(ByVal App As MSApp) As Boolean
        On Error GoTo isInstalledErr
        Dim strSubKey As String = ""
        Select Case App
            Case MSApp.Access
                strSubKey = "Access.Application"
            Case MSApp.Excel
                strSubKey = "Excel.Application"
            Case MSApp.Word
                strSubKey = "Word.Application"
            Case MSApp.Outlook
                strSubKey = "Outlook.Application"
        End Select
        Dim rk As RegistryKey = Registry.ClassesRoot
        Dim sk1 As RegistryKey = rk.OpenSubKey(strSubKey)
        'if we could not open the subkey then its not installed
        If sk1 Is Nothing Then
            Return False
        Else
            sk1.Close()
            Return True
        End If
isInstalledErr:
        Return False
    End Function

    ''' <summary>
    ''' Must run before any InserisciCellaExcel call. The text-mode array is indexed column first,
    ''' then row. Excel mode opens a new workbook and writes to its first worksheet.
    ''' </summary>
    Sub InizializzaOutputExcel()
        On Error GoTo InizializzaOutputExcelErr
        If FlagPresenzaInstallazioneExcel = False Then
            ReDim OutputDatiAlternativo(NumeroMassimoColonneTxt, NumeroMassimoRigheExcel)
        Else
            oExcel = CreateObject("Excel.Application")
            oBook = oExcel.Workbooks.Add
            oSheet = oBook.Worksheets(1)
        End If
        Exit Sub
InizializzaOutputExcelErr:
        ' Reset closes every file opened with FileOpen before the message shows and the program
        ' ends.
        Reset()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Excel_1)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        ChiudiExcel()
        End
    End Sub

    ''' <summary>
    ''' Quits a running Excel without a save prompt, so an error that ends the program leaves no
    ''' hidden Excel behind.
    ''' </summary>
    Sub ChiudiExcel()
        If FlagPresenzaInstallazioneExcel = True AndAlso oExcel IsNot Nothing Then
            oExcel.DisplayAlerts = False
            oExcel.Quit()
            oExcel = Nothing
        End If
    End Sub

    ''' <summary>
    ''' In text mode the last column and row are simply those of the latest call, not the largest
    ''' seen. SalvaFileExcel writes up to them, so the bottom-right cell must be written last.
    ''' </summary>
    Sub InserisciCellaExcel(ByVal Colonna As Integer, ByVal Riga As Integer, ByVal Dato As String, ByVal FormatoDato As Byte)
        On Error GoTo InserisciCellaExcelErr
        Dim TestoInCella, GammaCella As String
        Dim Rit7 As Byte
        If FlagPresenzaInstallazioneExcel = False Then
            UltimaColonnaInserita = Colonna
            UltimaRigaInserita = Riga
            ' A number may come with either separator (ArrotondaADueCifre gives ",06" for 0.06).
            If IsNumeric(DaVirgolaAPunto(Dato)) = True Then
                ' Number text is rewritten with the separator chosen by SeparatoreNumerico. With
                ' 0, ",06" becomes ".06". Values other than 0 or 1 leave the text unchanged.
                Select Case SeparatoreNumerico
                    Case 0
                        Dato = DaVirgolaAPunto(Dato)
                    Case 1
                        Dato = DaPuntoAVirgola(Dato)
                End Select
            End If
            OutputDatiAlternativo(Colonna, Riga) = Dato
        Else
            TestoInCella = ""
            ' One letter per column: column 3 and row 12 give "C12", so only columns 1 to 26 map
            ' to letters A to Z.
            GammaCella = Chr(64 + Colonna) & Trim(Str(Riga))
            Rit7 = 0
            ' With a FormatoDato other than 0 or 1, TestoInCella stays empty and the cell is
            ' written blank.
            Select Case FormatoDato
                Case 0
                    TestoInCella = Dato
                Case 1
                    TestoInCella = DaVirgolaAPunto(Dato)
            End Select
            ' Rit7 goes into the error message and shows whether the failure came while writing
            ' the cell (1) or before it (0).
            Rit7 = 1
            oSheet.Range(GammaCella).Value = TestoInCella
        End If
        Exit Sub
InserisciCellaExcelErr:
        Reset()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " " & Str(Rit7) & " (Excel_2)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        ChiudiExcel()
        End
    End Sub

    ''' <summary>
    ''' ColonnaIniziale 1, ColonnaFinale 4 and NumeroRiga 1 give the range "A1:D1". Nothing happens
    ''' in text mode.
    ''' </summary>
    Sub ImpostaRigaBoldExcel(ByVal ColonnaIniziale As Integer, ByVal ColonnaFinale As Integer, ByVal NumeroRiga As Integer)
        On Error GoTo ImpostaRigaBoldExcelErr
        Dim DallaCellaLocal, AllaCellaLocal, GammaLoc As String
        If FlagPresenzaInstallazioneExcel = False Then Exit Sub
        DallaCellaLocal = Chr(64 + ColonnaIniziale)
        AllaCellaLocal = Chr(64 + ColonnaFinale)
        GammaLoc = DallaCellaLocal & Trim(Str(NumeroRiga)) & ":" & AllaCellaLocal & Trim(Str(NumeroRiga))
        oSheet.Range(GammaLoc).Font.Bold = True
        Exit Sub
ImpostaRigaBoldExcelErr:
        Reset()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Excel_3)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        ChiudiExcel()
        End
    End Sub

    ''' <summary>
    ''' Aligns the first row to the top and autofits it. It then sets rows 2 to NumeroUltimaRiga to
    ''' alignment 1, but the next loop sets every row from 1 on to xlCenter, and that setting is the
    ''' one that remains.
    ''' </summary>
    Sub FormattazioneFinaleWorksheet(ByVal ColonnaIniziale As Integer, ByVal ColonnaFinale As Integer, ByVal NumeroPrimaRiga As Integer, ByVal NumeroUltimaRiga As Integer)
        On Error GoTo FormattazioneFinaleWorksheetErr
        Dim DallaCellaLocal, AllaCellaLocal, GammaLoc As String
        Dim i As Integer
        If FlagPresenzaInstallazioneExcel = False Then Exit Sub
        DallaCellaLocal = Chr(64 + ColonnaIniziale)
        AllaCellaLocal = Chr(64 + ColonnaFinale)
        GammaLoc = DallaCellaLocal & Trim(Str(NumeroPrimaRiga)) & ":" & AllaCellaLocal & Trim(Str(NumeroPrimaRiga))
        oSheet.range(GammaLoc).VerticalAlignment = xlTop
        oSheet.range(GammaLoc).Columns.AutoFit()
        For i = 2 To NumeroUltimaRiga
            DallaCellaLocal = Chr(64 + ColonnaIniziale)
            AllaCellaLocal = Chr(64 + ColonnaFinale)
            GammaLoc = DallaCellaLocal & Trim(Str(i)) & ":" & AllaCellaLocal & Trim(Str(i))
            oSheet.range(GammaLoc).HorizontalAlignment = 1
        Next
        For i = 1 To NumeroUltimaRiga
            DallaCellaLocal = Chr(64 + ColonnaIniziale)
            AllaCellaLocal = Chr(64 + ColonnaFinale)
            GammaLoc = DallaCellaLocal & Trim(Str(i)) & ":" & AllaCellaLocal & Trim(Str(i))
            oSheet.range(GammaLoc).HorizontalAlignment = xlCenter
        Next
        For i = 2 To NumeroUltimaRiga
            ' The parameters are overwritten here, so this loop autofits column A on each row from
            ' 2 on.
            ColonnaIniziale = 1 : ColonnaFinale = 1
            DallaCellaLocal = Chr(64 + ColonnaIniziale)
            AllaCellaLocal = Chr(64 + ColonnaFinale)
            GammaLoc = DallaCellaLocal & Trim(Str(i)) & ":" & AllaCellaLocal & Trim(Str(i))
            oSheet.range(GammaLoc).Columns.AutoFit()
        Next
        Exit Sub
FormattazioneFinaleWorksheetErr:
        Reset()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Excel_AF)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        ChiudiExcel()
        End
    End Sub

    ''' <summary>
    ''' In text mode the name keeps all but its last four characters and gets "txt", so
    ''' "report.xlsx" becomes "report.txt". In Excel mode, Excel is quit after saving.
    ''' </summary>
    Sub SalvaFileExcel(ByVal NomeFile As String)
        On Error GoTo SalvaFileExcelErr
        Dim Strin As String
        Dim i, j, NumeroBytes, FH As Integer
        If FlagPresenzaInstallazioneExcel = False Then
            FH = FreeFile()
            NumeroBytes = Len(NomeFile)
            NomeFile = MyLeft(NomeFile, NumeroBytes - 4) & "txt"
            FileOpen(FH, NomeFile, OpenMode.Output)
            ' Each output line is one column, with that column's rows joined by tabs. The table is
            ' therefore written transposed. Each line ends with a tab, then Chr(10), then the
            ' terminator PrintLine adds.
            For i = 1 To UltimaColonnaInserita
                Strin = ""
                For j = 1 To UltimaRigaInserita
                    Strin = Strin & OutputDatiAlternativo(i, j) & Chr(9)
                Next
                Strin = Strin & Chr(10)
                PrintLine(FH, Strin)
            Next
            FileClose(FH)
        Else
            ' Alerts are turned off before SaveAs so neither SaveAs nor Quit stops on a prompt.
            oExcel.DisplayAlerts = False
            oBook.SaveAs(NomeFile)
            oExcel.Quit()
            ' Once oExcel is Nothing, a later ChiudiExcel does nothing. InizializzaOutputExcel
            ' must run again before more cells are written.
            oExcel = Nothing
        End If
        Exit Sub
SalvaFileExcelErr:
        Reset()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Excel_4)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        ChiudiExcel()
        End
    End Sub

    ''' <summary>
    ''' Runs CaricaCalibrazione first so FlagCalibrazioneAttiva is current. Returns -1 when no
    ''' calibration is active or its automatic percentage is still -1. FlagFitToScreen 1 returns 100
    ''' and 2 returns the stored percentage. Any other value shows a message and ends the program.
    ''' </summary>
    Function ImpostaFitToScreen() As Double
        Dim Percentuale As Double
        CaricaCalibrazione()
        If FlagCalibrazioneAttiva = 0 Then
            MsgActivateCalibration()
            Percentuale = -1
            Return Percentuale 'DEVE ESSERCI CALIBRAZIONE ATTIVA
        Else
            If AutomaticResizePercentageArray(CInt(FlagCalibrazioneAttiva)) = -1 Then
                MsgFormMessage = "WARNING: YOU MUST COMPLETE SETUP OF CALIBRATION" & vbLf & vbLf & "(CHECK <Calibration>)"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Percentuale = -1
                Return Percentuale 'DEVE ESSERCI CALIBRAZIONE ATTIVA
            Else
                If FlagFitToScreen = 1 Then
                    Percentuale = 100
                    Return Percentuale
                ElseIf FlagFitToScreen = 2 Then
                    Percentuale = AutomaticResizePercentageArray(CInt(FlagCalibrazioneAttiva))
                    ' A stored percentage below 1, for example 0.5, beeps and falls back to 100.
                    If Percentuale < 1 Then Beep() : Percentuale = 100
                    Return Percentuale
                Else
                    MsgFormMessage = "ERROR: RESTART PROGRAM"
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    End
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads a common header, a Double and an Integer, then an object count. Each object has an
    ''' Integer count, then six Integers if that count is -1 or four otherwise, then a Double area.
    ''' On error the warning shows and the ByRef outputs keep their incoming values.
    ''' </summary>
    Public Sub LeggiFileAreeLinfocitarie(ByVal NomeFileLoc As String, ByRef NumeroLinfocitiLoc As Integer, ByRef AreaTotaleLoc As Double)
        Dim X1, X2, Y1, Y2, Y3, Y4, FH, NumeroObject, NumeroPunti As Integer
        Dim AreaTotale, Area1 As Double
        Dim NumeroPuntiLetti As Integer
        On Error GoTo LeggiFileAreeLinfocitarieErr
        Dim i As Integer
        Dim NumeroLinfociti As Integer = 0
        Dim SommaAree As Double = 0.0
        Dim NumeroPuntiXY As Integer = 0
        Dim SMx As Double = 0.0
        FH = FreeFile()
        '
        FileOpen(FH, NomeFileLoc, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ReadFileCommonHeader(FH)
        FileGet(FH, Area1)
        FileGet(FH, NumeroPuntiLetti)
        SMx = SMx + Area1
        NumeroPuntiXY = NumeroPuntiXY + NumeroPuntiLetti
        FileGet(FH, NumeroObject)
        For i = 1 To NumeroObject
            FileGet(FH, NumeroPunti)
            If NumeroPunti = -1 Then
                FileGet(FH, X1)
                FileGet(FH, X2)
                FileGet(FH, Y1)
                FileGet(FH, Y2)
                FileGet(FH, Y3)
                FileGet(FH, Y4)
            Else
                FileGet(FH, Y1)
                FileGet(FH, Y2)
                FileGet(FH, Y3)
                FileGet(FH, Y4)
            End If
            FileGet(FH, AreaTotale)
            ' Only a strictly positive area counts. An object with count -1 and area 12.5 adds 1
            ' and 12.5, while an area of 0 or below adds nothing.
            If System.Math.Sign(AreaTotale) = 1 Then
                NumeroLinfociti = NumeroLinfociti + System.Math.Abs(NumeroPunti)
                SommaAree = SommaAree + AreaTotale
            End If
        Next
        FileClose(FH)
        NumeroLinfocitiLoc = NumeroLinfociti
        AreaTotaleLoc = SommaAree
        Exit Sub
LeggiFileAreeLinfocitarieErr:
        FileClose(FH)
        Beep()
        MsgFormMessage = "WARNING: IT IS POSSIBLE THAT <" & NomeFileLoc & "> FILE IS CORRUPT"
        ButtonsFormMessage = 1
        ApriFormMessage(1)
    End Sub

    ''' <summary>
    ''' Checks every character without stopping early. A sign, decimal point or space makes it
    ''' return False.
    ''' </summary>
    Function VerificaPresenzaSoliNumeri(ByVal InputString As String) As Boolean
        Dim i As Integer
        Dim flag As Byte = 0
        Dim TempString As String
        For i = 1 To Len(InputString)
            TempString = Mid(InputString, i, 1)
            ' 48 and 57 are the codes of "0" and "9", so only characters "0" through "9" pass. An
            ' empty string returns True.
            If Asc(TempString) < 48 Or Asc(TempString) > 57 Then flag = 1 'NON SONO NUMERI
        Next
        If flag = 0 Then Return True
        Return False
    End Function
End Module
