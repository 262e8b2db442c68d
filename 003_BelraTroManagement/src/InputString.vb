Public Class InputString

    ''' <summary>
    ''' Übergibt die Eingabe an Form1 und schließt das Fenster
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Form1.DialogResultStr = txtInput.Text
        txtInput.Clear()
        Me.Close()
    End Sub

End Class
