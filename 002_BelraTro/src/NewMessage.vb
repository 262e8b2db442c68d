''' <summary>
''' A popup form whose title and message Initiate fills before showing it, and Button3 hides it
''' again.
''' </summary>
Public Class NewMessage

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Hide()
    End Sub

    Public Sub Initiate(Title As String, Message As String)
        Label1.Text = Title
        ' Drops the message's first character, so an empty message throws
        ' ArgumentOutOfRangeException.
        Label2.Text = Message.Remove(0, 1)
        Me.Show()
    End Sub
End Class
