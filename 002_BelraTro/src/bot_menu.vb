Public Class bot_menu

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Wire format "/imabot|name|version|text"; the server sends the line to everyone.
        Form1.Write("/imabot|" & botname.Text & "|" & botversion.Text & "|" & bottext.Text)
        bottext.Clear()
    End Sub
End Class
