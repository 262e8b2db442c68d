Public Class maybanned

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Sends "/brequest"; the server reports the deban request to the admins.
        Form1.TreatBan("Request")
        Label3.Text = "Deine Anfrage wurde gesendet." & vbNewLine & "Ein Admin wird sich darum kümmern."
    End Sub
End Class
