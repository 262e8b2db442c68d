Public Class sendupdate

    ''' <summary>
    ''' Sends the description first, then the location; the server stores both and offers them as
    ''' "update§description§location" to every client with another version.
    ''' </summary>
    Private Sub btn_upload_Click(sender As Object, e As EventArgs) Handles btn_upload.Click
        Form1.Write("updatedescription§" & txt_description.Text)
        Form1.Write("update§" & txt_file.Text)
        Me.Close()
    End Sub

    Private Sub btn_browse_Click(sender As Object, e As EventArgs) Handles btn_browse.Click
        Dim OFD As New OpenFileDialog
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txt_file.Text = OFD.FileName
        End If
    End Sub

    Private Sub txt_file_TextChanged(sender As Object, e As EventArgs) Handles txt_file.TextChanged
        btn_upload.Enabled = txt_file.Text <> String.Empty
    End Sub
End Class
