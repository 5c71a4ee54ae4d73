' STAND-IN for the kernel32 file-time functions that ModuloDataFile declared with Declare:
' CreateFileA, GetFileTime, SetFileTime, CloseHandle, FileTimeToLocalFileTime and
' FileTimeToSystemTime. There are no Windows DLLs here, so a handle is a number kept in a table
' beside the path it was opened on, the times are read and written with System.IO, and a
' FILETIME is the 64-bit count of DateTime.ToFileTimeUtc split into its two 32-bit halves.
Partial Module ModuloDataFile

    Private HandleFileTime As New Dictionary(Of Integer, String)
    Private UltimoHandleFileTime As Integer = 0

    Private Function FileTimeInLong(ByRef ft As FILETIME) As Long
        Return (CLng(ft.dwHighDateTime) << 32) Or (CLng(ft.dwLowDateTime) And &HFFFFFFFFL)
    End Function

    Private Function LongInFileTime(ByVal Valore As Long) As FILETIME
        Dim ft As FILETIME
        ft.dwLowDateTime = BitConverter.ToInt32(BitConverter.GetBytes(Valore), 0)
        ft.dwHighDateTime = BitConverter.ToInt32(BitConverter.GetBytes(Valore), 4)
        Return ft
    End Function

    ' kernel32 CreateFileA, as the callers use it (OPEN_EXISTING): a handle on an existing file,
    ' INVALID_HANDLE_VALUE (-1) when there is none.
    Public Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
        If Not System.IO.File.Exists(lpFileName) Then Return -1
        UltimoHandleFileTime = UltimoHandleFileTime + 1
        HandleFileTime(UltimoHandleFileTime) = lpFileName
        Return UltimoHandleFileTime
    End Function

    ' kernel32 GetFileTime: creation, last access and last write time (UTC); 0 on failure.
    Public Function GetFileTime(ByVal hFile As Integer, ByRef lpCreationTime As FILETIME, ByRef lpLastAccessTime As FILETIME, ByRef lpLastWriteTime As FILETIME) As Integer
        If Not HandleFileTime.ContainsKey(hFile) Then Return 0
        Dim NomeFileLoc As String = HandleFileTime(hFile)
        lpCreationTime = LongInFileTime(System.IO.File.GetCreationTimeUtc(NomeFileLoc).ToFileTimeUtc())
        lpLastAccessTime = LongInFileTime(System.IO.File.GetLastAccessTimeUtc(NomeFileLoc).ToFileTimeUtc())
        lpLastWriteTime = LongInFileTime(System.IO.File.GetLastWriteTimeUtc(NomeFileLoc).ToFileTimeUtc())
        Return 1
    End Function

    ' kernel32 SetFileTime: sets the three times (UTC); 0 on failure.
    Public Function SetFileTime(ByVal hFile As Integer, ByRef lpCreationTime As FILETIME, ByRef lpLastAccessTime As FILETIME, ByRef lpLastWriteTime As FILETIME) As Integer
        If Not HandleFileTime.ContainsKey(hFile) Then Return 0
        Dim NomeFileLoc As String = HandleFileTime(hFile)
        Try
            System.IO.File.SetCreationTimeUtc(NomeFileLoc, DateTime.FromFileTimeUtc(FileTimeInLong(lpCreationTime)))
            System.IO.File.SetLastAccessTimeUtc(NomeFileLoc, DateTime.FromFileTimeUtc(FileTimeInLong(lpLastAccessTime)))
            System.IO.File.SetLastWriteTimeUtc(NomeFileLoc, DateTime.FromFileTimeUtc(FileTimeInLong(lpLastWriteTime)))
            Return 1
        Catch
            Return 0
        End Try
    End Function

    ' kernel32 CloseHandle: 0 for a handle that is not open.
    Public Function CloseHandle(ByVal hObject As Integer) As Integer
        If HandleFileTime.Remove(hObject) Then Return 1
        Return 0
    End Function

    ' kernel32 FileTimeToLocalFileTime: the UTC file time moved to the local time zone.
    Public Function FileTimeToLocalFileTime(ByRef lpFileTime As FILETIME, ByRef lpLocalFileTime As FILETIME) As Integer
        Dim Locale As DateTime = DateTime.FromFileTimeUtc(FileTimeInLong(lpFileTime)).ToLocalTime()
        lpLocalFileTime = LongInFileTime(DateTime.SpecifyKind(Locale, DateTimeKind.Utc).ToFileTimeUtc())
        Return 1
    End Function

    ' kernel32 FileTimeToSystemTime: the file time split into its date and time fields.
    Public Function FileTimeToSystemTime(ByRef lpFileTime As FILETIME, ByRef lpSystemTime As SYSTEMTIME) As Integer
        Dim Data As DateTime = DateTime.FromFileTimeUtc(FileTimeInLong(lpFileTime))
        lpSystemTime.wYear = Data.Year
        lpSystemTime.wMonth = Data.Month
        lpSystemTime.wDayOfWeek = Data.DayOfWeek
        lpSystemTime.wDay = Data.Day
        lpSystemTime.wHour = Data.Hour
        lpSystemTime.wMinute = Data.Minute
        lpSystemTime.wSecond = Data.Second
        lpSystemTime.wMilliseconds = Data.Millisecond
        Return 1
    End Function

End Module
