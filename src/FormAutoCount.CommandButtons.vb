' Click handlers for the form's command buttons that remove colour mask layers, load, save,
' compute and clear the white balance correction, delete areas of interest (A.O.I.), and scroll
' the image. Most handlers beep and return at once while IngrandimentoOn is set. They then change
' form-level state such as the 1-based selected colour arrays, the three CorrezioneBianco values
' and the AOI point tables. Changes are persisted through SaveImageData and
' UpdateImageDataWinimage, and the display is refreshed with ConteggiaAreeTrovate. Questions to
' the user go through ApriFormMessage, with MsgFormMessage and ButtonsFormMessage set first and
' ResponseFormMessage read afterwards; numbers are asked through MyInputBox using MIBLabel,
' MIBDefValue and MIBOutputValue.
Option Compare Text

Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes one colour mask layer or all of them. The layer colours and correction values are
    ''' copied first, so that a NO answer to the confirmation can put everything back exactly as it
    ''' was.
    ''' </summary>
    Private Sub Button14_Click(sender As System.Object, e As System.EventArgs) Handles Button14.Click
        Dim MyResponse As String
        Dim ColoreSelezionato, LoopContaSelezioniColori, NewColoreSelezionato, KillIndex As Integer

        Dim FlagKillFileMaschereSalvate As Boolean
        Dim CorrezioneBiancoRedOriginal, CorrezioneBiancoGreenOriginal, CorrezioneBiancoBlueOriginal, ContaSelezioniColoriOriginal As Integer
        Dim RedColoreSelezionatoOriginal(), GreenColoreSelezionatoOriginal(), BlueColoreSelezionatoOriginal() As Integer

        ' With no selected colours there is nothing to delete, so the handler does nothing at all.
        If ContaSelezioniColori = 0 Then Exit Sub
        If IngrandimentoOn Then Beep() : Exit Sub

        NewColoreSelezionato = 0

        ' The copies are 1-based like the live arrays, so slot 0 is never used, and sizing them to
        ' ContaSelezioniColori makes indices 1 to the count valid.
        ContaSelezioniColoriOriginal = ContaSelezioniColori
        ReDim RedColoreSelezionatoOriginal(ContaSelezioniColori)
        ReDim GreenColoreSelezionatoOriginal(ContaSelezioniColori)
        ReDim BlueColoreSelezionatoOriginal(ContaSelezioniColori)

        For LoopContaSelezioniColori = 1 To ContaSelezioniColori
            RedColoreSelezionatoOriginal(LoopContaSelezioniColori) = RedColoreSelezionato(LoopContaSelezioniColori)
            GreenColoreSelezionatoOriginal(LoopContaSelezioniColori) = GreenColoreSelezionato(LoopContaSelezioniColori)
            BlueColoreSelezionatoOriginal(LoopContaSelezioniColori) = BlueColoreSelezionato(LoopContaSelezioniColori)
        Next LoopContaSelezioniColori

        ' Captured here so that both the deletion path and the NO path can write back the
        ' correction values that were in force when the handler started.
        CorrezioneBiancoRedOriginal = CorrezioneBiancoRed
        CorrezioneBiancoGreenOriginal = CorrezioneBiancoGreen
        CorrezioneBiancoBlueOriginal = CorrezioneBiancoBlue

        ' Layers are removed only when the image data file exists; otherwise control goes straight
        ' to the question about the saved mask files.
        If FileExists(NomeFileImageData) Then
            Select Case FlagAnalysisType
                ' With analysis type 0 no layer is removed: the type is switched to 1 and the data
                ' is saved and recounted.
                Case 0
                    FlagAnalysisType = 1
                    SaveImageData(1)
                    UpdateImageDataWinimage(1)
                    ColorAttivo = 1
                    ConteggiaAreeTrovate(0)
                Case 1
                    ' A single layer is removed without a prompt. The count drops to zero, the
                    ' related labels and buttons are hidden, and the Winimage data file is deleted
                    ' rather than updated.
                    If ContaSelezioniColori = 1 Then
                        Label12.Visible = False : Label9.Visible = False
                        Label15.Visible = False
                        Label23.Visible = False : Label25.Visible = False
                        Label27.Visible = False
                        VerificaDisplayGroupBoxTuning()
                        Button4.Visible = False
                        Button14.Enabled = False

                        ContaSelezioniColori = 0

                        SaveImageData(1)
                        If FileExists(NomeFileImageDataWinimage) Then Kill(NomeFileImageDataWinimage)
                        RidimensionaSogliaColore()
                        ColorAttivo = 1
                        ConteggiaAreeTrovate(255)
                    Else
                        ' The default answer offered is the number of the last layer.
                        MIBLabel = "Enter the number of color mask layer to delete (range: 1-" & Trim(Str(ContaSelezioniColori)) & "; 0 = delete all)"
                        MIBDefValue = Trim(Str(ContaSelezioniColori))
                        Dim X As MyInputBox = New MyInputBox
                        X.ShowDialog()
                        MyResponse = MIBOutputValue
                        If MyResponse = "" Then
                        Else
                            ' Answers longer than three characters are rejected before conversion,
                            ' for example "1000".
                            If Len(Trim(MyResponse)) > 3 Then
                                Beep()
                            Else
                                ColoreSelezionato = MyVal(MyResponse)
                                ' With 3 layers, an answer of -1 or 4 beeps and leaves every array
                                ' unchanged.
                                If ColoreSelezionato < 0 Or ColoreSelezionato > ContaSelezioniColori Then
                                    Beep()
                                Else
                                    ' Leaving NewColoreSelezionato at 0 makes the new count 0,
                                    ' which removes all layers.
                                    If ColoreSelezionato = 0 Then
                                        NewColoreSelezionato = 0
                                    Else
                                        ' Compacts the layers that remain. With 3 layers and layer
                                        ' 2 chosen, the original layers 1 and 3 move to slots 1
                                        ' and 2 and the count becomes 2. Slot 3 keeps its old
                                        ' value but lies beyond the count.
                                        For LoopContaSelezioniColori = 1 To ContaSelezioniColoriOriginal
                                            If LoopContaSelezioniColori <> ColoreSelezionato Then
                                                NewColoreSelezionato = NewColoreSelezionato + 1
                                                RedColoreSelezionato(NewColoreSelezionato) = RedColoreSelezionatoOriginal(LoopContaSelezioniColori)
                                                GreenColoreSelezionato(NewColoreSelezionato) = GreenColoreSelezionatoOriginal(LoopContaSelezioniColori)
                                                BlueColoreSelezionato(NewColoreSelezionato) = BlueColoreSelezionatoOriginal(LoopContaSelezioniColori)
                                            End If
                                        Next LoopContaSelezioniColori
                                    End If

                                    CorrezioneBiancoRed = CorrezioneBiancoRedOriginal
                                    CorrezioneBiancoGreen = CorrezioneBiancoGreenOriginal
                                    CorrezioneBiancoBlue = CorrezioneBiancoBlueOriginal

                                    ContaSelezioniColori = NewColoreSelezionato

                                    ' The data is saved and recounted before the question, so the
                                    ' user sees the result of the deletion while answering.
                                    SaveImageData(1)

                                    UpdateImageDataWinimage(1)

                                    ColorAttivo = 1
                                    ConteggiaAreeTrovate(0)

                                    If ColoreSelezionato = 0 Then
                                        If ContaSelezioniColoriOriginal = 1 Then
                                            MsgFormMessage = "MASK HAS BEEN DELETED. IS IT OK?"
                                        Else
                                            MsgFormMessage = "ALL MASKS HAVE BEEN DELETED. IS IT OK?"
                                        End If
                                    Else
                                        MsgFormMessage = "MASK No. " & Trim(Str(ColoreSelezionato)) & " HAS BEEN DELETED. IS IT OK?"
                                    End If
                                    ButtonsFormMessage = 11
                                    ApriFormMessage(1)
                                    ' ResponseFormMessage 1 is the YES answer; YES keeps the
                                    ' deletion and goes on to the saved mask question.
                                    If ResponseFormMessage = 1 Then
                                        ' ******************* YES
                                    Else
                                        ' ******************* NO

                                        CorrezioneBiancoRed = CorrezioneBiancoRedOriginal
                                        CorrezioneBiancoGreen = CorrezioneBiancoGreenOriginal
                                        CorrezioneBiancoBlue = CorrezioneBiancoBlueOriginal

                                        ' NO: every original layer and the original count are
                                        ' copied back, then saved and recounted again. The jump to
                                        ' Fine skips the question about the saved mask files.
                                        For LoopContaSelezioniColori = 1 To ContaSelezioniColoriOriginal
                                            RedColoreSelezionato(LoopContaSelezioniColori) = RedColoreSelezionatoOriginal(LoopContaSelezioniColori)
                                            GreenColoreSelezionato(LoopContaSelezioniColori) = GreenColoreSelezionatoOriginal(LoopContaSelezioniColori)
                                            BlueColoreSelezionato(LoopContaSelezioniColori) = BlueColoreSelezionatoOriginal(LoopContaSelezioniColori)
                                        Next LoopContaSelezioniColori

                                        ContaSelezioniColori = ContaSelezioniColoriOriginal

                                        SaveImageData(1)

                                        UpdateImageDataWinimage(1)
                                        ColorAttivo = 1
                                        ConteggiaAreeTrovate(0)
                                        GoTo Fine
                                    End If
                                End If
                            End If
                        End If
                    End If
            End Select
        End If

        ' Asks whether the saved mask file and its temporary companion should be removed as well.
        If CheckeSetPresenzaFileMaschereSalvate() Then
            MsgFormMessage = "DO YOU WANT TO DELETE THE SAVED MASK TOO?"
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage = 1 Then
                Dim MemoCursoreMaschereSalvate As String
                ' ******************* YES
                MemoCursoreMaschereSalvate = PathSetupMyProgram & "\" & NomeFileMyProgramColorSaved
                OnlyKill(1, MemoCursoreMaschereSalvate)
                MemoCursoreMaschereSalvate = PathSetupMyProgram & "\" & NomeFileMyProgramColorSavedTemp
                OnlyKill(1, MemoCursoreMaschereSalvate)
                FlagKillFileMaschereSalvate = CheckeSetPresenzaFileMaschereSalvate()
            Else
                ' ******************* NO
            End If
        End If

Fine:
        ' Once no layers are left under analysis type 1, the delete control is disabled and
        ' Button4 is hidden.
        If FlagAnalysisType = 1 And ContaSelezioniColori = 0 Then
            Button4.Visible = False
            Button14.Enabled = False
        End If

        ' Focus returns to the picture box after each handler so that keyboard input reaches the
        ' image.
        ImmagineFormAutoCount.Focus()

    End Sub

    ''' <summary>
    ''' Loads stored white balance values from the setup folder. The common header is read, then
    ''' three Integer values in red, green, blue order, which is the same layout Button18 writes. If
    ''' the file is absent, nothing but the focus changes.
    ''' </summary>
    Private Sub Button17_Click_1(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        Dim NomeFileSetBilanciamentoBianco As String
        Dim FreeFileNumber As Integer

        If IngrandimentoOn Then Beep() : Exit Sub
        NomeFileSetBilanciamentoBianco = PathSetupMyProgram & "\" & NomeFileSetBianco
        If FileExists(NomeFileSetBilanciamentoBianco) Then
            FreeFileNumber = FreeFile()
            FileOpen(FreeFileNumber, NomeFileSetBilanciamentoBianco, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            ReadFileCommonHeader(FreeFileNumber)
            FileGet(FreeFileNumber, CorrezioneBiancoRed)
            FileGet(FreeFileNumber, CorrezioneBiancoGreen)
            FileGet(FreeFileNumber, CorrezioneBiancoBlue)
            FileClose(FreeFileNumber)
            ' Marks a correction as present and enables Button12, which clears the white balance,
            ' before recounting with the loaded values.
            FlagPresenzaDatiBilanciamentoBianco = True
            Button12.Enabled = True
            ColorAttivo = 1
            ConteggiaAreeTrovate(255)
        End If
        ImmagineFormAutoCount.Focus()
    End Sub

    ''' <summary>
    ''' Writes the current white balance values to the setup file: the common header followed by
    ''' red, green and blue as binary Integers. A red value of -1 means no correction is set, so
    ''' nothing is saved and the handler only beeps.
    ''' </summary>
    Private Sub Button18_Click_1(sender As System.Object, e As System.EventArgs) Handles Button18.Click
        Dim NomeFileSetBilanciamentoBianco As String
        Dim FreeFileNumber As Integer

        If IngrandimentoOn Then Beep() : Exit Sub
        If CorrezioneBiancoRed = -1 Then Beep() : Exit Sub
        NomeFileSetBilanciamentoBianco = PathSetupMyProgram & "\" & NomeFileSetBianco
        If CorrezioneBiancoRed <> -1 Then
            FreeFileNumber = FreeFile()
            FileOpen(FreeFileNumber, NomeFileSetBilanciamentoBianco, OpenMode.Binary, OpenAccess.Write)
            WriteFileCommonHeader(FreeFileNumber)
            FilePut(FreeFileNumber, CorrezioneBiancoRed)
            FilePut(FreeFileNumber, CorrezioneBiancoGreen)
            FilePut(FreeFileNumber, CorrezioneBiancoBlue)
            FileClose(FreeFileNumber)
        End If
        MsgFormMessage = "WHITE BALANCE SETTINGS HAVE BEEN SAVED"
        ButtonsFormMessage = 31
        ApriFormMessage(1)
        ImmagineFormAutoCount.Focus()
    End Sub

    ''' <summary>
    ''' Prepares a manual white balance taken from the white image. If that image file is missing,
    ''' the handler shows advice and stops. Otherwise it freezes the form, shows instructions, sets
    ''' the in-progress flags and loads the white image into the picture box. No correction is
    ''' computed here.
    ''' </summary>
    Private Sub Button3_Click_1(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim Token1, Token2, Token3, TokenBR As String

        If IngrandimentoOn Then Beep() : Exit Sub

        Token1 = ""
        Token2 = ""
        Token3 = ""
        TokenBR = vbNewLine & vbNewLine

        If Not FileExists(NomeFileImmagineBianca) Then
            Token1 = "WARNING: THE CORRESPONDING WHITE IMAGE DOESN'T EXIST"
            Token2 = "(YOU CAN TRY <Auto white> FUNCTION OR MOUSE LEFT BUTTON CLICK"
            Token3 = "+ ALT KEY ON THE LIGHTEST AREA OF THE IMAGE)"
            MsgFormMessage = Token1 & TokenBR & Token2 & TokenBR & Token3
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        CongelaFormAutocount()
        Me.Visible = True
        Me.Text = "ALT-CLICK ON THE LIGHTEST AREA   (ESC = CANCEL)"
        Token1 = "WHITE BALANCE"
        Token2 = "ALT + MOUSE LEFT BUTTON CLICK ON THE LIGHTEST AREA OF THE <WHITE> IMAGE"

        MsgFormMessage = Token1 & TokenBR & Token2
        ButtonsFormMessage = 1
        ApriFormMessage(1)
        FlagBilanciamentoBiancoDaImmagineInCorso = True
        ScomparsaControlli()
        NomeImmagineContatoreAutomatico = NomeFileImmagineBianca
        Dim ImmagineEseguibile As Bitmap
        ImmagineEseguibile = CaricaBitmapImmagineFormAutocount(NomeImmagineContatoreAutomatico)
        ' The stretch flag chooses whether the white image is shown at its own size or fitted to
        ' the picture box.
        If FlagStretchImage = False Then
            ImmagineFormAutoCount.SizeMode = PictureBoxSizeMode.Normal
        Else
            ImmagineFormAutoCount.SizeMode = PictureBoxSizeMode.StretchImage
        End If
        ImmagineFormAutoCount.Image = ImmagineEseguibile
        ' Set last, after the image has been placed, so the click flag is only raised once there
        ' is a white image to click on.
        FlagClickOnWhiteImage = True
        ImmagineFormAutoCount.Focus()
    End Sub

    ''' <summary>
    ''' Computes and applies an automatic white balance. It exits when a correction is already
    ''' flagged as present. A red value other than -1 means a correction exists without the flag;
    ''' analysis type 1 then only shows a warning, and type 0 does nothing.
    ''' </summary>
    Private Sub AutoBianco()
        Dim CorrezioneBiancoRedTemp, CorrezioneBiancoGreenTemp, CorrezioneBiancoBlueTemp As Integer

        If IngrandimentoOn Then Beep() : Exit Sub
        If FlagPresenzaDatiBilanciamentoBianco Then Exit Sub

        If CorrezioneBiancoRed <> -1 Then
            If FlagAnalysisType = 1 Then
                MsgFormMessage = "WARNING: FIRST YOU MUST DELETE THE ACTIVE WHITE BALANCE"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
                Application.DoEvents()
            Else
            End If
        Else

            ' Sets the three CorrezioneBianco values from the image, over its full width and
            ' height.
            TrovaCorrezioneBiancoMax(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)

            ' The values just found are held in temporaries and written back after LoadImageData
            ' and SetColorFlags. Whatever those calls leave in the three fields, SaveImageData
            ' then stores the values that were just found.
            CorrezioneBiancoRedTemp = CorrezioneBiancoRed
            CorrezioneBiancoGreenTemp = CorrezioneBiancoGreen
            CorrezioneBiancoBlueTemp = CorrezioneBiancoBlue

            FlagPresenzaDatiBilanciamentoBianco = True

            If FileExists(NomeFileImageData) Then
                LoadImageData(1)
                SetColorFlags()

                CorrezioneBiancoRed = CorrezioneBiancoRedTemp
                CorrezioneBiancoGreen = CorrezioneBiancoGreenTemp
                CorrezioneBiancoBlue = CorrezioneBiancoBlueTemp

                SaveImageData(1)
                UpdateImageDataWinimage(1)
            Else
                CorrezioneBiancoRed = CorrezioneBiancoRedTemp
                CorrezioneBiancoGreen = CorrezioneBiancoGreenTemp
                CorrezioneBiancoBlue = CorrezioneBiancoBlueTemp
            End If

            ColorAttivo = 1

            ' For a test image the correction is applied directly, and the labels, buttons and
            ' confirmation message below are skipped.
            If FlagTestImageFile = True Then
                EseguiBilanciamentoBianco(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount, CorrezioneBiancoRed, CorrezioneBiancoGreen, CorrezioneBiancoBlue)

            Else

                Select Case FlagAnalysisType
                    Case 0
                        EseguiBilanciamentoBianco(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount, CorrezioneBiancoRed, CorrezioneBiancoGreen, CorrezioneBiancoBlue)

                    ' Type 1 restores the original pixel matrices kept in memory and recounts,
                    ' instead of calling EseguiBilanciamentoBianco.
                    Case 1
                        RecuperaDallaMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)

                        ConteggiaAreeTrovate(255)
                End Select
                FlagPresenzaDatiBilanciamentoBianco = True

                AggiornaLabelFrameBianco()
                ' Button9, the AOI delete button, is disabled and Button12 is enabled, so the
                ' correction can now be cleared.
                Button9.Enabled = False
                Button12.Enabled = True
                MsgFormMessage = "AUTOMATIC WHITE BALANCE ON"
                ButtonsFormMessage = 159
                ApriFormMessage(1)
                Application.DoEvents()

                ImmagineFormAutoCount.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shares its code with any other caller of AutoBianco.
    ''' </summary>
    Private Sub Button13_Click_1(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        AutoBianco()
    End Sub

    ''' <summary>
    ''' Clears the white balance after a yes/no question. The wording also mentions colour data
    ''' unless the type is 1 with no selected colours. A YES answer forces analysis type 1, restores
    ''' the unbalanced pixels, reloads the data, resets the corrections and saves.
    ''' </summary>
    Private Sub Button12_Click_1(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        Dim ColorDataPresence As Byte
        Dim i, j As Integer
        If IngrandimentoOn Then Beep() : Exit Sub

        If FlagPresenzaDatiBilanciamentoBianco = True Then
            Select Case FlagAnalysisType
                Case 0
                    MsgFormMessage = "DO YOU WANT TO DELETE WHITE BALANCE AND COLOR DATA?"
                Case 1
                    If ContaSelezioniColori = 0 Then
                        MsgFormMessage = "DO YOU WANT TO DELETE WHITE BALANCE?"
                    Else
                        MsgFormMessage = "DO YOU WANT TO DELETE WHITE BALANCE AND COLOR DATA?"
                    End If
            End Select
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage = 1 Then
                ' ******************* YES
                FlagAnalysisType = 1

                SetLabelsAlCambioTipoAnalisi()

                ' The first matrix index runs over the width and the second over the height. Every
                ' pixel is copied back from the in-memory originals.
                For i = 0 To LarghezzaImmagineFormAutoCount - 1
                    For j = 0 To AltezzaImmagineFormAutoCount - 1
                        MatriceOriginaleRed(i, j) = MemoriaMatriceOriginaleRed(i, j)
                        MatriceOriginaleGreen(i, j) = MemoriaMatriceOriginaleGreen(i, j)
                        MatriceOriginaleBlue(i, j) = MemoriaMatriceOriginaleBlue(i, j)
                    Next
                Next
                OttieniNomiFileContatoreAutomaticoAutocount()
                Application.DoEvents()
                Cursor.Current = Cursors.WaitCursor

                LoadImageData(0)
                SetAOIFlags()

                FlagPresenzaDatiBilanciamentoBianco = False
                ' -1 is the "no correction" value that Button18 and AutoBianco test for.
                CorrezioneBiancoRed = -1
                CorrezioneBiancoGreen = -1
                CorrezioneBiancoBlue = -1
                RedBiancoManuale = -1
                GreenBiancoManuale = -1
                BlueBiancoManuale = -1

                ' The reset values are saved and both data files updated before the bitmap is
                ' reread. SalvaInMemoriaMatriciOriginali follows ReadBMPFormAutoCount, so the
                ' in-memory copies hold the freshly read pixels.
                RidimensionaSogliaColore()
                SaveImageData(1)
                UpdateImageDataWinimage(1)
                ReadBMPFormAutoCount()
                SalvaInMemoriaMatriciOriginali(LarghezzaImmagineFormAutoCount, AltezzaImmagineFormAutoCount)

                SogliaOff()
                Cursor.Current = Cursors.Default
                Button9.Enabled = False
                Button12.Enabled = False
                Button4.Visible = False
                Button14.Enabled = False

                MsgFormMessage = "WHITE BALANCE OFF"
                ButtonsFormMessage = 159
                ApriFormMessage(1)
            Else
                ' ******************* NO
            End If
        End If

        ImmagineFormAutoCount.Focus()

    End Sub

    ''' <summary>
    ''' Deletes one area of interest by number, or all of them when the answer is 0. An empty or
    ''' over-long answer jumps to e, which only shows the form and restores focus.
    ''' </summary>
    Private Sub Button9_Click_1(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        Dim ContatoreAOICancellati As Short
        Dim ContatoreCAOI, PuntoContatoreAOI As Short
        Dim MyResponse As String

        If IngrandimentoOn Then Beep() : Exit Sub
        If ContaAOI = 0 Then Beep() : Exit Sub

        ' With a single AOI the prompt does not offer 0, but 0 is still accepted and deletes all.
        If ContaAOI = 1 Then
            MIBLabel = "Enter no. of A.O.I. to delete"
        Else
            MIBLabel = "Enter no. of A.O.I. to delete (0 = delete all)"
        End If
        MIBDefValue = Trim(Str(ContaAOI))
        Dim X As MyInputBox = New MyInputBox
        X.ShowDialog()
        MyResponse = MIBOutputValue
        If MyResponse = "" Then GoTo e
        If Len(Trim(MyResponse)) > 3 Then
            Beep() : GoTo e
        End If

        ContatoreAOICancellati = CShort(MyVal(MyResponse))
        ' Deleting all, or deleting the only AOI, empties the AOI tables through
        ' SvuotaRidimensionaAOI. The picture is hidden until the Start block shows it again.
        If ContatoreAOICancellati = 0 Then
            ImmagineFormAutoCount.Visible = False
            Button9.Enabled = False

            SvuotaRidimensionaAOI()

            GoTo Start
        End If

        If ContatoreAOICancellati < 1 Or ContatoreAOICancellati > ContaAOI Then Beep() : GoTo e
        ImmagineFormAutoCount.Visible = False

        If ContaAOI = 1 Then
            Button9.Enabled = False
            SvuotaRidimensionaAOI()

            GoTo Start
        End If

        If ContaAOI > 1 Then
            ''''''''''''''''''''''''''''''''''''''''''''''''''
            If NumeroAOIAzzeranti = 1 And PosizioneAOIAzzerante(1) = ContatoreAOICancellati Then
                PosizioneAOIAzzerante(1) = 0
                NumeroAOIAzzeranti = 0
            End If
            If NumeroAOIAzzeranti > 1 Then
                For PuntoContatoreAOI = 1 To NumeroAOIAzzeranti
                    If PosizioneAOIAzzerante(PuntoContatoreAOI) = ContatoreAOICancellati Then
                        PosizioneAOIAzzerante(PuntoContatoreAOI) = -99
                    End If
                Next PuntoContatoreAOI
                For PuntoContatoreAOI = 1 To NumeroAOIAzzeranti
                    If PosizioneAOIAzzerante(PuntoContatoreAOI) = -99 Then
                        PosizioneAOIAzzerante(PuntoContatoreAOI) = PosizioneAOIAzzerante(NumeroAOIAzzeranti)
                        NumeroAOIAzzeranti = NumeroAOIAzzeranti - 1
                    End If
                Next PuntoContatoreAOI
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''
            For ContatoreCAOI = ContatoreAOICancellati To ContaAOI - 1
                ' Shifts every later AOI down one slot, copying its point count and points. With 4
                ' AOIs and number 2 deleted, 3 moves to 2 and 4 moves to 3, slot 4 gets 0 points,
                ' and the count becomes 3.
                For PuntoContatoreAOI = 1 To NumeroPuntiAOI(ContatoreCAOI + 1)
                    MemoXAOI(ContatoreCAOI, PuntoContatoreAOI) = MemoXAOI(ContatoreCAOI + 1, PuntoContatoreAOI)
                    MemoYAOI(ContatoreCAOI, PuntoContatoreAOI) = MemoYAOI(ContatoreCAOI + 1, PuntoContatoreAOI)
                Next PuntoContatoreAOI
                NumeroPuntiAOI(ContatoreCAOI) = NumeroPuntiAOI(ContatoreCAOI + 1)
            Next ContatoreCAOI
            NumeroPuntiAOI(ContaAOI) = 0
            ContaAOI = ContaAOI - 1
            ' Stored positions above the deleted number are lowered by one so they still point at
            ' the same AOI, for example 4 becomes 3.
            For PuntoContatoreAOI = 1 To NumeroAOIAzzeranti
                If PosizioneAOIAzzerante(PuntoContatoreAOI) > ContatoreAOICancellati Then
                    PosizioneAOIAzzerante(PuntoContatoreAOI) = PosizioneAOIAzzerante(PuntoContatoreAOI) - 1
                End If
            Next PuntoContatoreAOI
        End If

' Rebuilds the stored data after any AOI change: the Winimage data is updated, the main data is
' saved with the jump flag raised, the Winimage data is reloaded and saved again, and then the
' image is recounted and the threshold state is reapplied.
Start:
        UpdateImageDataWinimage(3)
        FlagJumpLetturaParteInizialeFile = True   ' deve essere == True prima della SaveImageData
        SaveImageData(0)
        FlagJumpLetturaParteInizialeFile = False   ' deve essere == False dopo la SaveImageData
        LoadImageDataWinimage(3)
        SaveImageData(1)
        ' ColorAttivo is 0 here, while the colour and white balance handlers set it to 1 before
        ' recounting.
        ColorAttivo = 0
        ConteggiaAreeTrovate(0)
        If FlagSogliaAttiva = True Then SogliaOn() Else SogliaOff()
        SetAOIFlags()
        ImmagineFormAutoCount.Visible = True
        Application.DoEvents()

e:
        Me.Visible = True
        Application.DoEvents()

        ImmagineFormAutoCount.Focus()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        If IngrandimentoOn Then Beep() : Exit Sub

        ' The scroll bars and Command9 are shown only when the image is at 100 percent; at 50
        ' percent a click leaves them hidden. When they are visible, a click always hides them.
        If HScroll1.Visible = False Then
            If PercentageResize <> 100 Then
                VScroll1.Visible = False
                HScroll1.Visible = False
                Command9.Visible = False
            Else
                HScroll1.Visible = True
                VScroll1.Visible = True
                Command9.Visible = True
            End If
        Else
            HScroll1.Visible = False
            VScroll1.Visible = False
            Command9.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Scrolls to the top. The picture box's Top is set to minus the scroll value, which shifts the
    ''' image up by the scrolled amount.
    ''' </summary>
    Private Sub _Command1_0_Click(sender As System.Object, e As System.EventArgs) Handles ComandoFrecciaSu.Click

        If IngrandimentoOn Then Beep() : Exit Sub

        Cursor.Current = Cursors.WaitCursor
        VScroll1.Value = ValoreMinimoVScroll
        ImmagineFormAutoCount.Top = VScroll1.Value * (-1)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Alternates between the middle and the bottom of the scroll range. With a maximum of 300, the
    ''' first click goes to 150 from any other position, the next to 300, then back to 150. CInt
    ''' rounds halves to even, so a maximum of 301 gives 150.
    ''' </summary>
    Private Sub _Command1_1_Click(sender As System.Object, e As System.EventArgs) Handles ComandoFrecciaGiù.Click
        Dim MemoVScroll1ValueCommand17 As Integer

        If IngrandimentoOn Then Beep() : Exit Sub

        Cursor.Current = Cursors.WaitCursor

        MemoVScroll1ValueCommand17 = VScroll1.Value
        If MemoVScroll1ValueCommand17 = CInt(ValoreMassimoVScroll / 2) Then
            VScroll1.Value = ValoreMassimoVScroll
        Else
            VScroll1.Value = CInt(ValoreMassimoVScroll / 2)
        End If
        ImmagineFormAutoCount.Top = VScroll1.Value * (-1)
        Application.DoEvents()

        ImmagineFormAutoCount.Focus()
    End Sub

    Private Sub Command6_Click_1(sender As System.Object, e As System.EventArgs) Handles Command6.Click
        Dim X As DRABEMEXHlp

        ' Win32 SetWindowPos with -2 (not topmost) and flags 3 (no move, no size) drops the form's
        ' topmost state without moving it, so the modal dialog can appear above it.
        SetWindowPos(Me.Handle.ToInt32, -2, 0, 0, 0, 0, 3)
        X = New DRABEMEXHlp
        X.ShowDialog()
        ImmagineFormAutoCount.Focus()
    End Sub


End Class
