Partial Friend Class FormProc

    ' Return codes of CaricaAbMagnificationFile and ReadGraphicsFilePostHeaderAndResolution as
    ' SelezionaElaboraMyProgramSetCellSize tests them (0 passed, 1 calibration mismatch, 2 format,
    ' 3 newer version, 4 renamed file, 5 resolution, 252/254/255 trailer errors).
    Const errMiscNoError As Byte = 0
    Const errGraFileReadWriteError As Byte = 1
    Const errGraFileInputError As Byte = 2
    Const errProExecutionFile As Byte = 3
    Const errFileNameDoesntMatch As Byte = 4
    Const errResolutionsMismatch As Byte = 5
    Const errGetShortPathName As Byte = 252
    Const errGetLongPathName As Byte = 253
    Const errExecutionFileNotFound As Byte = 254
    Const errTooMuchGraphicsFilesInProgramFolder As Byte = 255

    Dim TipoFile As Short
    Dim FolderApertoGlob() As String
    Dim DifferentialMap(,) As Short

    ' The list and the buttons are disabled while the folder is scanned, then given back.
    Dim StatoControlli As New Dictionary(Of Control, Boolean)

    Private Sub CancellaControlli()
        StatoControlli.Clear()
        For Each Controllo As Control In Me.Controls
            StatoControlli(Controllo) = Controllo.Enabled
            Controllo.Enabled = False
        Next
        Application.DoEvents()
    End Sub

    Private Sub RipristinaControlli()
        For Each Controllo As Control In Me.Controls
            If StatoControlli.ContainsKey(Controllo) Then Controllo.Enabled = StatoControlli(Controllo)
        Next
        StatoControlli.Clear()
        Application.DoEvents()
    End Sub

End Class
