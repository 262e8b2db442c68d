Public Class sendFiles

    ''' <summary>
    ''' Adds a received file to the list. Number is its index in Form1.files, as for "/save N".
    ''' </summary>
    Public Sub NewFile(ByVal Name As String, ByVal Sender As String, ByVal Number As Integer, ByVal Extension As String)
        Dim item As New ListViewItem(Number.ToString())
        item.SubItems.Add(Name)
        item.SubItems.Add(Sender)
        item.SubItems.Add(Extension)
        item.Tag = Number
        lvw_files.Items.Add(item)
    End Sub

    ''' <summary>
    ''' Writes file Number from Form1.files to Path, as "/save N" does.
    ''' </summary>
    Public Sub Save(ByVal Number As Integer, ByVal Path As String)
        IO.File.WriteAllBytes(Path, Convert.FromBase64String(Form1.files(Number)))
    End Sub

    ''' <summary>
    ''' Sends a file to everyone as "file§name§base64§extension"; the server adds the sender.
    ''' </summary>
    Public Sub Send(ByVal Path As String)
        Dim info As New IO.FileInfo(Path)
        Form1.Write("file§" & info.Name & "§" & Convert.ToBase64String(IO.File.ReadAllBytes(Path)) & "§" & info.Extension)
    End Sub

    Private Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        If lvw_files.SelectedItems.Count = 0 Then Return
        Dim SFD As New SaveFileDialog
        SFD.FileName = lvw_files.SelectedItems(0).SubItems(1).Text
        If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Save(CInt(lvw_files.SelectedItems(0).Tag), SFD.FileName)
        End If
    End Sub

    Private Sub btn_send_Click(sender As Object, e As EventArgs) Handles btn_send.Click
        Dim OFD As New OpenFileDialog
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Send(OFD.FileName)
        End If
    End Sub

    Private Sub lvw_files_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvw_files.SelectedIndexChanged
        btn_save.Enabled = lvw_files.SelectedItems.Count > 0
    End Sub

    ''' <summary>
    ''' Only hides, so the list of received files is kept for the next Show.
    ''' </summary>
    Private Sub sendFiles_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
            e.Cancel = True
        End If
    End Sub
End Class
