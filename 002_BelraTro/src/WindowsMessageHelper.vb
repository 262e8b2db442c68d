''' <summary>
''' The window messages that the jump list's tasks send to Form1 (Form1.WndProc). They lie in
''' the WM_APP range, so no message of the system is taken for one of them.
''' </summary>
Public Class WindowsMessageHelper

    Public Const Games As Integer = &H8001
    Public Const SendFile As Integer = &H8002
    Public Const ToggleList As Integer = &H8003

    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean

    ''' <summary>
    ''' Posts the message to the main window of the other running client. Only Windows gives a
    ''' process's window handle and the user32 to post with; elsewhere no window is found.
    ''' </summary>
    Public Shared Sub SendToRunningClient(ByVal Message As Integer)
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return
        Dim current As Process = Process.GetCurrentProcess()
        For Each running As Process In Process.GetProcessesByName(current.ProcessName)
            If running.Id <> current.Id AndAlso running.MainWindowHandle <> IntPtr.Zero Then
                PostMessage(running.MainWindowHandle, Message, IntPtr.Zero, IntPtr.Zero)
            End If
        Next
    End Sub

End Class
