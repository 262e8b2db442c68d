Public Class newuser

    Public id As String

    ''' <summary>
    ''' Füllt die Farbliste mit den Farbnamen, die Color.FromName kennt
    ''' </summary>
    Private Sub newuser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cbxColor.Items.Clear()
        For Each clr As KnownColor In [Enum].GetValues(GetType(KnownColor))
            If Not Color.FromKnownColor(clr).IsSystemColor Then
                cbxColor.Items.Add(clr.ToString)
            End If
        Next
        cbxColor.SelectedItem = "Black"
    End Sub

    ''' <summary>
    ''' Erstellt den Benutzer mit der ID 'id' über Form1
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Form1.CreateUser(id, txtPrefix.Text, txtName.Text, txtPassword.Text, ComboBox1.Text, cbxColor.Text)
        txtName.Clear()
        txtPassword.Clear()
    End Sub

End Class
