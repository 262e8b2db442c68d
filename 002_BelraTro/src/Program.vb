''' <summary>
''' The jump list's tasks start the client again with -1 (games), -2 (send a file) or -3 (show or
''' hide the user list). The new instance hands that on to the running client's window and ends.
''' </summary>
Public Module Program

    Public Sub HandleCmdLineArgs()
        Dim parameters() As String = System.Environment.GetCommandLineArgs()
        If parameters.Length < 2 Then Return
        Dim message As Integer
        Select Case parameters(1)
            Case "-1"
                message = WindowsMessageHelper.Games
            Case "-2"
                message = WindowsMessageHelper.SendFile
            Case "-3"
                message = WindowsMessageHelper.ToggleList
            Case Else
                Return
        End Select
        WindowsMessageHelper.SendToRunningClient(message)
        End
    End Sub

End Module
