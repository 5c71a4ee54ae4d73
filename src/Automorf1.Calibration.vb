' Loads, checks and saves the six-slot calibration file kept in the setup folder, and keeps the
' module-wide calibration globals in step with it: per-slot pixel values, image size, horizontal
' and vertical DPI, magnification label, plus one resize factor. After a common header, every
' field is a string encoded with HF.EncodeData2 and written with MyPut. Readers decode each field
' with HF.DecodeData2 and parse it with MyVal in exactly the same order, so SalvaCalibrazione and
' both readers must change together. CaricaCalibrazione upgrades a file whose header version is
' below 2 by rewriting it through SalvaCalibrazione, reconciles setup labels with file labels and
' precomputes fit-to-window percentages. Option Compare Text makes every = and <> on strings here
' case-insensitive, so labels that differ only in case count as equal.
Option Compare Text

Imports System.Drawing.Printing
Imports System.IO
Imports System.Security.Permissions
Imports System.Math
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Imaging

Partial Public Module Automorf1

    '============================================ COMMON HEADER PARAMETERS =============================================

    '========================================

    '=================================================================================================================================
    '=========================================================== SEZIONE CALIBRAZIONE ================================================
    '=================================================================================================================================

    '=================================================================================================================================
    '=========================================================== SEZIONE CALIBRAZIONE ================================================
    '=================================================================================================================================
    Public Sub CaricaCalibrazione()
        ' Fills the calibration globals from the file, or resets them in memory when the file is
        ' absent. With a file, it runs an optional format upgrade inside the Do loop, reads the
        ' 7-fields-per-slot layout, reconciles labels, computes resize percentages and rebuilds
        ' CalibrationGlobalString.
        Dim LocalString As String
        Dim NewLine As String = vbCrLf
        Dim Msg As String
        Dim Msg1 As String
        Dim Msg2 As String
        Dim Msg3 As String
        Dim Msg4 As String
        Dim KI As Short
        Dim LocalHandle As Integer
        Dim LocalWidth As Integer
        Dim LocalHeight As Integer
        Dim CaricoLaRisoluzione() As String
        Dim NomeFileCompleto As String
        ' Replaces the module-wide HF codec before any decoding is done.
        HF = New clsCompression2()
        ' FreeFile picks an unused file number, and every reopen in the loop reuses it. This works
        ' because each pass closes the file before SalvaCalibrazione or the next FileOpen runs.
        LocalHandle = FreeFile()
        ' Indexes 1 to 6 hold the labels read from the file, one per slot; index 0 stays unused.
        ReDim CaricoLaRisoluzione(6)

        ' The file sits directly in the setup folder; CheckCoerenzaCalibrazioni and
        ' SalvaCalibrazione build the same path.
        NomeFileCompleto = PathSetupMyProgram & "\" & NomeFileCalibrazione
        ' Missing file: slots are blanked in memory only. Nothing is written,
        ' AutomaticResizePercentageArray is not touched and CalibrationGlobalString keeps its
        ' previous value.
        If FileExists(NomeFileCompleto) = False Then
            PixelXCal1 = 0.0
            PixelXCal2 = 0.0
            PixelXCal3 = 0.0
            PixelXCal4 = 0.0
            PixelXCal5 = 0.0
            PixelXCal6 = 0.0
            PixelYCal1 = 0.0
            PixelYCal2 = 0.0
            PixelYCal3 = 0.0
            PixelYCal4 = 0.0
            PixelYCal5 = 0.0
            PixelYCal6 = 0.0
            For KI = 1 To 6
                Magnification(KI) = ""
                ImageWidthCalibration(KI) = 0
                ImageHeightCalibration(KI) = 0
                ' -96 is the same default that the upgrade path below stores for both DPI values.
                ImageHorizontalDPIResolution(KI) = -96
                ImageVerticalDPIResolution(KI) = -96
            Next
        Else

            ' The loop ends only through Exit Do, when a header reports version 2 or more. A newer
            ' file exits on the first pass. An older one is read in the 5-fields-per-slot layout,
            ' rewritten, and reopened on the next pass so its new header is checked.
            Do
                FileOpen(LocalHandle, NomeFileCompleto, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                ReadFileCommonHeader(LocalHandle)
                ' Exit Do leaves the file open and positioned just after the header, so the reads
                ' after Loop continue from there.
                If NumeroVersioneCommonHeader >= 2 Then Exit Do
                ' Old layout per slot: label, pixel X, pixel Y, image width, image height, with no
                ' DPI fields.
                LocalString = MyGet(LocalHandle)
                CaricoLaRisoluzione(1) = HF.DecodeData2(LocalString)

                LocalString = MyGet(LocalHandle)
                PixelXCal1 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                PixelYCal1 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageWidthCalibration(1) = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageHeightCalibration(1) = MyVal(HF.DecodeData2(LocalString))

                LocalString = MyGet(LocalHandle)
                CaricoLaRisoluzione(2) = HF.DecodeData2(LocalString)

                LocalString = MyGet(LocalHandle)
                PixelXCal2 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                PixelYCal2 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageWidthCalibration(2) = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageHeightCalibration(2) = MyVal(HF.DecodeData2(LocalString))

                LocalString = MyGet(LocalHandle)
                CaricoLaRisoluzione(3) = HF.DecodeData2(LocalString)

                LocalString = MyGet(LocalHandle)
                PixelXCal3 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                PixelYCal3 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageWidthCalibration(3) = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageHeightCalibration(3) = MyVal(HF.DecodeData2(LocalString))

                LocalString = MyGet(LocalHandle)
                CaricoLaRisoluzione(4) = HF.DecodeData2(LocalString)

                LocalString = MyGet(LocalHandle)
                PixelXCal4 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                PixelYCal4 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageWidthCalibration(4) = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageHeightCalibration(4) = MyVal(HF.DecodeData2(LocalString))

                LocalString = MyGet(LocalHandle)
                CaricoLaRisoluzione(5) = HF.DecodeData2(LocalString)

                LocalString = MyGet(LocalHandle)
                PixelXCal5 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                PixelYCal5 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageWidthCalibration(5) = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageHeightCalibration(5) = MyVal(HF.DecodeData2(LocalString))

                LocalString = MyGet(LocalHandle)
                CaricoLaRisoluzione(6) = HF.DecodeData2(LocalString)

                LocalString = MyGet(LocalHandle)
                PixelXCal6 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                PixelYCal6 = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageWidthCalibration(6) = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ImageHeightCalibration(6) = MyVal(HF.DecodeData2(LocalString))
                LocalString = MyGet(LocalHandle)
                ' One resize factor follows the six slots in both layouts.
                FattoreRidimensionamento = MyVal(HF.DecodeData2(LocalString))

                ' Closed before SalvaCalibrazione opens the same file for writing.
                FileClose(LocalHandle)
                ' The old layout carries no DPI values, so both are set to the -96 default before
                ' the rewrite.
                For KI = 1 To 6
                    ImageHorizontalDPIResolution(KI) = -96
                    ImageVerticalDPIResolution(KI) = -96
                Next
                ' Rewrites the file in the 7-fields-per-slot layout from the globals just loaded,
                ' taking labels from Magnification rather than from the file. It also refreshes
                ' CalibrationGlobalString.
                SalvaCalibrazione()
                Beep()
                Msg1 = "INFO: YOU MUST UPDATE CALIBRATION FILE."
                Msg2 = "GO TO: <Calibration> <Edit> (select the calibration used) <Enter data manually> <Load resolution>"
                Msg3 = "AND LOAD AN IMAGE USED FOR THAT CALIBRATION."
                Msg4 = "COPY TO CLIPBOARD AND SAVE THIS INFO TO REMEMBER THE RIGHT STEPS."

                ' Blank lines separate the notice, the two-line instructions and the clipboard
                ' hint.
                MsgFormMessage = Msg1 & NewLine & NewLine & Msg2 & NewLine & Msg3 & NewLine & NewLine & Msg4
                ButtonsFormMessage = 130
                ' The dialog appears before the loop reopens the rewritten file and reads its
                ' header again.
                ApriFormMessage(1)
            Loop

            ' New layout per slot, in this order: label, pixel X, pixel Y, image width, image
            ' height, horizontal DPI, vertical DPI. Fields are matched purely by position, so this
            ' sequence must equal the write order in SalvaCalibrazione field for field.
            LocalString = MyGet(LocalHandle)
            CaricoLaRisoluzione(1) = HF.DecodeData2(LocalString)

            LocalString = MyGet(LocalHandle)
            PixelXCal1 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            PixelYCal1 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageWidthCalibration(1) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHeightCalibration(1) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ' DPI values come from the file only in this layout; the upgrade path set them to -96
            ' before writing them here.
            ImageHorizontalDPIResolution(1) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            ImageVerticalDPIResolution(1) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            CaricoLaRisoluzione(2) = HF.DecodeData2(LocalString)

            LocalString = MyGet(LocalHandle)
            PixelXCal2 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            PixelYCal2 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageWidthCalibration(2) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHeightCalibration(2) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHorizontalDPIResolution(2) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            ImageVerticalDPIResolution(2) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            CaricoLaRisoluzione(3) = HF.DecodeData2(LocalString)

            LocalString = MyGet(LocalHandle)
            PixelXCal3 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            PixelYCal3 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageWidthCalibration(3) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHeightCalibration(3) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHorizontalDPIResolution(3) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            ImageVerticalDPIResolution(3) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            CaricoLaRisoluzione(4) = HF.DecodeData2(LocalString)

            LocalString = MyGet(LocalHandle)
            PixelXCal4 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            PixelYCal4 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageWidthCalibration(4) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHeightCalibration(4) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHorizontalDPIResolution(4) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            ImageVerticalDPIResolution(4) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            CaricoLaRisoluzione(5) = HF.DecodeData2(LocalString)

            LocalString = MyGet(LocalHandle)
            PixelXCal5 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            PixelYCal5 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageWidthCalibration(5) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHeightCalibration(5) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHorizontalDPIResolution(5) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            ImageVerticalDPIResolution(5) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            CaricoLaRisoluzione(6) = HF.DecodeData2(LocalString)

            LocalString = MyGet(LocalHandle)
            PixelXCal6 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            PixelYCal6 = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageWidthCalibration(6) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHeightCalibration(6) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ImageHorizontalDPIResolution(6) = MyVal(HF.DecodeData2(LocalString))

            LocalString = MyGet(LocalHandle)
            ImageVerticalDPIResolution(6) = MyVal(HF.DecodeData2(LocalString))
            LocalString = MyGet(LocalHandle)
            ' The resize factor is the last field; nothing after it is read.
            FattoreRidimensionamento = MyVal(HF.DecodeData2(LocalString))

            ' The file is closed before any dialog or save below, so SalvaAbMagnificationFile
            ' never competes with this handle.
            FileClose(LocalHandle)
            ' Reconciles labels: a nonblank file label replaces the setup label whenever the
            ' trimmed texts differ case-insensitively; a blank file label leaves the setup label
            ' untouched. For example, setup "10X" against file "10x" passes silently, while setup
            ' "10x" against file "20x" warns and sets Magnification(KI) to "20x".
            For KI = 1 To 6
                CaricoLaRisoluzione(KI) = Trim(CaricoLaRisoluzione(KI))
                If CaricoLaRisoluzione(KI) <> "" Then
                    If Trim(Magnification(KI)) <> CaricoLaRisoluzione(KI) Then
                        Msg1 = "WARNING: MISMATCH BETWEEN MAGNIFICATION LABELS (SETUP = " & Magnification(KI) & " VERSUS CALIBRATION = " & CaricoLaRisoluzione(KI) & ")."
                        Msg2 = "SETUP LABEL WILL BE UPDATED"
                        MsgFormMessage = Msg1 & vbCrLf & vbCrLf & Msg2
                        ButtonsFormMessage = 1
                        ApriFormMessage(1)
                        Magnification(KI) = CaricoLaRisoluzione(KI)
                        ' The magnification file is saved once per mismatched slot, so three
                        ' mismatches give three dialogs and three saves.
                        SalvaAbMagnificationFile()
                    End If
                End If
            Next

            ' HFLocal holds the height; it is a separate local, distinct from the module-wide HF
            ' codec object.
            Dim LF As Integer
            Dim HFLocal As Integer
            For KI = 1 To 6
                LF = ImageWidthCalibration(KI)
                HFLocal = ImageHeightCalibration(KI)
                ' -1 marks a slot with no recorded image size. FindResizePercentageFitToWindow
                ' also returns -1 when the image already fits, so callers see -1 in both cases.
                If LF = 0 Or HFLocal = 0 Then
                    AutomaticResizePercentageArray(KI) = -1
                Else
                    Dim MaxPercentageResizeAvailable As Double
                    MaxPercentageResizeAvailable = FindResizePercentageFitToWindow(LF, HFLocal)
                    AutomaticResizePercentageArray(KI) = MaxPercentageResizeAvailable
                End If
            Next

            ' Rebuilds CalibrationGlobalString from the pixel values and the possibly updated
            ' labels.
            CreaStringaCalibrazione()

        End If

    End Sub

    ''' <summary>
    ''' Resets calibration on disk. It saves the magnification file first, while the labels are
    ''' still set. It then zeros the pixel values, labels and image sizes and writes them with
    ''' SalvaCalibrazione. CaricaAbMagnificationFile runs only after the blank-label calibration
    ''' file has been written.
    ''' </summary>
    Private Sub ReimpostaDatiFileCalibrazione()

        SalvaAbMagnificationFile()
        PixelXCal1 = 0.0
        PixelXCal2 = 0.0
        PixelXCal3 = 0.0
        PixelXCal4 = 0.0
        PixelXCal5 = 0.0
        PixelXCal6 = 0.0
        PixelYCal1 = 0.0
        PixelYCal2 = 0.0
        PixelYCal3 = 0.0
        PixelYCal4 = 0.0
        PixelYCal5 = 0.0
        PixelYCal6 = 0.0
        ' DPI entries and FattoreRidimensionamento are left as they are and written unchanged.
        For K = 1 To 6
            Magnification(K) = ""
            ImageWidthCalibration(K) = 0
            ImageHeightCalibration(K) = 0
        Next
        ' This also rebuilds CalibrationGlobalString; when the file was missing, this call creates
        ' it.
        SalvaCalibrazione()
        CaricaAbMagnificationFile()

    End Sub
    ''' <summary>
    ''' Returns 1 when at least one nonblank file label differs, trimmed and case-insensitively,
    ''' from the matching setup label, otherwise 0. As a side effect it loads every pixel, size and
    ''' DPI value and the resize factor into the globals, but leaves Magnification,
    ''' AutomaticResizePercentageArray and CalibrationGlobalString alone. A missing file, or one
    ''' whose six labels are all blank, is reset through ReimpostaDatiFileCalibrazione and yields 0.
    ''' </summary>
    Public Function CheckCoerenzaCalibrazioni() As Byte

        'Verifica eventuali problemini nel file di calibrazione.
        Dim LocalHandle As Integer
        Dim NumLocalString As String
        Dim StrLocalString As String
        Dim StrLocalString1 As String
        Dim StrLocalString2 As String
        Dim StrLocalString3 As String
        Dim StrLocalString4 As String
        Dim StrLocalString5 As String
        Dim StrLocalString6 As String
        Dim NomeFileDiCalibrazione As String
        Dim CaricoLaRisoluzione() As String
        Dim LocalCounter As Short
        Dim CheckValue As Byte
        Dim NewCheckValue As Byte

        ReDim CaricoLaRisoluzione(6)
        HF = New clsCompression2
        LocalHandle = FreeFile()
        NomeFileDiCalibrazione = PathSetupMyProgram & "\" & NomeFileCalibrazione
        NewCheckValue = 0

        ' Missing file: the reset creates it with blank labels, and the result is 0, meaning
        ' consistent.
        If FileExists(NomeFileDiCalibrazione) = False Then
            ReimpostaDatiFileCalibrazione()
            NewCheckValue = 0
            CheckCoerenzaCalibrazioni = NewCheckValue
            Exit Function
        End If

        FileOpen(LocalHandle, NomeFileDiCalibrazione, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ' The reads below follow the 7-fields-per-slot layout written by SalvaCalibrazione.
        ReadFileCommonHeader(LocalHandle)

        ' The labels go into a local array, so Magnification is compared but not changed here.
        NumLocalString = MyGet(LocalHandle)

        CaricoLaRisoluzione(1) = HF.DecodeData2(NumLocalString)

        NumLocalString = MyGet(LocalHandle)
        PixelXCal1 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        PixelYCal1 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageWidthCalibration(1) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHeightCalibration(1) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHorizontalDPIResolution(1) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        ImageVerticalDPIResolution(1) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        CaricoLaRisoluzione(2) = HF.DecodeData2(NumLocalString)

        NumLocalString = MyGet(LocalHandle)
        PixelXCal2 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        PixelYCal2 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageWidthCalibration(2) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHeightCalibration(2) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHorizontalDPIResolution(2) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        ImageVerticalDPIResolution(2) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        CaricoLaRisoluzione(3) = HF.DecodeData2(NumLocalString)

        NumLocalString = MyGet(LocalHandle)
        PixelXCal3 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        PixelYCal3 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageWidthCalibration(3) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHeightCalibration(3) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHorizontalDPIResolution(3) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        ImageVerticalDPIResolution(3) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        CaricoLaRisoluzione(4) = HF.DecodeData2(NumLocalString)

        NumLocalString = MyGet(LocalHandle)
        PixelXCal4 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        PixelYCal4 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageWidthCalibration(4) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHeightCalibration(4) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHorizontalDPIResolution(4) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        ImageVerticalDPIResolution(4) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        CaricoLaRisoluzione(5) = HF.DecodeData2(NumLocalString)

        NumLocalString = MyGet(LocalHandle)
        PixelXCal5 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        PixelYCal5 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageWidthCalibration(5) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHeightCalibration(5) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHorizontalDPIResolution(5) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        ImageVerticalDPIResolution(5) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        CaricoLaRisoluzione(6) = HF.DecodeData2(NumLocalString)

        NumLocalString = MyGet(LocalHandle)
        PixelXCal6 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        PixelYCal6 = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageWidthCalibration(6) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHeightCalibration(6) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        ImageHorizontalDPIResolution(6) = MyVal(HF.DecodeData2(NumLocalString))

        NumLocalString = MyGet(LocalHandle)
        ImageVerticalDPIResolution(6) = MyVal(HF.DecodeData2(NumLocalString))
        NumLocalString = MyGet(LocalHandle)
        FattoreRidimensionamento = MyVal(HF.DecodeData2(NumLocalString))

        FileClose(LocalHandle)
        NewCheckValue = 0
        CheckValue = 0
        ' CheckValue becomes 1 as soon as any slot has a nonblank label after trimming.
        For LocalCounter = 1 To 6
            CaricoLaRisoluzione(LocalCounter) = Trim(CaricoLaRisoluzione(LocalCounter))
            If CaricoLaRisoluzione(LocalCounter) <> "" Then
                CheckValue = 1
            End If
        Next

        ' All six labels blank: treated like a missing file, reset, and reported as 0.
        If CheckValue = 0 Then
            ReimpostaDatiFileCalibrazione()
            NewCheckValue = 0
            CheckCoerenzaCalibrazioni = NewCheckValue
            Exit Function
        End If


        ' Example: setup labels "10x","20x" with file labels "10x","" give 0, because blank file
        ' labels are skipped; file labels "10x","40x" give 1.
        For LocalCounter = 1 To 6

            StrLocalString = Trim(Magnification(LocalCounter))
            StrLocalString1 = Trim(CaricoLaRisoluzione(LocalCounter))
            If StrLocalString1 <> "" Then
                If StrLocalString <> StrLocalString1 Then
                    NewCheckValue = 1
                End If
            End If
        Next

        CheckCoerenzaCalibrazioni = NewCheckValue

    End Function

    ''' <summary>
    ''' Returns the percentage that scales a LocalWidth x LocalHeight image, keeping its aspect
    ''' ratio, to fit inside LarghezzaImmagineAdattataAlloSchermo x
    ''' AltezzaImmagineAdattataAlloSchermo. It returns -1 when no shrinking is needed.
    ''' </summary>
    Public Function FindResizePercentageFitToWindow(ByVal LocalWidth As Integer, ByVal LocalHeight As Integer) As Double
        Dim Scalex As Double
        Dim Scaley As Double
        Dim Percentage As Double
        Percentage = -1.0
        ' Both sides within bounds, with equality counting as within, means no resize and -1.
        If LocalWidth <= LarghezzaImmagineAdattataAlloSchermo And LocalHeight <= AltezzaImmagineAdattataAlloSchermo Then
            FindResizePercentageFitToWindow = Percentage
            Exit Function
        End If
        ' / always divides in floating point. Example: a 2000x1500 image in a 1000x900 area gives
        ' Scalex 0.5 and Scaley 0.6. If only one side exceeds, say 800x1800 in the same area,
        ' Scalex is 1.25 and Scaley 0.5.
        Scalex = LarghezzaImmagineAdattataAlloSchermo / LocalWidth
        Scaley = AltezzaImmagineAdattataAlloSchermo / LocalHeight
        ' The smaller scale makes the overflowing side fit, so both examples above return 50. On a
        ' tie the X branch runs, which yields the same number.
        If Scaley < Scalex Then
            Percentage = Scaley * 100
        Else
            Percentage = Scalex * 100
        End If

        FindResizePercentageFitToWindow = Percentage
        Exit Function

    End Function
    ''' <summary>
    ''' Writes every calibration global to the file as the header plus 43 encoded fields. These are
    ''' six slots of label, pixel X, pixel Y, width, height, horizontal DPI and vertical DPI, then
    ''' the resize factor. It then rebuilds CalibrationGlobalString.
    ''' </summary>
    Public Sub SalvaCalibrazione()
        Dim LocalHandle As Integer
        Dim NumStr As String
        Dim CryptStr1 As String
        Dim NomeFileDiCalibrazione As String

        ' Replaces the module-wide HF codec used for encoding.
        HF = New clsCompression2()
        LocalHandle = FreeFile()
        NomeFileDiCalibrazione = PathSetupMyProgram & "\" & NomeFileCalibrazione
        ' The share argument is left at its default, and -1 is FileOpen's own default record
        ' length.
        FileOpen(LocalHandle, NomeFileDiCalibrazione, OpenMode.Binary, OpenAccess.Write, , -1)

        ' The header goes first because both readers call ReadFileCommonHeader before the first
        ' field. CaricaCalibrazione also chooses the layout from the version it reports.
        WriteFileCommonHeader(LocalHandle)

        ' Labels are stored untrimmed; both readers trim them on load.
        NumStr = Magnification(1)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        ' Str always uses a period as decimal separator and adds a leading space for non-negative
        ' numbers. For example, Str(12.5) is " 12.5" and Str(-96) is "-96"; the readers turn these
        ' back into numbers with MyVal.
        NumStr = Str(PixelXCal1)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelYCal1)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageWidthCalibration(1))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHeightCalibration(1))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHorizontalDPIResolution(1))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageVerticalDPIResolution(1))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)

        NumStr = Magnification(2)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelXCal2)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelYCal2)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageWidthCalibration(2))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHeightCalibration(2))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHorizontalDPIResolution(2))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageVerticalDPIResolution(2))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)

        NumStr = Magnification(3)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelXCal3)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelYCal3)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageWidthCalibration(3))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHeightCalibration(3))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHorizontalDPIResolution(3))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageVerticalDPIResolution(3))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)

        NumStr = Magnification(4)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelXCal4)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelYCal4)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageWidthCalibration(4))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHeightCalibration(4))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHorizontalDPIResolution(4))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageVerticalDPIResolution(4))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)

        NumStr = Magnification(5)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelXCal5)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelYCal5)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageWidthCalibration(5))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHeightCalibration(5))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHorizontalDPIResolution(5))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageVerticalDPIResolution(5))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)

        NumStr = Magnification(6)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelXCal6)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(PixelYCal6)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageWidthCalibration(6))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHeightCalibration(6))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageHorizontalDPIResolution(6))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)
        NumStr = Str(ImageVerticalDPIResolution(6))
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)

        ' The resize factor is written last, after all six slots, matching where both readers
        ' expect it.
        NumStr = Str(FattoreRidimensionamento)
        CryptStr1 = HF.EncodeData2(NumStr)
        MyPut(LocalHandle, CryptStr1)

        FileClose(LocalHandle)
        ' Keeps CalibrationGlobalString in step with what was just written.
        CreaStringaCalibrazione()
    End Sub

    ''' <summary>
    ''' Builds CalibrationGlobalString. The twelve pixel values, each converted by CvNumbers.MKD,
    ''' come first in the order X1, Y1, X2, Y2 through X6, Y6. The six labels follow, and
    ''' ModCompr1.EncodeData1 encodes the whole string.
    ''' </summary>
    Private Sub CreaStringaCalibrazione()

        Dim RecordString As String
        Dim CompleteString As String

        RecordString = ""
        CompleteString = ""

        RecordString = CvNumbers.MKD(PixelXCal1)
        RecordString = RecordString & CvNumbers.MKD(PixelYCal1)

        RecordString = RecordString & CvNumbers.MKD(PixelXCal2)
        RecordString = RecordString & CvNumbers.MKD(PixelYCal2)

        RecordString = RecordString & CvNumbers.MKD(PixelXCal3)
        RecordString = RecordString & CvNumbers.MKD(PixelYCal3)

        RecordString = RecordString & CvNumbers.MKD(PixelXCal4)
        RecordString = RecordString & CvNumbers.MKD(PixelYCal4)

        RecordString = RecordString & CvNumbers.MKD(PixelXCal5)
        RecordString = RecordString & CvNumbers.MKD(PixelYCal5)

        RecordString = RecordString & CvNumbers.MKD(PixelXCal6)
        RecordString = RecordString & CvNumbers.MKD(PixelYCal6)

        Dim CountMag As Integer

        ' Every label, even an empty one, adds a vbLf, so the text part always has six
        ' terminators. For example, labels "10x" followed by five blanks give "10x" and then six
        ' line feeds.
        For CountMag = 1 To 6
            CompleteString = CompleteString & Magnification(CountMag) & vbLf
        Next

        ' The numeric block comes first and the label block second.
        CompleteString = RecordString & CompleteString
        CalibrationGlobalString = ModCompr1.EncodeData1(CompleteString)

    End Sub

End Module
