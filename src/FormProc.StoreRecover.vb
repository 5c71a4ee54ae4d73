Option Compare Text

Imports System.IO
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Drawing2D

Partial Friend Class FormProc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Packs the image files of each checked list item into one archive file per item, written to
    ''' PathImmaginiAcquisite as the item name plus ExtFilesArchivi. Each archive holds an Integer
    ''' entry count, then for each entry the name length, the name, the content length, the content
    ''' and seven Integer timestamp parts. Recupera reads the same layout back. After storing, the
    ''' method checks the source files and can delete them.
    ''' </summary>
    Private Sub Archivia()

        ' Any runtime error jumps to Errore. There, the Protect value tells which phase failed,
        ' and every path through the handler ends the application with End.
        On Error GoTo Errore

        Dim ImmaginiPath As String
        Dim NomeFileArchivio As String
        Dim FileArchivio As String
        Dim TempFile As String
        Dim TitoloLoc As String = ""
        Dim TitoloLoc2 As String = ""
        Dim TitoloFileImmaginiDRABEMEX As String = ""
        Dim NumeroFileSelezionato As Integer
        Dim Indice As Integer
        Dim NomeFileArc As String
        ' Marks the phase in progress for the error handler: 1 while copying to the temp folder, 2
        ' while deleting input files, 3 during the lock test, and 0 otherwise.
        Dim Protect As Byte = 0
        Dim NumeroMaxFile As Integer = 10000
        ' Both lists are filled from index 1, so at most NumeroMaxFile names fit.
        Dim ListaFileSelezionati(NumeroMaxFile) As String
        Dim ListaFileArchivio(NumeroMaxFile) As String
        Dim ContaFileOriginali As Integer
        Dim ContaFile As Integer
        Dim NumeroTotaleFileSelezionati As Integer
        Dim NumeroTotaleFileSelezionatiEsistenti As Integer
        Dim NumeroFileArchivio As Integer
        Dim NomeAttributo As String
        Dim ValoreAttributo As String
        Dim HandleFileArchivio As Integer
        Dim HandleFileNelloStorage As Integer
        Dim ByteRead As Integer
        Dim YearCreation As Integer
        Dim MonthCreation As Integer
        Dim DayCreation As Integer
        Dim HourCreation As Integer
        Dim MinCreation As Integer
        Dim SecCreation As Integer
        Dim MsCreation As Integer
        Dim LunNomeFile As Integer
        Dim LunContenutoFile As Integer
        Dim ContenutoFile As String
        Dim ProcessType As String
        Dim SizeInfo As String
        Dim WidthInfo As String
        Dim HeightInfo As String
        Dim LunTitolo As Integer
        Dim LunSizeInfo As Integer
        Dim LunSizeWidth As Integer
        Dim LunSizeHeight As Integer
        Dim TitoloCorto As String
        Dim PosizioneChar As Integer
        Dim ContaFileSelezionatiEsistenti As Integer

        ' Source images come from PathFilesImmagini, and archives go to PathImmaginiAcquisite.
        ImmaginiPath = PathFilesImmagini
        NomeFileArchivio = PathImmaginiAcquisite

        '       SELEZIONA TUTTI I FILE CHECKED
        NumeroFileSelezionato = 0

        ' ListView items are 0-based, so Indice - 1 is used. The form-level NomeFileSelezionato
        ' array is filled from index 1, in list order.
        For Indice = 1 To ListView1.Items.Count
            If ListView1.Items(Indice - 1).Checked = True Then
                NumeroFileSelezionato = NumeroFileSelezionato + 1
                TitoloLoc = (ListView1.Items(Indice - 1).Text)
                NomeFileSelezionato(NumeroFileSelezionato) = TitoloLoc
            End If
        Next Indice

        ' ContaFileSelezionati is form-level, and Recupera refills it the same way, so it holds
        ' the count from the latest call only.
        ContaFileSelezionati = NumeroFileSelezionato

        ' With nothing checked, a warning is shown and nothing is touched.
        If ContaFileSelezionati = 0 Then
            Beep()
            MsgFormMessage = "WARNING: NO ITEM HAS BEEN SELECTED"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        'Verifica l'EVENTUALE ESISTENZA DI FILE CON STESSO NOME IN ARCHIVIO
        NumeroTotaleFileSelezionatiEsistenti = 0

        ' Counts the archives that already exist so that one question covers all of them instead
        ' of one prompt per file.
        For Indice = 1 To ContaFileSelezionati
            FileArchivio = NomeFileArchivio & "\" & NomeFileSelezionato(Indice) & ExtFilesArchivi
            If File.Exists(FileArchivio) Then
                NumeroTotaleFileSelezionatiEsistenti = NumeroTotaleFileSelezionatiEsistenti + 1
            End If
        Next Indice

        If NumeroTotaleFileSelezionatiEsistenti > 0 Then
            TitoloLoc = "DO YOU WANT TO OVERWRITE THE PRE-EXISTING <" & ExtFilesArchivi & "> FILE" & UCase(Plural(NumeroTotaleFileSelezionatiEsistenti)) & "?"
            MsgFormMessage = TitoloLoc
            ButtonsFormMessage = 139
            ApriFormMessage(1)
            ' A response of 2 cancels before any file is read or written. Any other response
            ' continues.
            If ResponseFormMessage = 2 Then Exit Sub
        End If

        '       *************************************
        TipoFormAttendere = 3
        ' The wait form is shown and DoEvents is called so that the label repaints before the long
        ' loop blocks the UI thread.
        FormAttendereNew.Show()
        FormAttendereNew.Label1.Text = "WAIT. PROCESSING IN PROGRESS  " & PuntinoChar & " " & PuntinoChar & " " & PuntinoChar
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        '       *************************************
        'COSTRUISCE LA LISTA DI FILE (ConLunghezzaNomeFile, NomeFile, LunghezzaFile) DA ARCHIVIARE 
        ContaFileOriginali = 0
        ' Collects the full path of every image whose first 11 characters equal a selected name.
        ' Option Compare Text makes this case-insensitive, so item "ABCDEFGHIJK" matches
        ' "abcdefghijk-x.png". These paths are what the final prompt offers to delete.
        For Indice = 1 To ContaFileSelezionati
            For Ind = 1 To NumeroTotaleFile
                If MyLeft(NomeFile(Ind), 11) = NomeFileSelezionato(Indice) Then
                    ContaFileOriginali = ContaFileOriginali + 1
                    ListaFileSelezionati(ContaFileOriginali) = PathFilesImmagini & "\" & NomeFile(Ind)
                End If
            Next
        Next Indice

        For Indice = 1 To ContaFileSelezionati
            ' The value is rounded to an Integer for display. With 3 selected items it shows 33,
            ' 67, then 100.
            PercentualeProgressioneGlobale = CInt((100 * Indice) / ContaFileSelezionati)
            '       *************************************
            FormAttendereNew.Label1.Text = "WAIT. PROCESSING IN PROGRESS  " & PuntinoChar & " " & PuntinoChar & " " & PuntinoChar & "    (" & Trim(Str(PercentualeProgressioneGlobale)) & "%)"
            Application.DoEvents()
            '       *************************************

            NomeFileArc = NomeFileSelezionato(Indice) & ExtFilesArchivi

            ' CANCELLA EVENTUALE PRE-ESISTENTE
            If File.Exists(NomeFileArc) Then
                OnlyKill(1, NomeFileArc)
            End If

            ' > CREA IL FILE ARCHIVIO CON LA STRUTTURA DESCRITTA
            NumeroFileArchivio = 0

            ' > LEGGE NOMI FILE SELEZIONATI E INCLUDE IN ARCHIVIO DATI E ; PASSO 2
            For Indice1 = 1 To NumeroTotaleFile

                If MyLeft(NomeFile(Indice1), 11) = NomeFileSelezionato(Indice) Then

                    ' This list restarts at 1 for each selected item, so it only holds the bare
                    ' file names of the archive being built.
                    NumeroFileArchivio = NumeroFileArchivio + 1
                    ListaFileArchivio(NumeroFileArchivio) = NomeFile(Indice1)

                End If

            Next Indice1

            ' Protect = 1 covers the copies. File.Copy is called without overwrite, so an existing
            ' temp file with the same name raises an error. The handler then closes all files with
            ' Reset and ends the program.
            Protect = 1
            For Indice2 = 1 To NumeroFileArchivio
                FileArchivio = ImmaginiPath & "\" & ListaFileArchivio(Indice2)
                ' TempFolder is concatenated without a separator, so it has to end with one.
                TempFile = TempFolder & ListaFileArchivio(Indice2)
                File.Copy(FileArchivio, TempFile)
            Next Indice2

            Protect = 0

            HandleFileArchivio = FreeFile()
            ' The Integer entry count is written first. Recupera reads it first and uses it as its
            ' loop bound.
            FileOpen(HandleFileArchivio, NomeFileArchivio & "\" & NomeFileArc, OpenMode.Binary, OpenAccess.Write)

            'Memorizza il numero dei files dell'archivio
            FilePut(HandleFileArchivio, NumeroFileArchivio)

            'Memorizza la chiave dell’archivio nel file <Nome.arc>   -From Picture- -To Archive-
            ' (per ogni file archiviato ...)

            For Indice3 = 1 To NumeroFileArchivio

                ' Entries are read from the temp copy, not the original, and the copy is deleted
                ' once its bytes are in memory.
                FileArchivio = TempFolder & ListaFileArchivio(Indice3)
                ' Estrae gli attributi del file da archiviare
                Call MyGetFileDateTime(FileArchivio, YearCreation, MonthCreation, DayCreation, HourCreation, MinCreation, SecCreation, MsCreation)

                'Estrae il FILE IMMAGINE DRABEMEX
                HandleFileNelloStorage = FreeFile()
                ' LOF gives the file length in bytes, and CInt limits it to the Integer range.
                ' Space(ByteRead) makes a string of that length, and FileGet fills exactly that
                ' many characters of it.
                FileOpen(HandleFileNelloStorage, FileArchivio, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                ByteRead = CInt(LOF(HandleFileNelloStorage))
                ContenutoFile = Space(ByteRead)
                FileGet(HandleFileNelloStorage, ContenutoFile)
                FileClose(HandleFileNelloStorage)

                OnlyKill(1, FileArchivio)

                ' The name length is stored before the name so that the reader can size a buffer
                ' with Space before calling FileGet.
                LunNomeFile = Len(ListaFileArchivio(Indice3))
                'Memorizza NomeFileImmagini.DRABEMEX Lun+NomeFile
                FilePut(HandleFileArchivio, LunNomeFile)
                ' The order of these writes must match the order of the FileGet calls in Recupera
                ' exactly, or every later field in the archive is read at the wrong offset.
                FilePut(HandleFileArchivio, ListaFileArchivio(Indice3))

                'Memorizza il Contenuto File in arc        Lun+ContenutoFile
                FilePut(HandleFileArchivio, ByteRead)
                FilePut(HandleFileArchivio, ContenutoFile)

                'Memorizza gli attributi temporali del file creato in archivio
                FilePut(HandleFileArchivio, YearCreation)
                ' The seven timestamp parts from MyGetFileDateTime are stored as Integers, year
                ' first. Recupera hands them in the same order to MySetFileDateTime.
                FilePut(HandleFileArchivio, MonthCreation)
                FilePut(HandleFileArchivio, DayCreation)
                FilePut(HandleFileArchivio, HourCreation)
                FilePut(HandleFileArchivio, MinCreation)
                FilePut(HandleFileArchivio, SecCreation)
                FilePut(HandleFileArchivio, MsCreation)

            Next Indice3

            ' Each selected item gets its own archive handle, closed here before the next item
            ' starts.
            FileClose(HandleFileArchivio)

        Next Indice

        '       *************************************
        FormAttendereNew.Close()
        ' The wait form is closed before the confirmation message so that the message is not
        ' hidden behind it.
        Cursor.Current = Cursors.Default
        Application.DoEvents()
        '       *************************************

        TitoloLoc = "OK: IMAGES AND METADATA HAVE BEEN STORED IN <CAPTURED IMAGES> FOLDER"
        MsgFormMessage = TitoloLoc
        ButtonsFormMessage = 129
        ApriFormMessage(1)

        '   TEST APERTURA FILE ARCHIVIO
        Protect = 3
        ' Opens each listed source image, then locks and unlocks it. A file that cannot be opened
        ' or locked raises an error while Protect = 3, and that handler reports the data as stored
        ' but the inputs as not deleted.
        For Indice3 = 1 To NumeroFileArchivio
            FileArchivio = ImmaginiPath & "\" & ListaFileArchivio(Indice3)
            HandleFileNelloStorage = FreeFile()
            FileOpen(HandleFileNelloStorage, FileArchivio, OpenMode.Binary)
            Lock(HandleFileNelloStorage)
            Unlock(HandleFileNelloStorage)
            FileClose(HandleFileNelloStorage)
        Next Indice3
        Protect = 0

        'FINE CHECK
        TitoloLoc = "DO YOU WANT TO DELETE INPUT FILES?"
        MsgFormMessage = TitoloLoc
        ButtonsFormMessage = 139
        ApriFormMessage(1)
        If ResponseFormMessage = 1 Then
            ' Protect is set around each Kill, so a failed delete leads to the message saying that
            ' the data were stored and the remaining inputs must be deleted by hand.
            For Indice = 1 To ContaFileOriginali
                Protect = 2
                Kill(ListaFileSelezionati(Indice))
                Protect = 0
            Next
        End If

        'Fine Archivia
        Exit Sub

' Every branch for a known phase ends the process. Only errors outside those phases reach the
' generic message at the bottom.
Errore:

        If Protect = 1 Then

            ' Reset closes every file opened with FileOpen, including an archive handle left open
            ' partway through writing.
            Reset()
            TitoloLoc = "INFO: <" & ProgramGlobalString & "> MUST UNLOCK A PROCESS"
            TitoloLoc2 = "YOU NEED TO REPEATE TASK AFTER PROGRAM RESTART"
            MsgFormMessage = TitoloLoc & vbLf & vbLf & TitoloLoc2
            ButtonsFormMessage = 129
            ApriFormMessage(1)
            ' The form is hidden and pending events are processed before End terminates the
            ' application.
            Me.Visible = False

            Application.DoEvents()
            End

        ElseIf Protect = 2 Then

            Reset()
            TitoloLoc = "WARNING: <" & ProgramGlobalString & "> CANNOT DELETE ALL INPUT FILES"
            TitoloLoc2 = "DATA HAVE BEEN STORED, BUT YOU MUST DELETE MANUALLY INPUT FILES"
            TitoloCorto = "END OF PROGRAM EXECUTION"
            MsgFormMessage = TitoloLoc & vbLf & vbLf & TitoloLoc2 & vbLf & vbLf & TitoloCorto
            ButtonsFormMessage = 129
            ApriFormMessage(1)
            Me.Visible = False

            Application.DoEvents()
            End

        ElseIf Protect = 3 Then

            ' Reset is not called in this phase, because the lock test closes each handle itself
            ' unless the open fails.
            TitoloLoc = "INFO: DATA HAVE BEEN STORED"
            TitoloLoc2 = "YOU MUST DELETE MANUALLY INPUT FILES"
            TitoloCorto = "END OF PROGRAM EXECUTION"
            MsgFormMessage = TitoloLoc & vbLf & vbLf & TitoloLoc2 & vbLf & vbLf & TitoloCorto
            ButtonsFormMessage = 129
            ApriFormMessage(1)
            Me.Visible = False

            Application.DoEvents()
            End

        End If

        ' For errors in unprotected phases, the handler shows the runtime error text and number,
        ' tagged "(Store)", then stops the program.
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " - N°" & Str(Err.Number) & " (Store)"
        rit = DisplayMessaggio(TestoMessaggio, 0)

        End

    End Sub

    ''' <summary>
    ''' Reverses Archivia. For each checked item it opens the matching archive and reads every
    ''' entry, then writes the content back into PathFilesImmagini with the stored timestamps.
    ''' Entries are restored only when the magnification at the end of their name matches the active
    ''' calibration. Skipped entries set flags that change the final message.
    ''' </summary>
    Private Sub Recupera()

        On Error GoTo Errore

        Dim NomeFileArchivio As String
        Dim ImmaginiPath As String
        Dim FileArchivio As String
        Dim TitoloLoc As String = ""
        Dim NumeroFile As Integer
        Dim NumeroFileSelezionato As Integer
        Dim Indice As Integer
        Dim NomeFile As String
        Dim NomeAttributo As String
        Dim ValoreAttributo As String
        Dim Protect As Byte = 0
        ' Set when an entry is skipped because of its name or because the user declined to
        ' overwrite it.
        Dim ImmagineJustFound As Boolean = False
        ' Set when an entry's magnification suffix differs from the active one.
        Dim CalibrationJustFound As Boolean = False
        Dim NumeroMaxFile As Integer = 1000
        ' Holds the entry names of the archive currently being read, indexed from 1.
        Dim ListaFileArchivio(NumeroMaxFile) As String
        Dim ContaFileOriginali As Integer
        Dim ByteRead As Integer
        Dim ContaFile As Integer
        Dim YearCreation As Integer
        Dim MonthCreation As Integer
        Dim DayCreation As Integer
        Dim HourCreation As Integer
        Dim MinCreation As Integer
        Dim SecCreation As Integer
        Dim MsCreation As Integer
        Dim LunNomeFile As Integer
        Dim LunContenutoFile As Integer
        Dim ContenutoFile As String
        Dim ProcessType As String
        Dim SizeInfo As String
        Dim WidthInfo As String
        Dim HeightInfo As String
        Dim HandleFileArchivio As Integer
        Dim HandleFileImmagineDRABEMEX As Integer
        Dim HandleFileCalibrationDRABEMEX As Integer
        Dim LunTitolo As Integer
        Dim LunSizeInfo As Integer
        Dim LunSizeWidth As Integer
        Dim LunSizeHeight As Integer
        Dim TitoloCorto As String
        Dim PosizioneChar As Integer
        Dim NomeFileSelezionatoOriginal As Byte
        Dim NumeroTotaleFileSelezionati As Integer
        Dim NumeroTotaleFileSelezionatiEsistenti As Integer
        Dim ControlloIngrandimentoNomeFile As String
        Dim Message As String = ""
        Dim EsitoData As Boolean
        Dim NumeroFileArchivio As Integer
        Dim NomeFileArchivio1 As String
        Dim NomeFileArchivio2 As String

        ' Archives are read from PathImmaginiAcquisite, and restored images go to
        ' PathFilesImmagini, which is the reverse of Archivia.
        NomeFileArchivio = PathImmaginiAcquisite
        ImmaginiPath = PathFilesImmagini

        '       SELEZIONA TUTTI I FILE CHECKED
        NumeroFileSelezionato = 0

        For Indice = 1 To ListView1.Items.Count
            If ListView1.Items(Indice - 1).Checked = True Then
                NumeroFileSelezionato = NumeroFileSelezionato + 1
                TitoloLoc = (ListView1.Items(Indice - 1).Text)
                NomeFileSelezionato(NumeroFileSelezionato) = TitoloLoc
            End If
        Next Indice

        ContaFileSelezionati = NumeroFileSelezionato

        If ContaFileSelezionati = 0 Then
            Beep()
            MsgFormMessage = "WARNING: NO ITEM HAS BEEN SELECTED"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        '       *************************************
        TipoFormAttendere = 3
        FormAttendereNew.Show()
        FormAttendereNew.Label1.Text = "WAIT. PROCESSING IN PROGRESS  " & PuntinoChar & " " & PuntinoChar & " " & PuntinoChar
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        '       *************************************
        For Indice = 1 To ContaFileSelezionati
            PercentualeProgressioneGlobale = CInt((100 * Indice) / ContaFileSelezionati)
            '       *************************************
            FormAttendereNew.Label1.Text = "WAIT. PROCESSING IN PROGRESS  " & PuntinoChar & " " & PuntinoChar & " " & PuntinoChar & "    (" & Trim(Str(PercentualeProgressioneGlobale)) & "%)"
            Application.DoEvents()
            '       *************************************
            NomeFileArchivio1 = NomeFileArchivio & "\" & NomeFileSelezionato(Indice) & ExtFilesArchivi

            'Apre il file archivio
            HandleFileArchivio = FreeFile()
            ' A missing archive raises an error while Protect is 0, so it ends in the generic
            ' "(Recover)" message.
            FileOpen(HandleFileArchivio, NomeFileArchivio1, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            'Legge e ritorna in NumeroFileArchivio, in input, quello contenuto nel file <Nome.arc>   -From Archive- -To Picture-
            FileGet(HandleFileArchivio, NumeroFileArchivio)

            'Legge e ritorna la chiave dell’archivio nel file <Nome.arc>   -From Archive- -To Picture-
            ' (per ogni file archiviato ...)
            For Indice1 = 1 To NumeroFileArchivio

                'Legge e ritorna NomeFileImmagini.DRABEMEX Lun+NomeFile
                FileGet(HandleFileArchivio, LunNomeFile)
                ' Space gives the string the stored length, so FileGet reads exactly the name and
                ' leaves the position at the content length.
                NomeFile = Space(LunNomeFile)
                FileGet(HandleFileArchivio, NomeFile)
                ListaFileArchivio(Indice1) = NomeFile

                'Legge e ritorna ContenutoFileImmagini.DRABEMEX Lun+ContenutoFile 
                FileGet(HandleFileArchivio, ByteRead)
                'In ByteRaed ORA SI TROVA LA LUNGHEZZA DEL FILE IMMAGINE
                ContenutoFile = Space(ByteRead)
                ' The content is read before any decision to skip, so even skipped entries advance
                ' the file position to the start of the next entry.
                FileGet(HandleFileArchivio, ContenutoFile)

                'Legge e ritorna gli attributi temporali del file
                FileGet(HandleFileArchivio, YearCreation)
                ' These reads must mirror the write order in Archivia, one Integer per timestamp
                ' part.
                FileGet(HandleFileArchivio, MonthCreation)
                FileGet(HandleFileArchivio, DayCreation)
                FileGet(HandleFileArchivio, HourCreation)
                FileGet(HandleFileArchivio, MinCreation)
                FileGet(HandleFileArchivio, SecCreation)
                FileGet(HandleFileArchivio, MsCreation)

                ' ---------------------------------------------------
                ' A ogni singolo file da ricomporre ...
                ' ---------------------------------------------------

                If Not NomeFileSemplice(ListaFileArchivio(Indice1)) Then
                    ' A name that is empty, ".", "..", or contains an invalid file-name character
                    ' such as a path separator is not written, and the entry counts as
                    ' unrecovered.
                    ImmagineJustFound = True
                    Continue For
                End If

                ' The destination is the stored name placed directly under the images folder.
                NomeFileArchivio2 = ImmaginiPath & "\" & ListaFileArchivio(Indice1)
                ' ATTENZIONE: CONSENTI DI RESTORARE SOLO E SOLTANTO
                ' CONTENUTO ARCHIVIATO CORRISPONDENTE A MAGNIFICATION
                ControlloIngrandimentoNomeFile = IngrandimentoNelNomeFile(NomeFileArchivio2)
                ' The suffix after the last "-" (minus its extension) must equal the active
                ' magnification. For example, "AB-CD-20X.png" is restored only when
                ' Magnification(FlagCalibrazioneAttiva) gives "20X".
                If ControlloIngrandimentoNomeFile = UCase(Magnification(FlagCalibrazioneAttiva)) Then

                    'Se esiste, cancella file immagine nella struttura dello storage
                    If File.Exists(NomeFileArchivio2) Then
                        ' Each existing destination file gets its own overwrite question.
                        TitoloLoc = "WARNING:  <" & ListaFileArchivio(Indice1) & "> FILE ALREADY EXISTS."
                        TitoloCorto = "DO YOU WANT TO OVERWRITE IT?"
                        MsgFormMessage = TitoloLoc & vbLf & vbLf & TitoloCorto
                        ButtonsFormMessage = 141
                        ApriFormMessage(1)
                        ' A response of 2 skips this entry. A response of 3 closes the archive and
                        ' the wait form and abandons the rest, while files already restored stay
                        ' in place. Any other response deletes the old file and restores.
                        If ResponseFormMessage = 2 Then
                            ImmagineJustFound = True
                            Continue For
                        ElseIf ResponseFormMessage = 3 Then
                            FileClose(HandleFileArchivio)

                            '       *************************************
                            FormAttendereNew.Close()
                            Cursor.Current = Cursors.Default
                            Application.DoEvents()
                            '       *************************************

                            Exit Sub
                        Else
                            OnlyKill(1, NomeFileArchivio2)
                        End If
                    End If

                    ' Protect = 1 covers the write. If it fails, the handler resets all file
                    ' handles and ends the program.
                    Protect = 1
                    'Scrive file immagine in Storage
                    HandleFileImmagineDRABEMEX = FreeFile()
                    FileOpen(HandleFileImmagineDRABEMEX, NomeFileArchivio2, OpenMode.Binary, OpenAccess.Write)
                    ' The file receives only the content string, with no length field, since the
                    ' file holds nothing else.
                    FilePut(HandleFileImmagineDRABEMEX, ContenutoFile)
                    FileClose(HandleFileImmagineDRABEMEX)
                    Protect = 0

                    'Scrive gli attributi del file recuperato
                    EsitoData = MySetFileDateTime(NomeFileArchivio2, YearCreation, MonthCreation, DayCreation, HourCreation, MinCreation, SecCreation, MsCreation)

                Else
                    ' Magnification mismatches are not written. The final message adds a hint to
                    ' set the correct calibration.
                    CalibrationJustFound = True
                End If

            Next Indice1

            ' Each archive is closed after all its entries have been read, whether they were
            ' restored or skipped.
            FileClose(HandleFileArchivio)

        Next Indice

        '       *************************************
        FormAttendereNew.Close()
        Cursor.Current = Cursors.Default
        Application.DoEvents()
        '       *************************************

        If ImmagineJustFound = True Or CalibrationJustFound = True Then
            ' The calibration hint takes priority. If only name or overwrite skips occurred, the
            ' warning has no suffix.
            If CalibrationJustFound = True Then
                Message = "  (SET RIGHT <Calibration>)"
            Else
                Message = ""
            End If

            TitoloLoc = "WARNING: SOME DATA HAVE NOT BEEN RECOVERED" & Message
            MsgFormMessage = TitoloLoc
            ButtonsFormMessage = 129
            ApriFormMessage(1)

        End If

        ' Deleting archives is offered only when every entry of every selected archive was
        ' restored.
        If ImmagineJustFound = False And CalibrationJustFound = False Then

            Message = "OK: DATA HAVE BEEN RECOVERED IN <IMAGE ANALYSIS> FOLDER"
            MsgFormMessage = Message
            ButtonsFormMessage = 129
            ApriFormMessage(1)

            TitoloLoc = "DO YOU WANT TO DELETE <ARC.DRABEMEX> ARCHIVE FILES JUST RECOVERED?"
            MsgFormMessage = TitoloLoc
            ButtonsFormMessage = 139
            ApriFormMessage(1)
            If ResponseFormMessage = 1 Then
                '           CANCELLA ULTIMI FILE IN MEMORIA HD
                For Indice = 1 To ContaFileSelezionati
                    ' The archive paths are rebuilt the same way as when they were opened, from
                    ' the selected names and ExtFilesArchivi.
                    NomeFileArchivio1 = NomeFileArchivio & "\" & NomeFileSelezionato(Indice) & ExtFilesArchivi
                    OnlyKill(1, NomeFileArchivio1)
                Next
            End If

        End If

        'CHIUSURA PROCEDURA
        Exit Sub

' Only a failure during the image write gets its own message. Everything else falls through to the
' generic error text tagged "(Recover)".
Errore:

        If Protect = 1 Then

            Reset()

            TitoloLoc = "INFO: <" & ProgramGlobalString & "> MUST UNLOCK A PROCESS"
            TitoloCorto = "YOU NEED TO REPEATE TASK AFTER PROGRAM RESTART"
            MsgFormMessage = TitoloLoc & vbLf & vbLf & TitoloCorto
            ButtonsFormMessage = 129
            ApriFormMessage(1)
            End

        End If

        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " - N°" & Str(Err.Number) & " (Recover)"
        rit = DisplayMessaggio(TestoMessaggio, 0)

        End

    End Sub

    ''' <summary>
    ''' Returns True only for a non-empty name with no character from Path.GetInvalidFileNameChars
    ''' and a trimmed value other than "." or "..". For example, "sub\a.png" returns False, because
    ''' the backslash is an invalid file-name character.
    ''' </summary>
    Private Function NomeFileSemplice(ByVal Nome As String) As Boolean

        If String.IsNullOrEmpty(Nome) Then Return False
        If Nome.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Return False
        If Nome.Trim() = "." Or Nome.Trim() = ".." Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Extracts the magnification tag from a path. It takes the text after the last "-", uppercases
    ''' it, and cuts it at its first ".". For example, "C:\x\AB-CD-20x.png" gives "20x.png", then
    ''' "20X.PNG", then "20X".
    ''' </summary>
    Private Function IngrandimentoNelNomeFile(ByVal TitoloCasoLoc As String) As String

        Dim Titolo As String = TitoloCasoLoc
        Dim TitoloRicostruito As String = ""
        Dim TitoloRit As String
        Dim I As Integer

        I = Len(Titolo)

        ' Walks backwards from the last character, prepending each one until a "-" or position 1
        ' is reached.
        Do While Mid(Titolo, I, 1) <> "-" And I > 1

            TitoloRicostruito = Mid(Titolo, I, 1) & TitoloRicostruito
            I = I - 1

        Loop

        ' I > 1 means a "-" was found after the first character. A name with no "-" stops at I = 1
        ' and returns "".
        If I > 1 Then
            TitoloRit = UCase(TitoloRicostruito)
            ' InStr finds the first "." in the suffix, and MyLeft keeps the text before it.
            I = InStr(TitoloRit, ".", CompareMethod.Text)
            TitoloRit = MyLeft(TitoloRit, I - 1)
        Else
            TitoloRit = ""
        End If

        Return TitoloRit

    End Function

    ' Shortcut KeyDowns
    Private Sub TastoOK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TastoOK.KeyDown

        ' Escape on the OK button behaves like pressing Cancel, forwarding the sender and the key
        ' arguments to TastoCan_Click.
        Select Case e.KeyCode

            Case Keys.Escape

                TastoCan_Click(sender, e)

        End Select

    End Sub

    Private Sub Button7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Button7.KeyDown

        ' Button7 also treats Escape as Cancel, so the form can be dismissed from this button.
        Select Case e.KeyCode

            Case Keys.Escape

                TastoCan_Click(sender, e)

        End Select

    End Sub

    Private Sub TastoCan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TastoCan.KeyDown

        ' Escape on the Cancel button itself runs the same click handler as a mouse click.
        Select Case e.KeyCode

            Case Keys.Escape

                TastoCan_Click(sender, e)

        End Select

    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown

        ' Escape while the list has focus cancels too, so the checked selection is left unused.
        Select Case e.KeyCode

            Case Keys.Escape

                TastoCan_Click(sender, e)

        End Select

    End Sub

End Class
