' Reads and writes the version header kept in the program's data files, and the encoded trailer
' appended to the end of each graphics file it saves; it also holds a few helpers for screen
' layout, key mapping and text. WriteGraphicsFilePostHeader builds the trailer and
' ReadGraphicsFilePostHeaderAndResolution parses it back, both using the same byte layout.
' ClearNote and CheckNote touch only the plain 4-byte rename-note length, which sits just before
' the final 4 bytes. Results travel through module-wide globals such as PercentualeDownsizeGlobal,
' RenameNoteStringGlobal and NumeroVersioneCommonHeader and through numeric return codes, and
' several failure paths stop the whole process with End.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports DRABEMEX.CvNumbers

Partial Module Automorf1

    Public Const xlEdgeRight As Integer = 10
    Public Const xlInsideHorizontal As Integer = 12
    Public Const xlInsideVertical As Integer = 11
    Private f As Short

    ''' <summary>
    ''' Reads a header exactly as long as the one WriteFileCommonHeader would write now (name, "_",
    ''' version, "_", then 4 bytes), starting at the file's current position, and decodes its last 4
    ''' bytes with CVS into a Single. A value above this program's MagicNumber shows a message and
    ''' ends the process; otherwise the value becomes a version index in NumeroVersioneCommonHeader.
    ''' The stored prefix must be as long as the current one, or the 4 bytes taken are not the
    ''' stored number.
    ''' </summary>
    Public Sub ReadFileCommonHeader(ByVal NumFil As Integer)
        Dim VersionHeaderString As String
        Dim PartItem As String
        Dim LenItem As Integer
        Dim MagicNumberLoc As Single

        ' The four trailing spaces give the buffer room for the 4-byte number, so its length
        ' equals that of the written header.
        VersionHeaderString = ProgramGlobalString & "_" & CurrentProgramVersion & "_" & Space(4)
        PartItem = Space(Len(VersionHeaderString))
        FileGet(NumFil, PartItem)
        LenItem = 4
        MagicNumberLoc = CVS(MyRight(PartItem, LenItem))
        If MagicNumberLoc > MagicNumber Then
            Beep()
            MsgFormMessage = "INFO: IT IS SAFE TO USE THE LATEST " & ProgramGlobalString & " VERSION"
            ButtonsFormMessage = 1
            Call ApriFormMessage(1)
            End
        Else
            NumeroVersioneCommonHeader = MyGetNumeroVersione(MagicNumberLoc)
        End If

    End Sub

    ''' <summary>
    ''' Maps each known magic number to a layout index; 4.07 and 5.01 share index 4. Any value not
    ''' listed falls through and returns the Byte default 0, the same index as 4.03. Matching is
    ''' exact Single equality, so the input must carry precisely these Single values.
    ''' </summary>
    Function MyGetNumeroVersione(ByVal MagicNumberInput As Single) As Byte

        Select Case MagicNumberInput
            Case 4.03F : MyGetNumeroVersione = 0
            Case 4.04F : MyGetNumeroVersione = 1
            Case 4.05F : MyGetNumeroVersione = 2
            Case 4.06F : MyGetNumeroVersione = 3
            Case 4.07F : MyGetNumeroVersione = 4
            Case 5.01F : MyGetNumeroVersione = 4
            Case 6.01F : MyGetNumeroVersione = 5
        End Select

    End Function

    ''' <summary>
    ''' Writes name, "_", current version, "_" and the MKS encoding of MagicNumber at the file's
    ''' current position. If MKS does not yield exactly 4 characters the process ends, because
    ''' ReadFileCommonHeader takes exactly 4 trailing bytes.
    ''' </summary>
    Public Sub WriteFileCommonHeader(ByVal NumFil As Integer)
        Dim VersionHeaderString As String
        Dim VersionNumberString As String

        VersionHeaderString = ProgramGlobalString & "_" & CurrentProgramVersion & "_"
        VersionNumberString = MKS(MagicNumber)
        If Len(VersionNumberString) <> 4 Then
            Beep()
            End
        End If
        VersionHeaderString = VersionHeaderString & VersionNumberString

        FilePut(NumFil, VersionHeaderString)

    End Sub

    ''' <summary>
    ''' Returns rectangles for the strips of each screen that lie outside its working area. The
    ''' array always has 1001 slots; only the first DockedRectCounter entries are filled, so callers
    ''' must stop at that count. A screen whose bounds equal its working area adds nothing.
    ''' </summary>
    Function FindDockedTaskBars(ByRef DockedRectCounter As Integer) As Rectangle()
        Dim pScreen As Screen
        Dim iDX, iDY As Integer
        Dim iLeftDockW, iTopDockH As Integer
        Dim iRightDockW, iBottomDockH As Integer
        Dim DockedRect(1000) As Rectangle

        pScreen = Nothing
        iDX = 0
        iDY = 0
        iLeftDockW = 0
        iTopDockH = 0
        DockedRectCounter = 0

        For Each pScreen In Screen.AllScreens
            If pScreen.Bounds.Equals(pScreen.WorkingArea) Then
            Else
                ' iDX and iDY are the gaps at the left and top edges between bounds and working
                ' area; comparing absolute values keeps this working for screens placed at
                ' negative coordinates.
                iDX = Math.Abs(Math.Abs(pScreen.Bounds.Left) - Math.Abs(pScreen.WorkingArea.Left))
                iDY = Math.Abs(Math.Abs(pScreen.Bounds.Top) - Math.Abs(pScreen.WorkingArea.Top))
                ' The width left over after the left gap and the working area is the right strip.
                ' Example: bounds 0,0,1920,1080 with working area 0,0,1920,1040 give iDX 0, iDY 0,
                ' iRightDockW 0 and iBottomDockH 40, so one rectangle, (0,1040,1920,40), is
                ' recorded.
                iRightDockW = (pScreen.Bounds.Width - iDX) - pScreen.WorkingArea.Width
                iBottomDockH = (pScreen.Bounds.Height - iDY) - pScreen.WorkingArea.Height

                ' Left and right strips take the full screen height, while top and bottom strips
                ' take only the working-area width, so the corners are not covered twice.
                If iDX > 0 Then
                    DockedRect(DockedRectCounter).X = pScreen.Bounds.Left
                    DockedRect(DockedRectCounter).Y = pScreen.Bounds.Top
                    DockedRect(DockedRectCounter).Width = iDX
                    DockedRect(DockedRectCounter).Height = pScreen.Bounds.Height
                    DockedRectCounter = DockedRectCounter + 1
                End If
                If iRightDockW > 0 Then
                    DockedRect(DockedRectCounter).X = pScreen.WorkingArea.Right
                    DockedRect(DockedRectCounter).Y = pScreen.Bounds.Top
                    DockedRect(DockedRectCounter).Width = iRightDockW
                    DockedRect(DockedRectCounter).Height = pScreen.Bounds.Height
                    DockedRectCounter = DockedRectCounter + 1
                End If
                If iDY > 0 Then
                    DockedRect(DockedRectCounter).X = pScreen.WorkingArea.Left
                    DockedRect(DockedRectCounter).Y = pScreen.Bounds.Top
                    DockedRect(DockedRectCounter).Width = pScreen.WorkingArea.Width
                    DockedRect(DockedRectCounter).Height = iDY
                    DockedRectCounter = DockedRectCounter + 1
                End If
                If iBottomDockH > 0 Then
                    DockedRect(DockedRectCounter).X = pScreen.WorkingArea.Left
                    DockedRect(DockedRectCounter).Y = pScreen.WorkingArea.Bottom
                    DockedRect(DockedRectCounter).Width = pScreen.WorkingArea.Width
                    DockedRect(DockedRectCounter).Height = iBottomDockH
                    DockedRectCounter = DockedRectCounter + 1
                End If
            End If
        Next

        FindDockedTaskBars = DockedRect

    End Function

    ''' <summary>
    ''' Returns "s" only for counts above 1, so 0 and negative values give the singular form; the
    ''' ByRef argument is never changed.
    ''' </summary>
    Public Function Plural(ByRef NumberLoc As Integer) As String

        Plural = ""
        If NumberLoc > 1 Then Plural = "s"

    End Function

    ''' <summary>
    ''' Returns 1 when the image is larger than the screen in either direction, else 0; a 2000x800
    ''' image on a 1920x1080 screen gives 1, and equal sizes give 0.
    ''' </summary>
    Public Function SetScrollVisibility(ByVal HSchermo As Integer, ByVal VSchermo As Integer, ByVal HImmagine As Integer, ByVal VImmagine As Integer) As Byte

        If (HImmagine > HSchermo Or VImmagine > VSchermo) Then
            SetScrollVisibility = 1
        Else
            SetScrollVisibility = 0
        End If

    End Function

    ''' <summary>
    ''' Translates a Windows Forms key code into the program's own command number, returning -1 for
    ''' any key not listed. Several keys share a code: OemMinus and Subtract both give 7, and
    ''' Oemplus and Add both give 8. Matching is on the whole value, so a key combined with modifier
    ''' bits such as Shift matches no case.
    ''' </summary>
    Function CommonKeyManagement(ByVal PressedKey As System.Windows.Forms.Keys) As Short
        Dim ReturnNum As Short

        ReturnNum = -1
        Select Case PressedKey
            ' The Alt key itself arrives as Menu and gives 0, while the bare Alt modifier flag
            ' gives 1.
            Case Keys.Menu '= 18
                ReturnNum = 0
            Case Keys.Return '= 13
                ReturnNum = 255
            Case Keys.Alt '= 262144
                ReturnNum = 1
            Case Keys.Escape '= 27
                ReturnNum = 2
            Case Keys.Right '= 39
                ReturnNum = 3
            Case Keys.Left '= 37
                ReturnNum = -3
            Case Keys.Up '= 38
                ReturnNum = 55
            Case Keys.Down '= 40
                ReturnNum = 56
            Case Keys.ControlKey '= 17
                ReturnNum = 4
            Case Keys.F1  '= 112
                ReturnNum = 5 'f1
            Case Keys.F2  '= 113
                ReturnNum = 6 'f2
            Case Keys.F3  '= 114
                ReturnNum = 25 'f3
            Case Keys.F4  '= 115
                ReturnNum = 34 'f4
            Case Keys.F5  '= 116
                ReturnNum = 50 'f5
            Case Keys.F6  '= 117
                ReturnNum = 51 'f6
            Case Keys.F7  '= 118
                ReturnNum = 52 'f7
            Case Keys.F8  '= 119
                ReturnNum = 53 'f8
            Case Keys.F9  '= 120
                ReturnNum = 33 'f9
            Case Keys.F10  '= 121
                ReturnNum = 30 'f10
            Case Keys.F11  '= 122
                ReturnNum = 31 'f11
            Case Keys.F12  '= 123
                ReturnNum = 27 'f12
            Case Keys.OemMinus '= 189
                ReturnNum = 7 'pulsante -
            Case Keys.Subtract '= 109
                ReturnNum = 7 'pulsante -
            Case Keys.Oemplus   '= 187
                ReturnNum = 8 'pulsante +
            Case Keys.Add  '= 107
                ReturnNum = 8 'pulsante +
            Case Keys.Space  '= 32
                ReturnNum = 9 'pulsante "space"
            Case Keys.A '== 65
                ReturnNum = 36 'pulsante "a"
            Case Keys.B  '== 66
                ReturnNum = 23 'pulsante "b"
            Case Keys.C  '== 67
                ReturnNum = 17 'pulsante "c"
            Case Keys.D  '== 68
                ReturnNum = 10 'pulsante "d"
            Case Keys.E  '== 69
                ReturnNum = 38 'pulsante "e"
            Case Keys.F  '== 70
                ReturnNum = 20 'pulsante "f"
            Case Keys.G  '== 71
                ReturnNum = 22 'pulsante "g"
            Case Keys.I  '== 73
                ReturnNum = 11 'pulsante "i"
            Case Keys.L  '== 76
                ReturnNum = 54 'pulsante "l"
            Case Keys.M  '== 77
                ReturnNum = 12 'pulsante "m"
            Case Keys.N  '== 78
                ReturnNum = 13 'pulsante "n"
            Case Keys.O  '== 79
                ReturnNum = 35 'pulsante "o"
            Case Keys.P  '== 80
                ReturnNum = 32 'pulsante "p"
            Case Keys.R  '== 82
                ReturnNum = 21 'pulsante "r"
            Case Keys.S  '== 83
                ReturnNum = 28 'pulsante "s"
            Case Keys.T  '== 84
                ReturnNum = 14 'pulsante "t"
            Case Keys.U  '== 85
                ReturnNum = 15 'pulsante "u"
            Case Keys.V  '== 86
                ReturnNum = 37 'pulsante "v"
            Case Keys.W  '== 87
                ReturnNum = 16 'pulsante "w"
            Case Keys.X  '== 88
                ReturnNum = 18 'pulsante "x"
            Case Keys.Y  '== 89
                ReturnNum = 26 'pulsante "y"
            Case Keys.Z  '== 90
                ReturnNum = 19 'pulsante "z"
            Case Keys.OemBackslash  '== 226
                ReturnNum = 24 'pulsante "\"
            Case Keys.D1  '== 49
                ReturnNum = 41 'pulsante "1"
            Case Keys.D2  '== 50
                ReturnNum = 42 'pulsante "2"
            Case Keys.D3  '== 51
                ReturnNum = 43 'pulsante "3"
            Case Keys.D4  '== 52
                ReturnNum = 44 'pulsante "4"
            Case Keys.D5  '== 53
                ReturnNum = 45 'pulsante "5"
            Case Keys.D6  '== 54
                ReturnNum = 46 'pulsante "6"
            Case Keys.D7  '== 55
                ReturnNum = 47 'pulsante "7"
            Case Keys.D8  '== 56
                ReturnNum = 48 'pulsante "8"
            Case Keys.D9  '== 57
                ReturnNum = 49 'pulsante "9"
        End Select
        CommonKeyManagement = ReturnNum

    End Function

    ''' <summary>
    ''' Widens the Single to Double and lets Option Strict Off turn it into text using the current
    ''' culture, so the decimal separator follows the user's settings and the digits shown are those
    ''' of the Double value.
    ''' </summary>
    Public Function MyStr(ByVal NumberInput As Single) As String
        Dim PartItem As Double
        Dim StrNum As String

        PartItem = NumberInput
        StrNum = PartItem
        MyStr = StrNum

    End Function

    ''' <summary>
    ''' Parses the trailer written by WriteGraphicsFilePostHeader and returns a status: 2 for a
    ''' malformed version text, 3 for an outdated program, 4 for a file renamed outside the program,
    ''' 5 for a DPI mismatch, 252 for an implausible trailer length, 254 when decoding fails and 255
    ''' for other errors. When the calibration check runs, its result is returned instead. Otherwise
    ''' it returns 0. It also sets PercentualeDownsizeGlobal and RenameNoteStringGlobal.
    ''' </summary>
    Function ReadGraphicsFilePostHeaderAndResolution(ByVal NameOfFile As String) As Byte
        ' this function checks post header at the end of each graphic file generated by this program 
        ' and checks the program versions and (in case) warns the user that the program should be updated

        On Error GoTo ErrorHandler

        Dim EncryptedNoteDataString As String
        Dim DecryptedNoteDataString As String
        Dim EncryptedNoteDataString3 As String
        Dim TempString As String
        Dim TempString2 As String
        Dim NomeFileVero As String
        Dim NomeFileDaLeggere As String
        Dim TempString3 As String
        Dim TempString4 As String
        Dim TempString5 As String
        Dim NumFil As Integer
        Dim LenItem As Integer
        Dim LenNote As Integer
        Dim LenRenameNote As Integer
        Dim LenLastImage As Integer
        Dim CounterPointer As Integer
        Dim FlagInizializzazione As Byte
        Dim CodiceVersione As Single
        Dim CodiceNumeroVersione As Byte
        Dim TmpImage As Bitmap
        Dim FlagForcedChoice As Byte
        Dim xdpi As Single
        Dim ydpi As Single
        Dim FlagDownsizePresence As Byte

        ' The default 100 stays in force for trailers whose layout stores no downsize value.
        PercentualeDownsizeGlobal = 100

        NumFil = FreeFile()
        ' FlagInizializzazione tells the error handler which step failed: 1 while opening, 2 while
        ' decoding, 0 otherwise.
        FlagInizializzazione = 1
        FileOpen(NumFil, NameOfFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        FlagInizializzazione = 0

        ' Positions are 1-based, so the last 4 bytes, LOF-3 to LOF, hold the length of the encoded
        ' block.
        CounterPointer = LOF(NumFil) - 3
        TempString2 = Space(4)
        FileGet(NumFil, TempString2, CounterPointer, True)
        LenLastImage = CVL(TempString2)
        ' A length outside 1 to 8000 is taken to mean the file has no such trailer, and 252 is
        ' returned before any further read.
        If (LenLastImage < 1 Or LenLastImage > 8000) Then
            FileClose(NumFil)
            ReadGraphicsFilePostHeaderAndResolution = 252
            Exit Function
        End If
        ' The 4 bytes before that hold the rename-note length, and the encoded block ends just
        ' before them. Example: in a 10000-byte file with a 300-byte block, the block length is
        ' read at 9997, the note length at 9993, and the block starts at 9693.
        CounterPointer = CounterPointer - 4
        TempString2 = Space(4)
        FileGet(NumFil, TempString2, CounterPointer, True)
        LenRenameNote = CVL(TempString2)
        EncryptedNoteDataString3 = Space(LenLastImage)
        CounterPointer = CounterPointer - LenLastImage
        FileGet(NumFil, EncryptedNoteDataString3, CounterPointer, True)
        FileClose(NumFil)
        FlagInizializzazione = 2
        ' Decoded layout: 5 version characters, followed in later layouts by a 4-byte downsize
        ' value; then a 4-byte length and the calibration text; then a 4-byte length and the file
        ' name at save time; and finally the rename note, whose length is the plain field just
        ' read.
        DecryptedNoteDataString = DecodeData1(EncryptedNoteDataString3)
        FlagInizializzazione = 0

        LenItem = 5
        CounterPointer = 1
        TempString4 = Mid(DecryptedNoteDataString, CounterPointer, LenItem)
        CodiceVersione = MyVal(TempString4)
        CodiceNumeroVersione = MyGetNumeroVersione(CodiceVersione)
        ' An index below 3, including the 0 returned for unknown versions, means no downsize value
        ' follows. From index 3 on, the first 9 characters split into 5 version characters and a
        ' 4-byte Single, and the pointer moves to position 10.
        If CodiceNumeroVersione < 3 Then
            TempString3 = Mid(DecryptedNoteDataString, CounterPointer, LenItem)
            CounterPointer = CounterPointer + LenItem
        Else
            LenItem = 9
            TempString5 = Mid(DecryptedNoteDataString, CounterPointer, LenItem)
            LenItem = 5
            TempString3 = MyLeft(TempString5, LenItem)
            LenItem = 4
            PercentualeDownsizeGlobal = CVS(MyRight(TempString5, LenItem))
            CounterPointer = CounterPointer + LenItem + 5
        End If

        LenItem = 4
        TempString = Mid(DecryptedNoteDataString, CounterPointer, LenItem)
        LenNote = CVL(TempString)
        CounterPointer = CounterPointer + LenItem
        EncryptedNoteDataString = Mid(DecryptedNoteDataString, CounterPointer, LenNote)
        CounterPointer = CounterPointer + LenNote
        ' The name on disk is compared with the name stored at save time to detect renaming
        ' outside the program.
        NomeFileVero = OttieniNomeFile(NameOfFile)

        LenItem = 4
        TempString = Mid(DecryptedNoteDataString, CounterPointer, LenItem)
        LenNote = CVL(TempString)
        CounterPointer = CounterPointer + LenItem
        NomeFileDaLeggere = Mid(DecryptedNoteDataString, CounterPointer, LenNote)
        CounterPointer = CounterPointer + LenNote

        ' A zero length, as written by ClearNote, empties the note without touching the encoded
        ' block.
        If LenRenameNote = 0 Then
            RenameNoteStringGlobal = ""
        Else
            RenameNoteStringGlobal = Mid(DecryptedNoteDataString, CounterPointer, LenRenameNote)
        End If
        FlagForcedChoice = 0

        ' The version text must have '.' as its third character; anything else is treated as a
        ' format error.
        If Mid(TempString3, 3, 1) <> "." Then
            MsgFormMessage = "WARNING: " & ProgramGlobalString & " FILE FORMAT ERROR"
            ButtonsFormMessage = 1
            Call ApriFormMessage(1)
            FlagForcedChoice = 2
        Else

            ' Versions are compared as numbers. Each time this program meets a file from a newer
            ' version, CounterStop grows, and once it exceeds 3 the process ends.
            If MyVal(CurrentProgramVersion) < MyVal(TempString3) Then
                MsgFormMessage = "WARNING: THE PROGRAM SHOULD BE UPDATED TO VERSION " & TempString3 & "."
                ButtonsFormMessage = 1
                Call ApriFormMessage(1)
                CounterStop = CounterStop + 1
                If CounterStop > 3 Then End
                FlagForcedChoice = 3
            Else
                ' The name check ignores case; on a mismatch the stored name is kept in
                ' GlobalFileRightName.
                If UCase(NomeFileVero) <> UCase(NomeFileDaLeggere) Then
                    MsgFormMessage = "WARNING: IT IS NOT POSSIBLE TO RENAME FILES OUTSIDE THE ENVIRONMENT OF " & ProgramGlobalString
                    ButtonsFormMessage = 1
                    Call ApriFormMessage(1)
                    FlagForcedChoice = 4
                    GlobalFileRightName = NomeFileDaLeggere
                Else
                    ' The resolution check runs only for images that were not downsized. Each axis
                    ' is rounded to an integer and compared with the expected value for the
                    ' current calibration state; any difference returns 5 and skips the
                    ' calibration check. Disposing the bitmap right away releases the file that
                    ' FromFile keeps open.
                    If PercentualeDownsizeGlobal = 100 Then
                        TmpImage = Bitmap.FromFile(IO.Path.GetFullPath(NameOfFile))
                        xdpi = RisoluzioneDpi(TmpImage, NameOfFile, False)
                        ydpi = RisoluzioneDpi(TmpImage, NameOfFile, True)
                        TmpImage.Dispose()
                        FlagDownsizePresence = 0
                        If Not (CInt(xdpi) = CInt(ImageHorizontalDPIResolution(FlagCalibrazioneAttiva))) Then
                            FlagDownsizePresence = 1
                        End If
                        If Not (CInt(ydpi) = CInt(ImageVerticalDPIResolution(FlagCalibrazioneAttiva))) Then
                            FlagDownsizePresence = 1
                        End If
                        If FlagDownsizePresence = 1 Then
                            ReadGraphicsFilePostHeaderAndResolution = 5
                            Exit Function
                        End If
                    End If
                    ' The calibration check runs only for non-administrators with file checking
                    ' enabled, and its result replaces the status.
                    If (FlagAdministratorEnabled_1 = False And FlagEnabledFileCheck = 1) Then
                        FlagForcedChoice = DecodificaStringaCalibrazione(EncryptedNoteDataString, StringaIngrandimentoNelNomeDelFile(NameOfFile))
                    End If
                End If
            End If
        End If
        ReadGraphicsFilePostHeaderAndResolution = FlagForcedChoice
        Exit Function
' An error while opening shows the restart message and ends the process. An error while decoding
' returns 254, and any other error returns 255; both of these switch batch processing off.
ErrorHandler:
        If FlagInizializzazione = 1 Then
            MsgRestartMyProgramUnlockProcess()
            End
        End If
        If FlagInizializzazione = 2 Then
            FlagElaborazioneBatch = False
            MsgFormMessage = "WARNING:  ALL FILES MUST BE RENAMED BY " & ProgramGlobalString
            ButtonsFormMessage = 1
            Call ApriFormMessage(1)
            FileClose(NumFil)
            ReadGraphicsFilePostHeaderAndResolution = 254
            Exit Function
        End If
        FlagElaborazioneBatch = False
        MsgFormMessage = "WARNING:  GENERIC ERROR (INVALID GRAPHICS FILE)"
        ButtonsFormMessage = 1
        Call ApriFormMessage(1)
        FileClose(NumFil)
        ReadGraphicsFilePostHeaderAndResolution = 255
        Exit Function

    End Function

    ''' <summary>
    ''' Appends the trailer: the encoded block, then the plain 4-byte rename-note length, then the
    ''' plain 4-byte block length, so a reader can find everything by working back from the end.
    ''' Returns 0 on success and 1 on any error.
    ''' </summary>
    Function WriteGraphicsFilePostHeader(ByVal NameOfFile As String) As Byte
        ' this function writes a post header at the end of each graphic file 
        ' generated by this program

        On Error GoTo ErrorHandler

        Dim EncryptedNoteDataString As String
        Dim DecryptedNoteDataString As String
        Dim EncryptedNoteDataString3 As String
        Dim TempString As String
        Dim TempString2 As String
        Dim NomeFileVero As String
        Dim NomeFileDaScrivere As String
        Dim NumFil As Integer
        Dim LenItem As Integer
        Dim LenNote As Integer
        Dim LenLastImage As Integer
        Dim VersionHeaderString As String


        ' The reader takes the version text as exactly 5 characters, followed by the MKS-encoded
        ' downsize percentage.
        VersionHeaderString = CurrentProgramVersion & MKS(PercentualeDownsizeGlobal)

        ' Each variable-length part is prefixed with its MKL length, so the reader can step
        ' through the decoded text.
        EncryptedNoteDataString = CalibrationGlobalString
        LenItem = Len(EncryptedNoteDataString)
        TempString2 = MKL(LenItem)
        EncryptedNoteDataString = TempString2 & EncryptedNoteDataString

        NomeFileVero = OttieniNomeFile(NameOfFile)
        LenItem = Len(NomeFileVero)
        TempString2 = MKL(LenItem)
        NomeFileVero = TempString2 & NomeFileVero

        ' The rename note goes last in the block with no prefix; its length is stored outside the
        ' block instead, which lets ClearNote zero it without re-encoding.
        If RenameNoteStringGlobal = "" Then
            LenItem = 0
        Else
            LenItem = Len(RenameNoteStringGlobal)
        End If
        TempString2 = MKL(LenItem)
        NomeFileDaScrivere = RenameNoteStringGlobal

        DecryptedNoteDataString = VersionHeaderString & EncryptedNoteDataString & NomeFileVero & NomeFileDaScrivere
        EncryptedNoteDataString3 = EncodeData1(DecryptedNoteDataString)

        LenNote = Len(EncryptedNoteDataString3)

        NumFil = FreeFile()

        FileOpen(NumFil, NameOfFile, OpenMode.Binary, OpenAccess.Write)
        ' Writing starts one past the current length, because positions are 1-based, so the
        ' trailer follows the image data.
        LenLastImage = LOF(NumFil) + 1
        FilePut(NumFil, EncryptedNoteDataString3, LenLastImage, True)
        LenLastImage = LenLastImage + LenNote

        FilePut(NumFil, TempString2, LenLastImage, True)
        LenLastImage = LenLastImage + 4
        TempString = MKL(LenNote)

        FilePut(NumFil, TempString, LenLastImage, True)


        ' Called without a file number, FileClose closes every file opened through FileOpen, not
        ' only NumFil.
        FileClose()
        WriteGraphicsFilePostHeader = 0
        Exit Function
ErrorHandler:
        If NumFil <> 0 Then FileClose(NumFil)
        WriteGraphicsFilePostHeader = 1
        Exit Function
    End Function

    ''' <summary>
    ''' Zeroes the plain rename-note length just before the final 4 bytes, so readers then treat the
    ''' note as empty while the encoded block keeps its bytes. Returns 0 on success, 2 when the file
    ''' cannot be opened and 1 for errors after opening. It assumes the file already ends with a
    ''' trailer.
    ''' </summary>
    Function ClearNote(ByVal NameOfFile As String) As Byte
        ' this function clears the note stored in the trailer of a graphic file created by this program.
        On Error GoTo ErrorHandler
        Dim TempString As String
        Dim RitornoFunzione As Byte
        Dim CounterPointer As Integer
        Dim LenItem As Integer
        Dim NumFil As Integer

        RitornoFunzione = 0

        NumFil = FreeFile()

        RitornoFunzione = 1
        FileOpen(NumFil, NameOfFile, OpenMode.Binary, OpenAccess.Write)
        RitornoFunzione = 0

        CounterPointer = LOF(NumFil) - 7

        LenItem = 0
        TempString = MKL(LenItem)
        FilePut(NumFil, TempString, CounterPointer, True)
        FileClose(NumFil)
        ClearNote = 0
        Exit Function

ErrorHandler:
        If RitornoFunzione = 1 Then
            ClearNote = 2
            Exit Function
        End If
        If NumFil <> 0 Then FileClose(NumFil)
        ClearNote = 1
        Exit Function

    End Function

    ''' <summary>
    ''' Returns 1 when the rename-note length field is positive, and 0 otherwise, including for
    ''' missing files and read errors.
    ''' </summary>
    Function CheckNote(ByVal NameOfFile As String) As Byte
        ' this function checks whether the trailer of a graphic file created by this program contains a note.

        On Error GoTo ErrorHandler
        Dim TempString As String
        Dim CounterPointer As Integer
        Dim LenItem As Integer
        Dim NumFil As Integer

        If Not File.Exists(NameOfFile) Then
            CheckNote = 0
            Exit Function
        End If

        NumFil = FreeFile()

        FileOpen(NumFil, NameOfFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        CounterPointer = LOF(NumFil) - 7

        TempString = Space(4)
        FileGet(NumFil, TempString, CounterPointer, True)
        LenItem = CVL(TempString)
        FileClose(NumFil)
        If LenItem > 0 Then
            CheckNote = 1
            Exit Function
        End If
        CheckNote = 0
        Exit Function

ErrorHandler:
        If NumFil <> 0 Then FileClose(NumFil)
        CheckNote = 0
        Exit Function


    End Function

    ''' <summary>
    ''' Returns the text after the last '-' in the string, upper-cased and cut before its first '.',
    ''' or "" when no '-' appears after the first character. Example: "scan-x10.tif" gives "X10",
    ''' and "scan.tif" gives "". The scan covers the whole string, so when the file name has no '-',
    ''' one in a folder name is used.
    ''' </summary>
    Public Function StringaIngrandimentoNelNomeDelFile(ByVal NomeFileLoc As Object) As String
        Dim TmpFileName As String
        Dim NumberStringLoc As String
        Dim TmpPos As Integer

        TmpFileName = NomeFileLoc

        NumberStringLoc = ""
        J = Len(TmpFileName)
        Do While (Mid(TmpFileName, J, 1) <> "-" And J > 1)
            NumberStringLoc = Mid(TmpFileName, J, 1) & NumberStringLoc
            J = J - 1
        Loop
        If J <= 1 Then
            StringaIngrandimentoNelNomeDelFile = ""
        Else
            NumberStringLoc = UCase(NumberStringLoc)
            TmpPos = InStr(NumberStringLoc, ".")
            If TmpPos > 0 Then
                NumberStringLoc = MyLeft(NumberStringLoc, TmpPos - 1)
            End If
            StringaIngrandimentoNelNomeDelFile = NumberStringLoc
        End If

    End Function

End Module
