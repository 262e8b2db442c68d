Public Class pex

    Private Sub ClientWritten_KeyDown(sender As Object, e As KeyEventArgs) Handles ClientWritten.KeyDown
        ' Enter sends "$pex <text>"; the server's "$pex info|group|color" answers are written
        ' into Conversation by Form1.AddItem.
        If e.KeyCode = Keys.Enter AndAlso ClientWritten.Text <> String.Empty Then
            Form1.Write("$pex " & ClientWritten.Text)
            ClientWritten.Clear()
        End If
    End Sub
End Class
