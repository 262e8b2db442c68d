Public Class msgboxhelp

    Private Sub msgboxhelp_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' "/msghelp" hid the chat window it was typed in: Form1 for "A" IDs, else MainWindow.
        If Form1.userparam.StartsWith("A") Then
            Form1.Show()
        Else
            MainWindow.Show()
        End If
    End Sub
End Class
