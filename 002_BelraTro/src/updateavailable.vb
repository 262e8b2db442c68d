Public Class updateavailable
    ''' <summary>
    ''' Set from "update§desc§file" before ShowDialog: the description and the location that the
    ''' uploader gave in sendupdate.
    ''' </summary>
    Public desc As String
    Public _file As String

    Private Sub updateavailable_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then lbl_description.Text = desc
    End Sub

    Private Sub btn_open_Click(sender As Object, e As EventArgs) Handles btn_open.Click
        Process.Start(_file)
        Me.Close()
    End Sub

    Private Sub btn_later_Click(sender As Object, e As EventArgs) Handles btn_later.Click
        Me.Close()
    End Sub
End Class
