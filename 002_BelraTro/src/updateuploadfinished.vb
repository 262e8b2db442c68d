Public Class updateuploadfinished
    ''' <summary>
    ''' 1: the upload from sendupdate reached the server ("updatesuccess"); the caller sets
    ''' PictureBox1 to match.
    ''' </summary>
    Public messagecase As Integer

    Private Sub updateuploadfinished_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Return
        Select Case messagecase
            Case 1
                Label1.Text = "Upload abgeschlossen"
            Case Else
                Label1.Text = "Update abgeschlossen"
        End Select
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        Me.Close()
    End Sub
End Class
