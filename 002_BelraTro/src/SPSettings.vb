Public Class SPSettings

    Private Sub SPSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starts from the scheme in use.
        rb_dunkel.Checked = MainWindow.SchemeBase.getBackground() <> Color.White
        rb_hell.Checked = Not rb_dunkel.Checked
        cbx_akzent.SelectedItem = MainWindow.PrismaAkzent.ToString()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim picked As Scheme.Akzent = MainWindow.SchemeBase.getAkzentByName(CStr(cbx_akzent.SelectedItem))
        MainWindow.SchemeBase.setBackground(rb_dunkel.Checked)
        MainWindow.PrismaAkzent = picked
        If MainWindow.Visible Then
            ' Desigual recolours MainWindow and the user list and moves ProgressBar1 along.
            MainWindow.Desigual()
        Else
            ' For "A" IDs MainWindow is not shown beside Form1; its own Load recolours it when it is.
            onlinelist.Desigual()
        End If
        Form1.RefreshAllColors(picked)
    End Sub

    Private Sub SPSettings_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' "/settings" hid Form1; for "A" IDs it is the chat window, so it comes back.
        If Form1.userparam.StartsWith("A") Then
            Form1.Show()
        End If
    End Sub
End Class
