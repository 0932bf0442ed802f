Module Win32Api
    ' Where user32 is missing (Mono on Linux) these calls throw; the functions below then answer
    ' "no foreign window" (0), so the toolbar works from what the clipboard already holds.
    Private Class user32
        Declare Auto Function GetForegroundWindow Lib "user32" () As IntPtr
        Declare Auto Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As Integer
        Declare Auto Function GetWindowThreadProcessId Lib "user32" (ByVal hwnd As IntPtr, ByRef lpdwProcessID As Integer) As Integer
    End Class

    Public Function GetForegroundWindow() As IntPtr
        Try
            Return user32.GetForegroundWindow()
        Catch ex As Exception
            Return IntPtr.Zero
        End Try
    End Function

    Public Function SetForegroundWindow(ByVal hwnd As IntPtr) As Integer
        Try
            Return user32.SetForegroundWindow(hwnd)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function GetWindowThreadProcessId(ByVal hwnd As IntPtr, ByRef lpdwProcessID As Integer) As Integer
        Try
            Return user32.GetWindowThreadProcessId(hwnd, lpdwProcessID)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function GetWT(ByVal hWnd As IntPtr) As String
        Dim processID As Integer = 0
        ' The returned thread ID is ignored; only the process ID is used.
        GetWindowThreadProcessId(hWnd, processID)

        ' Zero means the handle did not identify a window.
        If processID = 0 Then
            Return ""
        End If

        Dim P As Process = Process.GetProcessById(processID)
        If P Is Nothing Then
            Return ""
        End If

        ' Upper case lets callers compare process names regardless of case.
        Return UCase(P.ProcessName)
    End Function

End Module
'---------------------------------------------------------------------
'Win32API.vb
'Contiene la dichiarazione delle API Windows.
'---------------------------------------------------------------------
