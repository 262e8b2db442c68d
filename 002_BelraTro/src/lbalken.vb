Public Class lbalken

    Dim Enemie As String = String.Empty
    Dim Beendet As Boolean = False

    ''' <summary>
    ''' Startet ein neues Rennen gegen den Gegner, den der Server mit //lbalken|name schickt.
    ''' </summary>
    Public Sub SetEnemie(ByVal Name As String)
        Enemie = Name
        Beendet = False
        ProgressBar1.Value = 0
        ProgressBar2.Value = 0
        Label2.Text = Name
        lbl_result.Text = "Wer zuerst voll ist, gewinnt."
        Button1.Enabled = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Beendet Then Return
        ProgressBar1.Value = Math.Min(ProgressBar1.Value + 2, ProgressBar1.Maximum)
        Form1.SubmitPoint(ProgressBar1.Value, Enemie)
        If ProgressBar1.Value = ProgressBar1.Maximum Then EndMatch()
    End Sub

    ''' <summary>
    ''' Zeigt den Stand des Gegners (--lrace|punkte); ist sein Balken voll, ist das Rennen aus.
    ''' </summary>
    Public Sub SubmitPoint(ByVal Points As Integer)
        If Beendet Then Return
        ProgressBar2.Value = Math.Min(Points, ProgressBar2.Maximum)
        If ProgressBar2.Value = ProgressBar2.Maximum Then EndMatch()
    End Sub

    Public Sub EndMatch()
        If Beendet Then Return
        Beendet = True
        Button1.Enabled = False
        If ProgressBar1.Value = ProgressBar1.Maximum Then
            lbl_result.Text = "Du hast gewonnen!"
        ElseIf ProgressBar2.Value = ProgressBar2.Maximum Then
            lbl_result.Text = Enemie & " hat gewonnen!"
        Else
            lbl_result.Text = "Das Rennen wurde abgebrochen."
        End If
        ' Gibt den Spieler beim Server wieder frei.
        Form1.Write("stoppedplay")
    End Sub

    Private Sub lbalken_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Wer das Fenster während des Rennens schließt, gibt auf.
        If e.CloseReason = CloseReason.UserClosing Then EndMatch()
    End Sub
End Class
