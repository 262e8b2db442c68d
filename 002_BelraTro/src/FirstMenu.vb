Public Class FirstMenu

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Opens the login form; this menu stays hidden until the thanks window closes again.
        Form4.Show()
        Me.Hide()
    End Sub
End Class
