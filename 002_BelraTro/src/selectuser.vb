Public Class selectuser

    Private Sub selectuser_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Each time the dialog opens it asks the server for the users online; the answer
        ' "setUsers§..." fills ComboBox1 in Form1.AddItem.
        If Me.Visible Then
            Form1.Write("getUsers")
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Both chat windows read the pick: Form1.GetUser and MainWindow.GetUser.
        Form1.selecteduser = ComboBox1.Text
        MainWindow.str_selectedUser = ComboBox1.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
