' Reads and writes file timestamps and attributes through the Win32 calls CreateFile, GetFileTime,
' SetFileTime and the attribute functions, using the structures and constants declared at the top.
' OttieniDataFile takes a file's last-modified time, converts it to local time and returns a
' DateTime; if construction fails, it parses a day-month swapped text instead. MyGetFileDateTime
' and MySetFileDateTime trade the attributes and three file times as eight plain integers in the
' same order, so saved values can be written back.
Imports VB = Microsoft.VisualBasic
Imports System.IO

Partial Module ModuloDataFile
    ''' <summary>
    ''' Field order and 16-bit sizes match the Win32 SYSTEMTIME layout that FileTimeToSystemTime
    ''' fills, so fields must not be reordered or widened.
    ''' </summary>
    Public Structure SYSTEMTIME
        Public wYear As Short
        Public wMonth As Short
        Public wDayOfWeek As Short
        Public wDay As Short
        Public wHour As Short
        Public wMinute As Short
        Public wSecond As Short
        Public wMilliseconds As Short
    End Structure

    ''' <summary>
    ''' A 64-bit Win32 file time, in 100-nanosecond steps since 1601 UTC, split into low and high
    ''' 32-bit halves; as signed Integers a low half above 2^31 reads negative.
    ''' </summary>
    Public Structure FILETIME
        Public dwLowDateTime As Integer
        Public dwHighDateTime As Integer
    End Structure

    ''' <summary>
    ''' Win32 flag values; the share flags are ORed in each CreateFile call so other processes can
    ''' still read and write the file while it is open here.
    ''' </summary>
    Public Const FILE_SHARE_READ As Short = &H1
    Public Const FILE_SHARE_WRITE As Short = &H2
    Public Const GENERIC_READ As Integer = &H80000000
    Public Const GENERIC_WRITE As Integer = &H40000000
    Public Const OPEN_EXISTING As Short = 3
    Public Const FILE_ATTRIBUTE_READONLY As Short = &H1
    Public Const FILE_ATTRIBUTE_HIDDEN As Short = &H2
    Public Const FILE_ATTRIBUTE_SYSTEM As Short = &H4
    Public Const FILE_ATTRIBUTE_DIRECTORY As Short = &H10
    Public Const FILE_ATTRIBUTE_ARCHIVE As Short = &H20
    Public Const FILE_ATTRIBUTE_NORMAL As Short = &H80
    Public Const FILE_ATTRIBUTE_TEMPORARY As Short = &H100
    Public Const FILE_ATTRIBUTE_COMPRESSED As Short = &H800
    Public Function OttieniDataAttuale() As DateTime
        OttieniDataAttuale = Now
    End Function
    Public Function OttieniDataFile(FullPathAndFileName As String) As DateTime
        Dim st As SYSTEMTIME
        Dim sData As String
        Dim FileHandle As Integer, retval As Integer
        Dim ftCreation As FILETIME, ftLastAccessed As FILETIME, ftLastModified As FILETIME
        Dim ftLocal As FILETIME

        On Error GoTo ErrorHandler
        Err.Number = vbNormal    ' Usato in: ErrorHandler

        'Open the file without locking it, and get the File Times
        FileHandle = CreateFile(FullPathAndFileName, GENERIC_READ, FILE_SHARE_READ Or FILE_SHARE_WRITE, 0, OPEN_EXISTING, 0, 0)
        ' An invalid handle (-1) ends the function with the default DateTime, 1 January of year 1,
        ' instead of raising an error.
        If FileHandle = -1 Then Exit Function
        ' Only the last-modified time is used below, so the handle can be closed as soon as the
        ' times are read.
        retval = GetFileTime(FileHandle, ftCreation, ftLastAccessed, ftLastModified)
        CloseHandle(FileHandle)

        'Convert the last modified data to something useful
        retval = FileTimeToLocalFileTime(ftLastModified, ftLocal)
        ' The UTC time was shifted to local time first; this splits it into calendar fields in st.
        retval = FileTimeToSystemTime(ftLocal, st)

        'Return the file modified date/time
        Dim dayp As Short
        Dim dayi As Short
        Dim monthp As Short
        Dim monthi As Short
        Dim yearp As Short
        Dim yeari As Short
        Dim hourp As Short
        Dim hoursi As Short
        Dim minutep As Short
        Dim minutei As Short
        Dim secondp As Short
        Dim secondi As Short
        Dim milliseconds As Short
        Dim pomstr As String
        Dim dayp1 As String
        Dim daym1 As String
        Dim yem1 As String
        Dim hourp1 As String
        Dim minutep1 As String
        Dim seconde1 As String
        Dim ampm As String
        Dim flagdmy As Byte

        flagdmy = 0

        dayp = st.wDay
        monthp = st.wMonth
        yearp = st.wYear
        hourp = st.wHour
        minutep = st.wMinute
        secondp = st.wSecond
        milliseconds = st.wMilliseconds

        ' Affects only the text form: 15 becomes 3 PM and 12 stays 12 PM. The DateTime below uses
        ' st.wHour, keeping the 24-hour value.
        If hourp >= 12 Then
            If hourp > 12 Then hourp = hourp - 12
            ampm = "PM"
        Else
            ampm = "AM"
        End If

        ' dayp
        pomstr = Trim(Str(dayp))
        ' Str puts a space before positive numbers, which Trim removes; single digits are then
        ' padded, so 5 becomes "05".
        If Len(pomstr) < 2 Then
            dayp1 = CompletaNumero(pomstr, 2)
        Else
            dayp1 = pomstr
        End If

        ' monthp
        pomstr = Trim(Str(monthp))
        If Len(pomstr) < 2 Then
            daym1 = CompletaNumero(pomstr, 2)
        Else
            daym1 = pomstr
        End If

        ' yearp
        yem1 = Trim(Str(yearp))

        ' hourp
        pomstr = Trim(Str(hourp))
        If Len(pomstr) < 2 Then
            hourp1 = CompletaNumero(pomstr, 2)
        Else
            hourp1 = pomstr
        End If

        ' minutep
        pomstr = Trim(Str(minutep))
        If Len(pomstr) < 2 Then
            minutep1 = CompletaNumero(pomstr, 2)
        Else
            minutep1 = pomstr
        End If

        ' secondp
        pomstr = Trim(Str(secondp))
        If Len(pomstr) < 2 Then
            seconde1 = CompletaNumero(pomstr, 2)
        Else
            seconde1 = pomstr
        End If

        ' Builds the date day first. For example, 5 March 2021 at 15:07:09 gives "#05/03/2021
        ' 03:07:09 PM#". The text is kept for the messages below.
        sData = "#" & dayp1 & "/" & daym1 & "/" & yem1 & " " & hourp1 & ":" & minutep1 & ":" & seconde1 & " " & ampm & "#"

        'Data is returned to calling function if any error occurs
        flagdmy = 1
        ' The flag marks that only this conversion is in progress. If it fails, the handler
        ' retries with day and month swapped instead of ending the program.
        OttieniDataFile = New DateTime(yearp, monthp, dayp, st.wHour, minutep, secondp)
        flagdmy = 0
        Exit Function

ErrorHandler:
        ' Reached only when the DateTime constructor failed; the text is rebuilt month first, e.g.
        ' "#03/05/2021 03:07:09 PM#". If IsDate rejects it, the default DateTime is returned.
        If flagdmy = 1 Then
            sData = "#" & daym1 & "/" & dayp1 & "/" & yem1 & " " & hourp1 & ":" & minutep1 & ":" & seconde1 & " " & ampm & "#"
            If IsDate(sData) Then OttieniDataFile = CDate(sData)
            Exit Function
        End If

        ' Any other error closes files opened with FileOpen, shows the error with sData, and End
        ' stops the whole program.
        Reset()

        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (ModDateFile.GetDateFile) " & sData
        rit = DisplayMessaggio(TestoMessaggio, vbOKOnly + vbCritical)
        End
    End Function


    ''' <summary>
    ''' Attributes are set by path, times through a handle opened with write access. The result is
    ''' True whatever the API calls return.
    ''' </summary>
    Public Function MySetFileDateTime(ByVal NomeFileLoc As String, ByVal Attributi As Integer, _
                                 ByVal PPD1 As Integer, ByVal SPD1 As Integer, _
                                 ByVal PPD2 As Integer, ByVal SPD2 As Integer, _
                                 ByVal PPD3 As Integer, ByVal SPD3 As Integer) As Boolean
        Dim rr As Integer = CreateFile(NomeFileLoc, GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, 0, OPEN_EXISTING, 0, 0)
        Dim r As Integer = SetFileAttributes(NomeFileLoc, Attributi)
        Dim creation As FILETIME, lastaccess As FILETIME, lastwrite As FILETIME

        creation.dwLowDateTime = PPD1
        creation.dwHighDateTime = SPD1
        lastaccess.dwLowDateTime = PPD2
        lastaccess.dwHighDateTime = SPD2
        lastwrite.dwLowDateTime = PPD3
        lastwrite.dwHighDateTime = SPD3

        r = SetFileTime(rr, creation, lastaccess, lastwrite)
        CloseHandle(rr)
        MySetFileDateTime = True
    End Function

    ''' <summary>
    ''' Fills the arguments in the order MySetFileDateTime reads them, so the eight values can be
    ''' passed back unchanged to restore the file.
    ''' </summary>
    Public Sub MyGetFileDateTime(ByVal NomeFileLoc As String, ByRef Attributi As Integer, _
                                 ByRef PPD1 As Integer, ByRef SPD1 As Integer, _
                                 ByRef PPD2 As Integer, ByRef SPD2 As Integer, _
                                 ByRef PPD3 As Integer, ByRef SPD3 As Integer)
        Dim rr As Integer = CreateFile(NomeFileLoc, GENERIC_READ, FILE_SHARE_READ Or FILE_SHARE_WRITE, 0, OPEN_EXISTING, 0, 0)
        Attributi = GetFileAttributes(NomeFileLoc)
        Dim creation As FILETIME, lastaccess As FILETIME, lastwrite As FILETIME, r As Integer
        r = GetFileTime(rr, creation, lastaccess, lastwrite)
        CloseHandle(rr)

        PPD1 = creation.dwLowDateTime
        SPD1 = creation.dwHighDateTime
        PPD2 = lastaccess.dwLowDateTime
        SPD2 = lastaccess.dwHighDateTime
        PPD3 = lastwrite.dwLowDateTime
        SPD3 = lastwrite.dwHighDateTime
    End Sub


End Module
