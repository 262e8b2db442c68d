Public Class pn

    Private Sub pn_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Asks the server for the users online; the answer "setUsers§..." fills receiver in
        ' Form1.AddItem.
        If Me.Visible Then
            Form1.Write("getUsers")
        End If
    End Sub

    Private Sub sendPn_Click(sender As Object, e As EventArgs) Handles sendPn.Click
        ' Same wire format as NewPN: "@|recipient|text".
        Form1.SendPN("@|" & receiver.Text & "|" & pntext.Text)
        pntext.Text = ""
        Me.Close()
    End Sub
End Class
