Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module Automorf1

    '*********************************************************************************************************************************************************
    ' RINOMINA DEI FILES ACQUISITI (RenameFiles E FormWizard4)
    '*********************************************************************************************************************************************************

    ''' <summary>
    ''' Returns the graphics files (extension ActiveFileExt) of the Capture in progress folder as
    ''' full paths, ordered by saving time, from index 1; UBound is their number.
    ''' </summary>
    Public Function ElencoFilesInAcquisizione() As String()
        Dim Trovati As New List(Of FileInfo)
        Dim ElencoLoc As New List(Of String)

        If MyDirExists(PathImmaginiInAcquisizione) Then
            For Each FileLoc As FileInfo In New DirectoryInfo(PathImmaginiInAcquisizione).GetFiles()
                If UCase(FileLoc.Extension) = UCase("." & ActiveFileExt) Then
                    Trovati.Add(FileLoc)
                End If
            Next
        End If
        ' The saving order is the capture order, so the oldest file comes first. FullName is the
        ' canonical path, which Image.FromFile (FormAssociaNomeFiles) also opens off Windows.
        Trovati.Sort(Function(a, b) a.LastWriteTime.CompareTo(b.LastWriteTime))
        ElencoLoc.Add("")
        For Each FileLoc As FileInfo In Trovati
            ElencoLoc.Add(FileLoc.FullName)
        Next

        Return ElencoLoc.ToArray()
    End Function

    ''' <summary>
    ''' Returns the first free number of the sequence RadiceLoc ("case-antibody-site-magnification")
    ''' in the Image analysis folder: the highest number 1..99 found there plus 1, or 1.
    ''' </summary>
    Public Function PrimoNumeroLiberoSequenza(ByVal RadiceLoc As String) As Integer
        Dim NomeFileLoc As String
        Dim VNumStringa As Integer
        Dim MaggiorNumStringa As Integer = 0

        If MyDirExists(PathFilesImmagini) Then
            For Each NomeFileLoc In Directory.GetFiles(PathFilesImmagini)
                NomeFileLoc = OttieniNomeFile(NomeFileLoc)
                ' The number follows the root and its dot: "<root>.07M.JPG" reads as 7.
                If UCase(MyLeft(NomeFileLoc, Len(RadiceLoc) + 1)) = UCase(RadiceLoc & ".") Then
                    VNumStringa = MyVal(Mid(NomeFileLoc, Len(RadiceLoc) + 2, 2))
                    If VNumStringa > 0 And VNumStringa < 100 And VNumStringa > MaggiorNumStringa Then
                        MaggiorNumStringa = VNumStringa
                    End If
                End If
            Next
        End If

        Return MaggiorNumStringa + 1
    End Function

    ''' <summary>
    ''' Name of image NumeroLoc of the sequence RadiceLoc: "24-B-000123-CD3-TUMOR-20X" and 7 give
    ''' "24-B-000123-CD3-TUMOR-20X.07M.JPG".
    ''' </summary>
    Public Function NomeFileRinominato(ByVal RadiceLoc As String, ByVal NumeroLoc As Integer) As String
        Return UCase(RadiceLoc & "." & CompletaNumero(Trim(Str(NumeroLoc)), 2) & IdentificativoProgramma & "." & ActiveFileExt)
    End Function

    ''' <summary>
    ''' Renames the files ArrayNomeFilesRenameInput(1..NumeroFilesDaRinominareGlob) (full paths in
    ''' Capture in progress) to ArrayNomeFilesRenameOutput (names) in the Image analysis folder.
    ''' FormAssociaNomeFiles shows the pairs first and shrinks wide images; each renamed file gets
    ''' the trailer with the active calibration and NotaLoc, and goes into the history of captured
    ''' files. Returns the number of files renamed, 0 when the user stops.
    ''' </summary>
    Public Function RinominaFilesAcquisiti(ByVal NotaLoc As String) As Integer
        Dim i As Integer
        Dim NomeFileDestinazione As String
        Dim NomeFileLoc As String
        Dim ParteNome() As String
        Dim FlagErrore As Byte = 0
        Dim NumeroRinominati As Integer = 0

        On Error GoTo ErrorHandler

        ' Files of the same name already in Image analysis are overwritten only if the user agrees.
        NumeroFilesMyProgramTrovatiWizard = 0
        ReDim NomeFileMyProgramTrovatoWizard(NumeroFilesDaRinominareGlob)
        For i = 1 To NumeroFilesDaRinominareGlob
            NomeFileDestinazione = PathFilesImmagini & "\" & UCase(ArrayNomeFilesRenameOutput(i))
            If File.Exists(NomeFileDestinazione) Then
                NumeroFilesMyProgramTrovatiWizard = NumeroFilesMyProgramTrovatiWizard + 1
                NomeFileMyProgramTrovatoWizard(NumeroFilesMyProgramTrovatiWizard) = NomeFileDestinazione
            End If
        Next i
        If NumeroFilesMyProgramTrovatiWizard > 0 Then
            Beep()
            MsgFormMessage = "WARNING: " & Trim(Str(NumeroFilesMyProgramTrovatiWizard)) & " FILE" & UCase(Plural(NumeroFilesMyProgramTrovatiWizard)) & " WITH THE SAME NAME ALREADY IN <" & UCase(NamePathFilesImmagini) & "> FOLDER" & vbLf & vbLf & "DO YOU WANT TO OVERWRITE?"
            ButtonsFormMessage = 11
            ApriFormMessage(1)
            If ResponseFormMessage <> 1 Then Return 0
        End If

        Dim FormAssocia As New FormAssociaNomeFiles
        FormAssocia.ShowDialog()
        If FlagUscitaFormAssociaNomeFiles <> 0 Then Return 0

        For i = 1 To NumeroFilesMyProgramTrovatiWizard
            OnlyKill(1, NomeFileMyProgramTrovatoWizard(i))
        Next i

        If HistoryNumeroFilesRinominati = 0 Then
            ReDim HistoryNomeFile(0)
            ReDim HistoryAb(0)
            ReDim HistorySite(0)
            ReDim HistoryMagnification(0)
            ReDim HistoryNumber(0)
        End If

        For i = 1 To NumeroFilesDaRinominareGlob
            NomeFileLoc = UCase(ArrayNomeFilesRenameOutput(i))
            NomeFileDestinazione = PathFilesImmagini & "\" & NomeFileLoc
            FlagErrore = 1
            File.Move(ArrayNomeFilesRenameInput(i), NomeFileDestinazione)
            FlagErrore = 0

            PercentualeDownsizeGlobal = ArrayPercentualeDownsizeRename(i)
            RenameNoteStringGlobal = NotaLoc
            If WriteGraphicsFilePostHeader(NomeFileDestinazione) <> 0 Then
                FlagErrore = 2
                GoTo ErrorHandler
            End If

            ' "24-B-000123-CD3-TUMOR-20X.07M.JPG": the case is the first 11 characters, the root
            ' ends 8 characters before the end, and its last two parts are site and magnification.
            ParteNome = Split(MyLeft(NomeFileLoc, Len(NomeFileLoc) - 8), "-")
            HistoryNumeroFilesRinominati = HistoryNumeroFilesRinominati + 1
            ReDim Preserve HistoryNomeFile(HistoryNumeroFilesRinominati)
            ReDim Preserve HistoryAb(HistoryNumeroFilesRinominati)
            ReDim Preserve HistorySite(HistoryNumeroFilesRinominati)
            ReDim Preserve HistoryMagnification(HistoryNumeroFilesRinominati)
            ReDim Preserve HistoryNumber(HistoryNumeroFilesRinominati)
            HistoryNomeFile(HistoryNumeroFilesRinominati) = MyLeft(NomeFileLoc, 11)
            HistoryAb(HistoryNumeroFilesRinominati) = ParteNome(UBound(ParteNome) - 2)
            HistorySite(HistoryNumeroFilesRinominati) = ParteNome(UBound(ParteNome) - 1)
            HistoryMagnification(HistoryNumeroFilesRinominati) = ParteNome(UBound(ParteNome))
            HistoryNumber(HistoryNumeroFilesRinominati) = MyLeft(MyRight(NomeFileLoc, 7), 2)
            NumeroRinominati = NumeroRinominati + 1
        Next i

        RenameNoteStringGlobal = ""
        PercentualeDownsizeGlobal = 100
        Return NumeroFilesDaRinominareGlob

ErrorHandler:
        RenameNoteStringGlobal = ""
        PercentualeDownsizeGlobal = 100
        Beep()
        If FlagErrore = 1 Then
            MsgFormMessage = "WARNING: FILE RENAME ERROR" & vbLf & vbLf & OttieniNomeFile(ArrayNomeFilesRenameInput(i))
        ElseIf FlagErrore = 2 Then
            MsgFormMessage = "WARNING: FILE WRITE ERROR" & vbLf & vbLf & NomeFileLoc
        Else
            MsgFormMessage = UCase(ErrorToString(Err.Number)) & " (RenameFiles)"
        End If
        ButtonsFormMessage = 1
        ApriFormMessage(1)
        Return NumeroRinominati

    End Function

End Module
