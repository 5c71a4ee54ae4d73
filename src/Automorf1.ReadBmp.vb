' Loads an image file into the module's shared pixel matrices, writes colour matrices back out as
' a BMP, picks a free temporary bitmap path, and compacts an object's point list. Each ReadBMP
' routine follows the same path. It opens the file into OriginalBitmap and resizes it when
' PercentageResize is not 100. It sizes the matrices with DimensionaMatriciOriginali, then copies
' every pixel into MatriceOriginaleRed/Green/Blue and a working matrix chosen by
' TipoFileImmagineSoglia. Finally it may run the kernel and the Tester colour transform,
' rebuilding OriginalBitmap from the colour matrices. The matrices, sizes, flags and
' OriginalBitmap are module-level state, so the matrices must be sized before any pixel loop
' writes to them.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Threading
Partial Module Automorf1

    ''' <summary>
    ''' Builds a 24-bit bitmap pixel by pixel. A pixel whose red, green and blue all equal the
    ''' ValorePixel...SfondoDef background triple is written unchanged, and every other pixel is
    ''' turned into grey. The result is saved as a BMP at the full path of OutputFileName. The
    ''' Integer result is never assigned in the shown code.
    ''' </summary>
    Public Function SaveBMPRGBColorGrey(ByVal OutputFileName As String, ByVal LocWidth As Integer, ByVal LocHeight As Integer, ByVal MatriceRedInInput(,) As Byte, ByVal MatriceGreenInInput(,) As Byte, ByVal MatriceBlueInInput(,) As Byte) As Integer
        On Error GoTo errHand
        Dim x, y As Integer
        Dim valoreR, valoreG, valoreB As Integer
        Dim ValorePixel As Integer
        Dim NewPixColor As Drawing.Color
        ' The matrices are indexed (x, y) over LocWidth by LocHeight, as the bitmap is.
        Dim FileBitmapTmp As New System.Drawing.Bitmap(LocWidth, LocHeight, Imaging.PixelFormat.Format24bppRgb)
        'copia immagine temporanea
        For x = 0 To LocWidth - 1
            For y = 0 To LocHeight - 1
                valoreR = MatriceRedInInput(x, y)
                valoreG = MatriceGreenInInput(x, y)
                valoreB = MatriceBlueInInput(x, y)
                'dopo le correzioni
                If valoreR = ValorePixelRedSfondoDef And valoreG = ValorePixelGreenSfondoDef And valoreB = ValorePixelBlueSfondoDef Then
                    ' Only an exact match on all three channels counts as background. For example,
                    ' a pixel one step off in any single channel is greyed like any other pixel.
                    NewPixColor = Color.FromArgb(valoreR, valoreG, valoreB)
                    FileBitmapTmp.SetPixel(x, y, NewPixColor)
                    ' DoEvents runs once per pixel, so the window keeps processing messages during
                    ' long saves, at the cost of speed.
                    Application.DoEvents()
                Else
                    ' The grey level is the channel mean, rounded by CInt. For example, (10,20,31)
                    ' sums to 61, and 61/3 = 20.33 gives 20, while (10,20,32) sums to 62, and
                    ' 20.67 gives 21. The sum divided by 3 never ends in .5, so banker's rounding
                    ' never applies here.
                    ValorePixel = CInt((valoreR + valoreG + valoreB) / 3)
                    NewPixColor = Color.FromArgb(ValorePixel, ValorePixel, ValorePixel)
                    FileBitmapTmp.SetPixel(x, y, NewPixColor)
                    Application.DoEvents()
                End If
            Next y
        Next x
        ' The file is written only after the whole loop has finished, so an error inside the loop
        ' leaves no output file.
        FileBitmapTmp.Save(IO.Path.GetFullPath(OutputFileName), Imaging.ImageFormat.Bmp)
        Exit Function
errHand:
        ' Any error in this function shows this message and then End terminates the whole
        ' application rather than returning to the caller.
        MsgBox("Error: Routine SaveBMPRGBColorGrey")
        End
    End Function

    ''' <summary>
    ''' Samples Control.ModifierKeys at the moment of the call and stores one flag per key. Each
    ''' flag is True only if that key is held right then, so callers must call this again to see
    ''' later changes.
    ''' </summary>
    Public Sub VerificaPressioneShiftAltCtrl()
        ShiftPress = (Control.ModifierKeys And Keys.Shift) <> 0
        AltPress = (Control.ModifierKeys And Keys.Alt) <> 0
        CtrlPress = (Control.ModifierKeys And Keys.Control) <> 0
    End Sub

    ''' <summary>
    ''' Tries slots 1 to 20 in order and returns the first one whose number equals neither
    ''' LockFileBW nor LockFileCOL, deleting that slot's file first if it exists. If deleting raises
    ''' an error, the handler resumes at the next slot's label. For example, if slot 1 is free but
    ''' Kill fails on it, the handler moves on to slot 2. Once all slots have been passed over, it
    ''' clears every slot file and starts again from slot 1.
    ''' </summary>
    Public Function SelezionaFileTemporaneoAttivo() As String
        On Error GoTo errHand

        ' Records which slot is being attempted, so the error handler knows which label to resume
        ' at. The value 99 marks the bulk-delete phase.
        Dim ValorePresenzaFileTmp As Byte = 0
1000:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        'se piu file sono in esportazione,blocca il numero file in esportazione.
        'questi blocchi sono gestiti attraverso delle variabili di blocco
        If LockFileBW = 1 Or LockFileCOL = 1 Then
        Else
            ' Set before Kill, so that a failure in Kill sends the handler on to the next slot's
            ' label (1001) instead of retrying this one.
            ValorePresenzaFileTmp = 1
            ' Both branches return the same path. After a successful Kill the caller receives a
            ' name with no file present.
            If File.Exists(FileBmpTmp01) Then
                Kill(FileBmpTmp01)
                Return FileBmpTmp01
            Else
                Return FileBmpTmp01
            End If
        End If
1001:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        ' There are only two lock variables, so locks alone can skip at most two slot numbers. The
        ' later slots are reached mainly when Kill fails on the earlier ones.
        If LockFileBW = 2 Or LockFileCOL = 2 Then
        Else
            ValorePresenzaFileTmp = 2
            If File.Exists(FileBmpTmp02) Then
                Kill(FileBmpTmp02)
                Return FileBmpTmp02
            Else
                Return FileBmpTmp02
            End If
        End If
1002:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 3 Or LockFileCOL = 3 Then
        Else
            ValorePresenzaFileTmp = 3
            If File.Exists(FileBmpTmp03) Then
                Kill(FileBmpTmp03)
                Return FileBmpTmp03
            Else
                Return FileBmpTmp03
            End If
        End If
1003:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 4 Or LockFileCOL = 4 Then
        Else
            ValorePresenzaFileTmp = 4
            If File.Exists(FileBmpTmp04) Then
                Kill(FileBmpTmp04)
                Return FileBmpTmp04
            Else
                Return FileBmpTmp04
            End If
        End If
1004:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 5 Or LockFileCOL = 5 Then
        Else
            ValorePresenzaFileTmp = 5
            If File.Exists(FileBmpTmp05) Then
                Kill(FileBmpTmp05)
                Return FileBmpTmp05
            Else
                Return FileBmpTmp05
            End If
        End If
1005:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 6 Or LockFileCOL = 6 Then
        Else
            ValorePresenzaFileTmp = 6
            If File.Exists(FileBmpTmp06) Then
                Kill(FileBmpTmp06)
                Return FileBmpTmp06
            Else
                Return FileBmpTmp06
            End If
        End If
1006:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 7 Or LockFileCOL = 7 Then
        Else
            ValorePresenzaFileTmp = 7
            If File.Exists(FileBmpTmp07) Then
                Kill(FileBmpTmp07)
                Return FileBmpTmp07
            Else
                Return FileBmpTmp07
            End If
        End If
1007:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 8 Or LockFileCOL = 8 Then
        Else
            ValorePresenzaFileTmp = 8
            If File.Exists(FileBmpTmp08) Then
                Kill(FileBmpTmp08)
                Return FileBmpTmp08
            Else
                Return FileBmpTmp08
            End If
        End If
1008:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 9 Or LockFileCOL = 9 Then
        Else
            ValorePresenzaFileTmp = 9
            If File.Exists(FileBmpTmp09) Then
                Kill(FileBmpTmp09)
                Return FileBmpTmp09
            Else
                Return FileBmpTmp09
            End If
        End If
1009:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 10 Or LockFileCOL = 10 Then
        Else
            ValorePresenzaFileTmp = 10
            If File.Exists(FileBmpTmp10) Then
                Kill(FileBmpTmp10)
                Return FileBmpTmp10
            Else
                Return FileBmpTmp10
            End If
        End If

1010:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 11 Or LockFileCOL = 11 Then
        Else
            ValorePresenzaFileTmp = 11
            If File.Exists(FileBmpTmp11) Then
                Kill(FileBmpTmp11)
                Return FileBmpTmp11
            Else
                Return FileBmpTmp11
            End If
        End If
1011:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 12 Or LockFileCOL = 12 Then
        Else
            ValorePresenzaFileTmp = 12
            If File.Exists(FileBmpTmp12) Then
                Kill(FileBmpTmp12)
                Return FileBmpTmp12
            Else
                Return FileBmpTmp12
            End If
        End If
1012:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 13 Or LockFileCOL = 13 Then
        Else
            ValorePresenzaFileTmp = 13
            If File.Exists(FileBmpTmp13) Then
                Kill(FileBmpTmp13)
                Return FileBmpTmp13
            Else
                Return FileBmpTmp13
            End If
        End If
1013:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 14 Or LockFileCOL = 14 Then
        Else
            ValorePresenzaFileTmp = 14
            If File.Exists(FileBmpTmp14) Then
                Kill(FileBmpTmp14)
                Return FileBmpTmp14
            Else
                Return FileBmpTmp14
            End If
        End If
1014:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 15 Or LockFileCOL = 15 Then
        Else
            ValorePresenzaFileTmp = 15
            If File.Exists(FileBmpTmp15) Then
                Kill(FileBmpTmp15)
                Return FileBmpTmp15
            Else
                Return FileBmpTmp15
            End If
        End If
1015:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 16 Or LockFileCOL = 16 Then
        Else
            ValorePresenzaFileTmp = 16
            If File.Exists(FileBmpTmp16) Then
                Kill(FileBmpTmp16)
                Return FileBmpTmp16
            Else
                Return FileBmpTmp16
            End If
        End If
1016:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 17 Or LockFileCOL = 17 Then
        Else
            ValorePresenzaFileTmp = 17
            If File.Exists(FileBmpTmp17) Then
                Kill(FileBmpTmp17)
                Return FileBmpTmp17
            Else
                Return FileBmpTmp17
            End If
        End If
1017:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 18 Or LockFileCOL = 18 Then
        Else
            ValorePresenzaFileTmp = 18
            If File.Exists(FileBmpTmp18) Then
                Kill(FileBmpTmp18)
                Return FileBmpTmp18
            Else
                Return FileBmpTmp18
            End If
        End If
1018:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 19 Or LockFileCOL = 19 Then
        Else
            ValorePresenzaFileTmp = 19
            If File.Exists(FileBmpTmp19) Then
                Kill(FileBmpTmp19)
                Return FileBmpTmp19
            Else
                Return FileBmpTmp19
            End If
        End If
1019:   'QUESTO ATTENDE IL RIAPPARIRE DEI FILE TEMPORANEI.
        If LockFileBW = 20 Or LockFileCOL = 20 Then
        Else
            ValorePresenzaFileTmp = 20
            If File.Exists(FileBmpTmp20) Then
                Kill(FileBmpTmp20)
                Return FileBmpTmp20
            Else
                Return FileBmpTmp20
            End If
        End If
1020:   Beep()
        ' Reached only after slot 20 has been locked or has failed to delete. The three-second
        ' sleep blocks the UI thread.
        MsgBox("Attendere 3 secondi il refresh dei file temporanei.")
        System.Threading.Thread.Sleep(3000)
        ' Switches the handler to Resume Next, so each Kill below that fails, for example on a
        ' missing file, is skipped and the rest still run.
        ValorePresenzaFileTmp = 99
        Kill(FileBmpTmp01)
        Kill(FileBmpTmp02)
        Kill(FileBmpTmp03)
        Kill(FileBmpTmp04)
        Kill(FileBmpTmp05)
        Kill(FileBmpTmp06)
        Kill(FileBmpTmp07)
        Kill(FileBmpTmp08)
        Kill(FileBmpTmp09)
        Kill(FileBmpTmp10)
        Kill(FileBmpTmp11)
        Kill(FileBmpTmp12)
        Kill(FileBmpTmp13)
        Kill(FileBmpTmp14)
        Kill(FileBmpTmp15)
        Kill(FileBmpTmp16)
        Kill(FileBmpTmp17)
        Kill(FileBmpTmp18)
        Kill(FileBmpTmp19)
        Kill(FileBmpTmp20)
        ' Restarts the slot search from slot 1. The marker is reset to the tried slot's number at
        ' the first unlocked slot. If deletion keeps failing everywhere, this loop repeats with a
        ' message and a three-second wait each time.
        GoTo 1000
errHand:
        ' Errors raised while the marker is 0 match no case, so the handler ends without resuming
        ' and the function returns an empty result.
        Select Case ValorePresenzaFileTmp
            Case 1
                Resume 1001
            Case 2
                Resume 1002
            Case 3
                Resume 1003
            Case 4
                Resume 1004
            Case 5
                Resume 1005
            Case 6
                Resume 1006
            Case 7
                Resume 1007
            Case 8
                Resume 1008
            Case 9
                Resume 1009
            Case 10
                Resume 1010
            Case 11
                Resume 1011
            Case 12
                Resume 1012
            Case 13
                Resume 1013
            Case 14
                Resume 1014
            Case 15
                Resume 1015
            Case 16
                Resume 1016
            Case 17
                Resume 1017
            Case 18
                Resume 1018
            Case 19
                Resume 1019
            Case 20
                ' A failure on slot 20 leads to the bulk cleanup rather than to a further slot.
                Resume 1020
            Case 99
                ' During cleanup the next Kill statement is executed, whatever the previous one
                ' did.
                Resume Next
        End Select
    End Function

    ''' <summary>
    ''' Loads NomeFileElaborazione into the shared matrices. When TipoLettura is 0, each channel
    ''' equal to ValorePixelSfondo is first replaced by PixelMaxAssoluto.
    ''' </summary>
    Public Sub ReadBMPFormDel(ByVal TipoLettura As Byte)
        On Error GoTo errHand
        Dim NumberOfError As Byte
        Dim x, y As Integer
        Dim LocWidth, LocHeight As Integer
        Dim valoreRed, valoreGreen, valoreBlue As Byte
        Dim PixColor As Drawing.Color
        Cursor.Current = Cursors.WaitCursor
        ' NumberOfError is 1 only around the bitmap constructor. Only a failure there is retried
        ' by the handler, and later errors end the sub early.
        NumberOfError = 1
        OriginalBitmap = New System.Drawing.Bitmap(IO.Path.GetFullPath(NomeFileElaborazione))
        NumberOfError = 0
        LarghezzaImmagineOriginale = OriginalBitmap.Width
        AltezzaImmagineOriginale = OriginalBitmap.Height
        ' Set to the width before any resizing, despite its name.
        LarghezzaImmagineRidimensionata = OriginalBitmap.Width
        If PercentageResize <> 100 Then
            OriginalBitmap = RidimensionaBitmap(OriginalBitmap, PercentageResize)
        End If
        ' The matrices follow the resized bitmap, so later loops and kernels use the resized width
        ' and height.
        DimensionaMatriciOriginali(OriginalBitmap.Width, OriginalBitmap.Height)
        LocWidth = OriginalBitmap.Width
        LocHeight = OriginalBitmap.Height
        LarghezzaFormDel = OriginalBitmap.Width
        AltezzaFormDel = OriginalBitmap.Height
        For x = 0 To LocWidth - 1
            For y = 0 To LocHeight - 1
                PixColor = OriginalBitmap.GetPixel(x, y)
                valoreRed = PixColor.R
                valoreGreen = PixColor.G
                valoreBlue = PixColor.B
                ' Channels are replaced independently. A pixel whose red alone matches
                ' ValorePixelSfondo becomes (PixelMaxAssoluto, G, B). CByte raises an error if
                ' either setting is outside 0 to 255.
                If TipoLettura = 0 Then
                    If valoreRed = CByte(ValorePixelSfondo) Then
                        valoreRed = CByte(PixelMaxAssoluto)
                    End If
                    If valoreGreen = CByte(ValorePixelSfondo) Then
                        valoreGreen = CByte(PixelMaxAssoluto)
                    End If
                    If valoreBlue = CByte(ValorePixelSfondo) Then
                        valoreBlue = CByte(PixelMaxAssoluto)
                    End If
                End If
                ' Picks the working grey matrix. Cases 0, 1 and 5 use the channel mean, and 2 to 4
                ' copy a single channel. Any other value leaves MatriceOriginale(x, y) as it was.
                Select Case TipoFileImmagineSoglia
                    Case 0, 1, 5
                        ' The Short sum is at most 765, so it cannot overflow. For example,
                        ' (200,100,51) gives 351/3 = 117.
                        MatriceOriginale(x, y) = CByte((CShort(valoreRed) + CShort(valoreGreen) + CShort(valoreBlue)) / 3)
                    Case 2 'red
                        MatriceOriginale(x, y) = valoreRed
                    Case 3 'green
                        MatriceOriginale(x, y) = valoreGreen
                    Case 4 'blue
                        MatriceOriginale(x, y) = valoreBlue
                End Select

                MatriceOriginaleRed(x, y) = valoreRed
                MatriceOriginaleGreen(x, y) = valoreGreen
                MatriceOriginaleBlue(x, y) = valoreBlue
            Next y
        Next x
        If FlagEnhance = 1 Then
            ApplicaKernel(LarghezzaFormDel, AltezzaFormDel)
        End If
        ' All six settings at 100 mean no transform, and OriginalBitmap stays as loaded or
        ' resized. Otherwise Tester changes the colour matrices and the bitmap is rebuilt from
        ' them.
        If BrightnessTransform = 100 And _
        ContrastTransform = 100 And _
        GammaTransform = 100 And _
        RedTransform = 100 And _
        GreenTransform = 100 And _
        BlueTransform = 100 Then
        Else
            Tester(MatriceOriginaleRed, MatriceOriginaleGreen, MatriceOriginaleBlue)
            OriginalBitmap = DaMatriciColoreABitmap(MatriceOriginaleRed, MatriceOriginaleGreen, MatriceOriginaleBlue)
        End If
        ' The cursor is restored only on this success path. The error handler returns without
        ' resetting it.
        Cursor.Current = Cursors.Default
        Exit Sub
errHand:
        Dim ErrorSave As Byte
        ' ErrorSave is not reset when Resume jumps back, so it counts consecutive load failures.
        ' Each retry waits 5 s, and every sixth failure, about 30 s, shows the message and
        ' restarts the count. Retries continue until the file opens.
        If NumberOfError = 1 Then
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(5000)
            System.Windows.Forms.Application.DoEvents()
            ErrorSave = ErrorSave + 1
            If ErrorSave = 6 Then
                ErrorSave = 0
                MsgBox(UCase(ErrorToString(Err.Number)) & " - " & "Problemi nel caricamento delle immagini (ReadBMPFormDel): se possibile ridurre il numero di file o di immagini nell'elaborazione batch.")
            End If
            System.Windows.Forms.Application.DoEvents()
            ' Resume re-executes the statement that failed, which here is the bitmap constructor.
            Resume
        End If
    End Sub

    ''' <summary>
    ''' Loads NomeImmagineContatoreAutomatico, records its sizes and DPI, checks the crop border,
    ''' fills the matrices and applies the optional processing. There is no error handler, so any
    ''' failure propagates to the caller.
    ''' </summary>
    Public Sub ReadBMPFormAutoCount()
        Dim x, y As Integer
        Dim LocWidth, LocHeight As Integer
        Dim valoreRed, valoreGreen, valoreBlue As Byte
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        OriginalBitmap = New System.Drawing.Bitmap(IO.Path.GetFullPath(NomeImmagineContatoreAutomatico))
        LarghezzaImmagineOriginale = OriginalBitmap.Width
        AltezzaImmagineOriginale = OriginalBitmap.Height
        LarghezzaImmagineRidimensionata = OriginalBitmap.Width
        If PercentageResize <> 100 Then
            OriginalBitmap = RidimensionaBitmap(OriginalBitmap, PercentageResize)
        End If
        LocWidth = OriginalBitmap.Width
        LocHeight = OriginalBitmap.Height
        'gestione pixel originali e ridimensionati
        DimensionaMatriciOriginali(LocWidth, LocHeight)
        LarghezzaImmaginePrincipale = LocWidth
        AltezzaImmaginePrincipale = LocHeight   '15/04/06
        LarghezzaImmagineFormAutoCount = LocWidth
        AltezzaImmagineFormAutoCount = LocHeight
        ' The two DPI results are converted with CInt, which rounds to the nearest integer.
        HorizontalDPIResolutionFormAutocount = CInt(RisoluzioneDpi(OriginalBitmap, NomeImmagineContatoreAutomatico, False))
        VerticalDPIResolutionFormAutocount = CInt(RisoluzioneDpi(OriginalBitmap, NomeImmagineContatoreAutomatico, True))
        InitialWidth = LocWidth
        InitialHeight = LocHeight
        ' Any non-zero corner coordinate turns the blank rectangle on. For example, BlankTopX = 5
        ' with the rest at 0 gives True.
        If BlankTopX = 0 And BlankTopY = 0 And BlankBottomX = 0 And BlankBottomY = 0 Then
            FlagBlankRectangle = False
        Else
            FlagBlankRectangle = True
        End If
        'verifica parametro border crop
        If FlagLarghezzaCropBordo > 0 Then
            ' Twice the border width must not exceed each dimension minus 10. Otherwise
            ' the application is ended after the warning.
            If ((FlagLarghezzaCropBordo * 2 > LocWidth - 10) Or (FlagLarghezzaCropBordo * 2 > LocHeight - 10)) Then
                ' For example, with a width of 100 and a height of 60, a border of 25 passes (50
                ' is not above 50), but a border of 26 fails (52 > 50).
                Beep()
                MsgBox("Warning: Crop size is too big for the image! You need to restart DRABEMEX.")
                End
            End If
        End If
        Dim PixColor As Drawing.Color
        For x = 0 To LocWidth - 1
            For y = 0 To LocHeight - 1
                PixColor = OriginalBitmap.GetPixel(x, y)
                valoreRed = PixColor.R
                valoreGreen = PixColor.G
                valoreBlue = PixColor.B
                Select Case TipoFileImmagineSoglia
                    Case 0, 1, 5
                        MatriceOriginale(x, y) = CByte((CInt(valoreRed) + CInt(valoreGreen) + CInt(valoreBlue)) / 3)
                    Case 2 'red
                        MatriceOriginale(x, y) = valoreRed
                    Case 3 'green
                        MatriceOriginale(x, y) = valoreGreen
                    Case 4 'blue
                        MatriceOriginale(x, y) = valoreBlue
                End Select
                MatriceOriginaleRed(x, y) = valoreRed
                MatriceOriginaleGreen(x, y) = valoreGreen
                MatriceOriginaleBlue(x, y) = valoreBlue
            Next y
        Next x
        ' Runs after every pixel has been copied, so it sees the full colour matrices at the final
        ' size.
        RimappaInBassoMatriciColore(LocWidth, LocHeight)
        ' The user kernel is skipped for test images here, because the test branch below applies
        ' it after building the test matrices.
        If FlagEnhance = 1 And FlagTestImageFile = False Then
            ApplicaKernel(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
        End If
        ' FlagForceTester makes Tester run, and OriginalBitmap be rebuilt, even when all six
        ' transforms are at 100.
        If FlagForceTester = False And _
        BrightnessTransform = 100 And _
        ContrastTransform = 100 And _
        GammaTransform = 100 And _
        RedTransform = 100 And _
        GreenTransform = 100 And _
        BlueTransform = 100 Then
        Else
            Tester(MatriceOriginaleRed, MatriceOriginaleGreen, MatriceOriginaleBlue)
            OriginalBitmap = DaMatriciColoreABitmap(MatriceOriginaleRed, MatriceOriginaleGreen, MatriceOriginaleBlue)
        End If
        If FlagTestImageFile = True Then
            ' The transformed matrices are saved first, so they can be restored after the
            ' temporary kernel 6 pass overwrites them.
            SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
            Dim TestEnhance, TestFlagKernel As Short
            TestEnhance = FlagEnhance
            TestFlagKernel = FlagKernel
            ' Kernel 6 is forced only for this pass. The previous FlagEnhance and FlagKernel
            ' values, and their kernel setup, are restored right after it.
            FlagEnhance = 1 : FlagKernel = 6 : ImpostaKernel(FlagKernel)
            ApplicaKernel(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
            FlagEnhance = TestEnhance : FlagKernel = TestFlagKernel
            ImpostaKernel(FlagKernel)

            ' ReDim takes upper bounds, so each test matrix has one more row and column than the
            ' loop fills.
            ReDim MatriceOriginaleRedTestImage(CInt(LarghezzaImmagineFormAutoCount), CInt(AltezzaImmagineFormAutoCount))
            ReDim MatriceOriginaleGreenTestImage(CInt(LarghezzaImmagineFormAutoCount), CInt(AltezzaImmagineFormAutoCount))
            ReDim MatriceOriginaleBlueTestImage(CInt(LarghezzaImmagineFormAutoCount), CInt(AltezzaImmagineFormAutoCount))
            For x = 0 To LocWidth - 1
                For y = 0 To LocHeight - 1
                    valoreRed = MatriceOriginaleRed(x, y)
                    valoreGreen = MatriceOriginaleGreen(x, y)
                    valoreBlue = MatriceOriginaleBlue(x, y)
                    ' The values stored below are those held in the three variables after
                    ' ColorBlender returns, with PercentageBlender and ColoreSfondoBlender as its
                    ' settings.
                    ColorBlender(valoreRed, valoreGreen, valoreBlue, PercentageBlender, ColoreSfondoBlender)
                    MatriceOriginaleRedTestImage(x, y) = valoreRed
                    MatriceOriginaleGreenTestImage(x, y) = valoreGreen
                    MatriceOriginaleBlueTestImage(x, y) = valoreBlue
                Next y
            Next x
            ' Restores the pre-kernel matrices, so the main matrices do not keep the temporary
            ' kernel 6 result. The user kernel is then applied if enabled.
            RecuperaDallaMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
            If FlagEnhance = 1 Then
                ApplicaKernel(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same load path as ReadBMPFormAutoCount for the same file name, but without DPI, the test
    ''' image or FlagForceTester. The kernel is applied whenever FlagEnhance is 1.
    ''' </summary>
    Public Sub ReadBMPFormStabilo()
        Dim x, y As Integer
        Dim LocWidth, LocHeight As Integer
        Dim valoreRed, valoreGreen, valoreBlue As Byte
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        OriginalBitmap = New System.Drawing.Bitmap(IO.Path.GetFullPath(NomeImmagineContatoreAutomatico))
        LarghezzaImmagineOriginale = OriginalBitmap.Width
        AltezzaImmagineOriginale = OriginalBitmap.Height
        LarghezzaImmagineRidimensionata = OriginalBitmap.Width
        If PercentageResize <> 100 Then
            OriginalBitmap = RidimensionaBitmap(OriginalBitmap, PercentageResize)
        End If
        DimensionaMatriciOriginali(OriginalBitmap.Width, OriginalBitmap.Height)
        LocWidth = OriginalBitmap.Width
        LocHeight = OriginalBitmap.Height
        LarghezzaImmaginePrincipale = LocWidth
        AltezzaImmaginePrincipale = LocHeight '15/04/06
        LarghezzaImmagineFormAutoCount = LocWidth
        AltezzaImmagineFormAutoCount = LocHeight
        InitialWidth = LocWidth
        InitialHeight = LocHeight
        If BlankTopX = 0 And BlankTopY = 0 And BlankBottomX = 0 And BlankBottomY = 0 Then
            FlagBlankRectangle = False
        Else
            FlagBlankRectangle = True
        End If
        'verifica parametro border crop
        If FlagLarghezzaCropBordo > 0 Then
            ' Same rule as the auto-count check. For example, a border of 26 on a 100×60 image
            ' ends the application.
            If (FlagLarghezzaCropBordo * 2 > LocWidth - 10 Or FlagLarghezzaCropBordo * 2 > LocHeight - 10) Then
                Beep()
                MsgBox("Warning: Crop size is too big for the image! You need to restart DRABEMEX.")
                End
            End If
        End If
        Dim PixColor As Drawing.Color
        For x = 0 To LocWidth - 1
            For y = 0 To LocHeight - 1
                PixColor = OriginalBitmap.GetPixel(x, y)
                valoreRed = PixColor.R
                valoreGreen = PixColor.G
                valoreBlue = PixColor.B
                Select Case TipoFileImmagineSoglia
                    Case 0, 1, 5
                        MatriceOriginale(x, y) = CByte((CInt(valoreRed) + CInt(valoreGreen) + CInt(valoreBlue)) / 3)
                    Case 2 'red
                        MatriceOriginale(x, y) = valoreRed
                    Case 3 'green
                        MatriceOriginale(x, y) = valoreGreen
                    Case 4 'blue
                        MatriceOriginale(x, y) = valoreBlue
                End Select
                MatriceOriginaleRed(x, y) = valoreRed
                MatriceOriginaleGreen(x, y) = valoreGreen
                MatriceOriginaleBlue(x, y) = valoreBlue
            Next y
        Next x
        RimappaInBassoMatriciColore(LocWidth, LocHeight)
        If FlagEnhance = 1 Then
            ApplicaKernel(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)
        End If
        If BrightnessTransform = 100 And _
        ContrastTransform = 100 And _
        GammaTransform = 100 And _
        RedTransform = 100 And _
        GreenTransform = 100 And _
        BlueTransform = 100 Then
        Else
            Tester(MatriceOriginaleRed, MatriceOriginaleGreen, MatriceOriginaleBlue)
            OriginalBitmap = DaMatriciColoreABitmap(MatriceOriginaleRed, MatriceOriginaleGreen, MatriceOriginaleBlue)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads NomeImmagineFormDiameter and always applies kernel 6 with radius 3. Only the original
    ''' width is recorded here, not the original height.
    ''' </summary>
    Public Sub ReadBMPFormDiameter()
        Dim x, y As Integer
        Dim LocWidth, LocHeight As Integer
        Dim valoreRed, valoreGreen, valoreBlue As Byte
        Cursor.Current = Cursors.WaitCursor
        OriginalBitmap = New System.Drawing.Bitmap(IO.Path.GetFullPath(NomeImmagineFormDiameter))
        LarghezzaImmagineOriginale = OriginalBitmap.Width
        LarghezzaImmagineRidimensionata = OriginalBitmap.Width
        If PercentageResize <> 100 Then
            OriginalBitmap = RidimensionaBitmap(OriginalBitmap, PercentageResize)
        End If
        DimensionaMatriciOriginali(OriginalBitmap.Width, OriginalBitmap.Height)
        LocWidth = OriginalBitmap.Width
        LocHeight = OriginalBitmap.Height
        LarghezzaImmagineFormDiameter = LocWidth
        AltezzaImmagineFormDiameter = LocHeight
        Dim PixColor As Drawing.Color
        For x = 0 To LocWidth - 1
            For y = 0 To LocHeight - 1
                PixColor = OriginalBitmap.GetPixel(x, y)
                valoreRed = PixColor.R
                valoreGreen = PixColor.G
                valoreBlue = PixColor.B
                Select Case TipoFileImmagineSoglia
                    Case 0, 1, 5
                        ' The Short sum is at most 765, and the rounded mean is at most 255, so
                        ' CByte cannot overflow.
                        MatriceOriginale(x, y) = CByte((CShort(valoreRed) + CShort(valoreGreen) + CShort(valoreBlue)) / 3)
                    Case 2 'red
                        MatriceOriginale(x, y) = valoreRed
                    Case 3 'green
                        MatriceOriginale(x, y) = valoreGreen
                    Case 4 'blue
                        MatriceOriginale(x, y) = valoreBlue
                End Select
                MatriceOriginaleRed(x, y) = valoreRed
                MatriceOriginaleGreen(x, y) = valoreGreen
                MatriceOriginaleBlue(x, y) = valoreBlue
            Next y
        Next x
        RimappaInBassoMatriciColore(LocWidth, LocHeight)
        ' These forced settings, with kernel 6 itself, stay in effect after the call, and the menu
        ' ticks are changed along with them.
        FlagEnhance = 1 : FlagKernel = 6 : RaggioKernel = 3 : ImpostaKernel(FlagKernel)
        ' Of these seven menu items, only MenuItem172 is left checked, so the menu matches the
        ' forced kernel.
        AutoMorf.MenuItem173.Checked = False
        AutoMorf.MenuItem176.Checked = False
        AutoMorf.MenuItem177.Checked = False
        AutoMorf.MenuItem178.Checked = False
        AutoMorf.MenuItem174.Checked = False
        AutoMorf.MenuItem175.Checked = False
        AutoMorf.MenuItem172.Checked = True
        ' Runs before Tester, so any colour transform works on the kernel-processed matrices.
        ApplicaKernel(LarghezzaImmagineFormDiameter, AltezzaImmagineFormDiameter)

        If BrightnessTransform = 100 And _
        ContrastTransform = 100 And _
        GammaTransform = 100 And _
        RedTransform = 100 And _
        GreenTransform = 100 And _
        BlueTransform = 100 Then
        Else
            Tester(MatriceOriginaleRed, MatriceOriginaleGreen, MatriceOriginaleBlue)
            OriginalBitmap = DaMatriciColoreABitmap(MatriceOriginaleRed, MatriceOriginaleGreen, MatriceOriginaleBlue)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Compacts object Nucleo's 1-based point list in place, keeping only points with both X &gt; 0
    ''' and Y &gt; 0, in their original order. For example, (3,4),(0,7),(5,0),(2,2) with a count of
    ''' 4 becomes (3,4),(2,2) with a count of 2. Entries past the new count keep their old values.
    ''' </summary>
    Public Sub EliminaPuntiCancellati(ByVal Nucleo As Short)
        Dim i As Short
        Dim ContaPunti As Short
        Dim seg As Short
        ' CShort raises an overflow error if the stored count exceeds 32767. A count of 0 skips
        ' the loop and leaves the count at 0.
        seg = CShort(NumeroPuntiOggetto(CInt(Nucleo)))

        For i = 1 To seg
            If ArrayXOggetto(CInt(Nucleo), CInt(i)) > 0 And ArrayYOggetto(CInt(Nucleo), CInt(i)) > 0 Then
                ContaPunti = ContaPunti + 1
                ' ContaPunti never exceeds i, so each write lands on a slot that has already been
                ' read and no unread point is overwritten.
                ArrayXOggetto(CInt(Nucleo), CInt(ContaPunti)) = ArrayXOggetto(CInt(Nucleo), CInt(i))
                ArrayYOggetto(CInt(Nucleo), CInt(ContaPunti)) = ArrayYOggetto(CInt(Nucleo), CInt(i))
            End If
        Next i
        NumeroPuntiOggetto(CInt(Nucleo)) = CUInt(ContaPunti)
    End Sub


End Module
