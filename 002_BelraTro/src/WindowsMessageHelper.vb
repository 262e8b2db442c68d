''' <summary>
''' The window messages that the jump list's tasks send to Form1 (Form1.WndProc). They lie in
''' the WM_APP range, so no message of the system is taken for one of them.
''' </summary>
Public Class WindowsMessageHelper

    Public Const Games As Integer = &H8001
    Public Const SendFile As Integer = &H8002
    Public Const ToggleList As Integer = &H8003

    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean

    Private Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
    Private Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    Private Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer

    ''' <summary>
    ''' Posts the message to every top-level window of the other running client, hidden ones too:
    ''' for a normal ID, Form1, which handles it, is hidden. Only Windows has the user32 to find
    ''' and post with; elsewhere no window is found.
    ''' </summary>
    Public Shared Sub SendToRunningClient(ByVal Message As Integer)
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return
        Dim current As Process = Process.GetCurrentProcess()
        Dim others As List(Of Integer) = Process.GetProcessesByName(current.ProcessName).Select(Function(p) p.Id).Where(Function(id) id <> current.Id).ToList()
        EnumWindows(Function(hWnd, lParam)
                        Dim owner As Integer
                        GetWindowThreadProcessId(hWnd, owner)
                        If others.Contains(owner) Then PostMessage(hWnd, Message, IntPtr.Zero, IntPtr.Zero)
                        Return True
                    End Function, IntPtr.Zero)
    End Sub

End Class
