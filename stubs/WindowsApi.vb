' STAND-IN for the Windows DLL functions (user32, kernel32) that Automorf1 declared with Declare.
' There are no Windows DLLs here, so each function the program calls does the same work with the
' framework, and takes the arguments the Declare took. The system-menu calls of DisableX have
' nothing to do here (Windows Forms on this system has no system menu to edit) and do nothing.
Partial Public Module Automorf1

    ' kernel32 GetComputerNameA: the name, null-terminated, in the caller's buffer.
    Public Function GetComputerName(ByRef lpBuffer As String, ByRef nSize As Integer) As Integer
        Dim Name As String = Environment.MachineName
        If Len(Name) >= nSize Then Return 0
        lpBuffer = Name & vbNullChar & Space(nSize - Len(Name) - 1)
        nSize = Len(Name)
        Return 1
    End Function

    ' kernel32 GetFileAttributesA: the attribute bits, -1 when the path cannot be read.
    Public Function GetFileAttributes(ByVal lpFileName As String) As Integer
        Try
            Return CInt(System.IO.File.GetAttributes(lpFileName))
        Catch
            Return -1
        End Try
    End Function

    ' kernel32 SetFileAttributesA: 0 on failure.
    Public Function SetFileAttributes(ByVal lpFileName As String, ByVal dwFileAttributes As Integer) As Integer
        Try
            System.IO.File.SetAttributes(lpFileName, CType(dwFileAttributes, System.IO.FileAttributes))
            Return 1
        Catch
            Return 0
        End Try
    End Function

    ' user32 SetWindowPos on the program's own forms: topmost or not, position and size unless
    ' SWP_NOMOVE / SWP_NOSIZE.
    Public Function SetWindowPos(ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
        Dim Window As Form = TryCast(Control.FromHandle(New IntPtr(hWnd)), Form)
        If Window Is Nothing Then Return 0
        If (wFlags And SWP_NOZORDER) = 0 Then
            If hWndInsertAfter = HWND_TOPMOST Then Window.TopMost = True
            If hWndInsertAfter = HWND_NOTOPMOST Then Window.TopMost = False
        End If
        If (wFlags And SWP_NOMOVE) = 0 Then Window.Location = New Point(X, Y)
        If (wFlags And SWP_NOSIZE) = 0 Then Window.Size = New Size(cx, cy)
        Return 1
    End Function

    ' user32 BlockInput: blocking the input of every application is not possible here, so the
    ' call fails (0), as it does on Windows for a process without the right to block.
    Public Function BlockInput(ByVal fBlock As Integer) As Integer
        Return 0
    End Function

    ' user32 GetSystemMenu / GetMenuItemCount / RemoveMenu / DrawMenuBar (DisableX).
    Public Function GetSystemMenu(ByVal hwnd As Integer, ByVal bRevert As Integer) As Integer
        Return 0
    End Function

    Public Function GetMenuItemCount(ByVal hMenu As Integer) As Integer
        Return 0
    End Function

    Public Function RemoveMenu(ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
        Return 0
    End Function

    Public Function DrawMenuBar(ByVal hwnd As Integer) As Integer
        Return 0
    End Function

End Module
