' Keeps the program's folder paths and its antibody, cell-area and magnification labels in step
' with the setup files in PathSetupMyProgram. Every record passes through the shared HF codec:
' EncodeData2 and MyPut on save, MyGet and DecodeData2 on load, after a common file header.
' CheckPathWinDrive rewrites stale drive letters and saves the paths again through SalvaPathFile.
' CaricaAbMagnificationFile fills the label arrays that CheckAbPresence,
' CheckMagnificationPresence and TrovaValoreAssolutoIngrandimento read, and the zoom routines keep
' menu check marks matched to their stored side lengths.
Option Compare Text

Partial Public Module Automorf1

    ''' <summary>
    ''' Only the first character of each non-empty path is compared with CommonDrive's drive letter.
    ''' If they differ, the Mid statement swaps that one character in place and leaves the rest of
    ''' the path as it is. For example, "D:\Tmp" with CommonDrive "c:" becomes "C:\Tmp". The flag
    ''' allows a single save at the end, and only when at least one path changed.
    ''' </summary>
    Sub CheckPathWinDrive()
        Dim NeedToSavePath As Byte = 0
        If PathFilesNuclei <> "" Then
            If Left(UCase(PathFilesNuclei), 1) <> Left(UCase(CommonDrive), 1) Then
                Mid(PathFilesNuclei, 1, 1) = Left(UCase(CommonDrive), 1)
                NeedToSavePath = 1
            End If
        End If
        If PathFilesRisultati <> "" Then
            If Left(UCase(PathFilesRisultati), 1) <> Left(UCase(CommonDrive), 1) Then
                Mid(PathFilesRisultati, 1, 1) = Left(UCase(CommonDrive), 1)
                NeedToSavePath = 1
            End If
        End If
        If PathFilesImmagini <> "" Then
            If Left(UCase(PathFilesImmagini), 1) <> Left(UCase(CommonDrive), 1) Then
                Mid(PathFilesImmagini, 1, 1) = Left(UCase(CommonDrive), 1)
                NeedToSavePath = 1
            End If
        End If
        If PathImmaginiInAcquisizione <> "" Then
            If Left(UCase(PathImmaginiInAcquisizione), 1) <> Left(UCase(CommonDrive), 1) Then
                Mid(PathImmaginiInAcquisizione, 1, 1) = Left(UCase(CommonDrive), 1)
                NeedToSavePath = 1
            End If
        End If
        If PathGeneraleArchivi <> "" Then
            If Left(UCase(PathGeneraleArchivi), 1) <> Left(UCase(CommonDrive), 1) Then
                Mid(PathGeneraleArchivi, 1, 1) = Left(UCase(CommonDrive), 1)
                NeedToSavePath = 1
            End If
        End If
        If PathFilesTmp <> "" Then
            If Left(UCase(PathFilesTmp), 1) <> Left(UCase(CommonDrive), 1) Then
                Mid(PathFilesTmp, 1, 1) = Left(UCase(CommonDrive), 1)
                NeedToSavePath = 1
            End If
        End If
        If PathRicomposizioneProfili <> "" Then
            If Left(UCase(PathRicomposizioneProfili), 1) <> Left(UCase(CommonDrive), 1) Then
                Mid(PathRicomposizioneProfili, 1, 1) = Left(UCase(CommonDrive), 1)
                NeedToSavePath = 1
            End If
        End If
        If PathImmaginiAcquisite <> "" Then
            If Left(UCase(PathImmaginiAcquisite), 1) <> Left(UCase(CommonDrive), 1) Then
                Mid(PathImmaginiAcquisite, 1, 1) = Left(UCase(CommonDrive), 1)
                NeedToSavePath = 1
            End If
        End If
        If NeedToSavePath = 1 Then
            SalvaPathFile()
        End If
    End Sub

    ''' <summary>
    ''' The existing file is deleted first, so the Binary-mode write cannot leave stale trailing
    ''' bytes from a longer earlier version. The layout is the header followed by sixteen encoded
    ''' records: the eight paths, then the eight names, in this fixed order.
    ''' </summary>
    Public Sub SalvaPathFile()
        Dim k As Integer, s As String
        Dim CompletePathFileVar As String
        HF = New clsCompression2()
        k = FreeFile()
        CompletePathFileVar = PathSetupMyProgram & "\" & NomeFilePath
        If FileExists(CompletePathFileVar) = True Then Kill(CompletePathFileVar)
        FileOpen(k, CompletePathFileVar, OpenMode.Binary, OpenAccess.Write)
        WriteFileCommonHeader(k)
        '*************************************
        s = HF.EncodeData2(PathFilesNuclei)
        MyPut(k, s)
        s = HF.EncodeData2(PathFilesRisultati)
        MyPut(k, s)
        s = HF.EncodeData2(PathFilesImmagini)
        MyPut(k, s)
        s = HF.EncodeData2(PathImmaginiInAcquisizione)
        MyPut(k, s)
        s = HF.EncodeData2(PathGeneraleArchivi)
        MyPut(k, s)
        s = HF.EncodeData2(PathFilesTmp)
        MyPut(k, s)
        s = HF.EncodeData2(PathRicomposizioneProfili)
        MyPut(k, s)
        s = HF.EncodeData2(PathImmaginiAcquisite)
        MyPut(k, s)
        '*************************************
        s = HF.EncodeData2(NamePathFilesNuclei)
        MyPut(k, s)
        s = HF.EncodeData2(NamePathFilesRisultati)
        MyPut(k, s)
        s = HF.EncodeData2(NamePathFilesImmagini)
        MyPut(k, s)
        s = HF.EncodeData2(NamePathImmaginiInAcquisizione)
        MyPut(k, s)
        s = HF.EncodeData2(NamePathGeneraleArchivi)
        MyPut(k, s)
        s = HF.EncodeData2(NamePathFilesTmp)
        MyPut(k, s)
        s = HF.EncodeData2(NamePathRicomposizioneProfili)
        MyPut(k, s)
        s = HF.EncodeData2(NamePathImmaginiAcquisite)
        MyPut(k, s)
        FileClose(k)
    End Sub

    ''' <summary>
    ''' Returns 1 when the file was read and 0 when it is missing; in that case a warning form opens
    ''' and the defaults set below stay in place.
    ''' </summary>
    Public Function CaricaAbMagnificationFile() As Byte
        On Error GoTo Errore
        Dim i As Short
        Dim s As String
        Dim k As Integer
        Dim b As Byte
        Dim CompletePathFileVar As String

        HF = New clsCompression2()
        CompletePathFileVar = PathSetupMyProgram & "\" & NomeFileAbMagnify

        k = FreeFile()

        ' ReDim (6) gives indexes 0 to 6. Only 1 to 6 are used, as in every loop in this module.
        ReDim Antibody(6)
        ReDim CellMeanArea(6)
        ReDim Magnification(6)

        ' Defaults are set before any reading, so a missing file leaves empty labels and
        ' AreaDefaultCellule for every cell area.
        For i = 1 To 6
            Antibody(i) = ""
            CellMeanArea(i) = AreaDefaultCellule
        Next
        For i = 1 To 6
            Magnification(i) = ""
        Next
        StringaSedeCampionamento1 = ""
        StringaSedeCampionamento2 = ""
        StringaSedeCampionamento3 = ""
        StringaSedeCampionamento4 = ""
        If FileExists(CompletePathFileVar) = True Then
            b = 1
            FileOpen(k, CompletePathFileVar, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ReadFileCommonHeader(k)
            ' The read order must match SalvaAbMagnificationFile: four sampling-site strings, then
            ' six antibodies, six cell areas and six magnifications.
            s = MyGet(k)
            StringaSedeCampionamento1 = HF.DecodeData2(s)
            s = MyGet(k)
            StringaSedeCampionamento2 = HF.DecodeData2(s)
            s = MyGet(k)
            StringaSedeCampionamento3 = HF.DecodeData2(s)
            s = MyGet(k)
            StringaSedeCampionamento4 = HF.DecodeData2(s)
            For i = 1 To 6
                s = MyGet(k)
                Antibody(i) = HF.DecodeData2(s)
            Next
            For i = 1 To 6
                s = MyGet(k)
                CellMeanArea(i) = MyVal(HF.DecodeData2(s))
            Next
            For i = 1 To 6
                s = MyGet(k)
                Magnification(i) = HF.DecodeData2(s)
            Next
            FileClose(k)
        Else
            b = 0
            Beep()
            MsgFormMessage = "WARNING: MISSING SETUP OF ANTIBODIES AND MAGNIFICATIONS"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If
        CaricaAbMagnificationFile = b
        Exit Function
' b is still 0 if the failure came before the file was found, so only errors raised while reading
' an existing file take the first branch. That branch closes the file, deletes it through OnlyKill
' and asks the user to redo the folder and label setup. Both branches end the whole program with
' End.
Errore:
        If b = 1 Then
            FileClose(k)
            OnlyKill(1, NomeFileAbMagnify)
            Beep()
            At = "WARNING: SETUP SETTINGS ERROR"
            Bt = "CHECK " & ApreComando & "Start " & Freccia & " #1 Set folders and labels" & ChiudeComando & ".  YOU NEED TO RESTART " & ProgramGlobalString & "."
            MsgFormMessage = At & Chr(10) & Chr(10) & Bt
            ' The button flag combines 1 with 128.
            ButtonsFormMessage = 1 + 128
            ApriFormMessage(1)
            End
        End If
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " - No." & Str(Err.Number) & " (AbMagnificationFileCheck)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End
    End Function

    ''' <summary>
    ''' Returns 1 if at least one of the six antibody labels is non-empty. When all are empty it
    ''' shows a warning and returns 0.
    ''' </summary>
    Public Function CheckAbPresence() As Byte
        Dim i As Integer
        Dim b As Byte = 0
        For i = 1 To 6
            If Antibody(i) <> "" Then b = 1
        Next
        If b = 0 Then
            MsgFormMessage = "WARNING: YOU MUST SET LABELS OF ANTIBODIES (Start " & Freccia & " #1 Set folders and labels)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If
        CheckAbPresence = b
    End Function

    ''' <summary>
    ''' Works the same way as CheckAbPresence, but over the six magnification labels.
    ''' </summary>
    Public Function CheckMagnificationPresence() As Byte
        Dim i As Integer
        Dim b As Byte = 0
        For i = 1 To 6
            If Magnification(i) <> "" Then b = 1
        Next
        If b = 0 Then
            MsgFormMessage = "WARNING: YOU MUST SET LABELS OF MAGNIFICATIONS (Start " & Freccia & " #1 Set folders and labels)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If
        CheckMagnificationPresence = b
    End Function

    ''' <summary>
    ''' Rewrites the file from scratch in the order that CaricaAbMagnificationFile reads it. A
    ''' further encoded record holding FlagCalibrazioneAttiva follows the three arrays.
    ''' </summary>
    Public Sub SalvaAbMagnificationFile()
        Dim s, CompletePathFileVar, v As String
        Dim i As Short
        Dim k As Integer
        HF = New clsCompression2()

        CompletePathFileVar = PathSetupMyProgram & "\" & NomeFileAbMagnify

        k = FreeFile()
        If FileExists(CompletePathFileVar) = True Then Kill(CompletePathFileVar)
        FileOpen(k, CompletePathFileVar, OpenMode.Binary, OpenAccess.Write)
        WriteFileCommonHeader(k)

        s = HF.EncodeData2(StringaSedeCampionamento1)
        MyPut(k, s)
        s = HF.EncodeData2(StringaSedeCampionamento2)
        MyPut(k, s)
        s = HF.EncodeData2(StringaSedeCampionamento3)
        MyPut(k, s)
        s = HF.EncodeData2(StringaSedeCampionamento4)
        MyPut(k, s)
        For i = 1 To 6
            s = HF.EncodeData2(Antibody(i))
            MyPut(k, s)
        Next
        For i = 1 To 6
            ' Str puts a leading space before non-negative numbers, so 25.5 is written as " 25.5"
            ' and then encoded.
            v = Str(CellMeanArea(i))
            s = HF.EncodeData2(v)
            MyPut(k, s)
        Next
        For i = 1 To 6
            s = HF.EncodeData2(Magnification(i))
            MyPut(k, s)
        Next
        v = Str(FlagCalibrazioneAttiva)
        s = HF.EncodeData2(v)
        MyPut(k, s)

        FileClose(k)
    End Sub

    ''' <summary>
    ''' FlagCalibrazioneAttiva is used as an index into Magnification, and 0 means no active
    ''' calibration, which gives a value of 0. MenuItem217 is enabled again at the start, so it
    ''' stays disabled only while the active magnification is below 10.
    ''' </summary>
    Public Sub TrovaValoreAssolutoIngrandimento()
        Dim TempStrg As String = ""
        FlagIngrandimentoMinoreDiDieci = False
        My.Forms.AutoMorf.MenuItem217.Enabled = True
        If FlagCalibrazioneAttiva <> 0 Then
            TempStrg = UCase(Magnification(FlagCalibrazioneAttiva))
            ' Only the first "X" is blanked and trimmed away, and only the first "_" becomes a
            ' decimal point. For example, "40X" gives "40", and "2_5X" gives "2_5", which becomes
            ' "2.5". When the label has no "X", no underscore replacement is made and the
            ' uppercased label is passed straight to MyVal.
            Dim i As Integer = InStr(TempStrg, "X")
            If i <> 0 Then
                Mid(TempStrg, i, 1) = " "
                TempStrg = Trim(TempStrg)
                i = InStr(TempStrg, "_")
                If i <> 0 Then
                    Mid(TempStrg, i, 1) = "."
                End If
                ' Below 10 times, automatic analysis speed is set to 0, resize to 100 percent and
                ' fit-to-screen is turned on. MenuItem216 is checked, and MenuItem217 is unchecked
                ' and disabled. The early exit skips the shared assignment below, so the value is
                ' set here instead.
                If MyVal(TempStrg) < 10# Then
                    FlagIngrandimentoMinoreDiDieci = True
                    FlagAutomaticAnalysisSpeed = 0
                    PercentageResize = 100.0
                    FlagFitToScreen = 1
                    My.Forms.AutoMorf.MenuItem216.Checked = True
                    My.Forms.AutoMorf.MenuItem217.Checked = False
                    My.Forms.AutoMorf.MenuItem217.Enabled = False
                    ValoreAssolutoIngrandimento = MyVal(TempStrg)
                    Exit Sub
                End If
            End If
            ValoreAssolutoIngrandimento = MyVal(TempStrg)
        Else
            ValoreAssolutoIngrandimento = 0
        End If
    End Sub

    ''' <summary>
    ''' Works like a radio group: all four items are cleared, then the one matching IndexLoc is
    ''' checked (for example, 150 checks MenuItem183). A value outside 100, 150, 200 and 250 leaves
    ''' all four unchecked but is still stored. IndexLoc has no declared type, so CInt converts it
    ''' when it is stored.
    ''' </summary>
    Public Sub SetZoomSourceAreaMenuLabels(ByVal IndexLoc)
        My.Forms.AutoMorf.MenuItem182.Checked = False
        My.Forms.AutoMorf.MenuItem183.Checked = False
        My.Forms.AutoMorf.MenuItem192.Checked = False
        My.Forms.AutoMorf.MenuItem227.Checked = False
        Select Case IndexLoc
            Case 100
                My.Forms.AutoMorf.MenuItem182.Checked = True
            Case 150
                My.Forms.AutoMorf.MenuItem183.Checked = True
            Case 200
                My.Forms.AutoMorf.MenuItem192.Checked = True
            Case 250
                My.Forms.AutoMorf.MenuItem227.Checked = True
        End Select
        ZoomSourceAreaSide = CInt(IndexLoc)
    End Sub

    ''' <summary>
    ''' Follows the same pattern for the final area, with 400, 600, 800 and 1000 mapped to
    ''' MenuItem193 through MenuItem196. Any other value unchecks all four items and is still saved
    ''' to ZoomFinalAreaSide.
    ''' </summary>
    Public Sub SetZoomFinalAreaMenuLabels(ByVal IndexLoc)
        My.Forms.AutoMorf.MenuItem193.Checked = False
        My.Forms.AutoMorf.MenuItem194.Checked = False
        My.Forms.AutoMorf.MenuItem195.Checked = False
        My.Forms.AutoMorf.MenuItem196.Checked = False
        Select Case IndexLoc
            Case 400
                My.Forms.AutoMorf.MenuItem193.Checked = True
            Case 600
                My.Forms.AutoMorf.MenuItem194.Checked = True
            Case 800
                My.Forms.AutoMorf.MenuItem195.Checked = True
            Case 1000
                My.Forms.AutoMorf.MenuItem196.Checked = True
        End Select
        ZoomFinalAreaSide = CInt(IndexLoc)
    End Sub

End Module
