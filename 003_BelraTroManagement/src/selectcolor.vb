Public Class selectcolor

    ''' <summary>
    ''' Füllt die Liste mit den Farbnamen, die Color.FromName kennt
    ''' </summary>
    Private Sub selectcolor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cbxColors.Items.Clear()
        For Each clr As KnownColor In [Enum].GetValues(GetType(KnownColor))
            If Not Color.FromKnownColor(clr).IsSystemColor Then
                cbxColors.Items.Add(clr.ToString)
            End If
        Next
        cbxColors.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Zeigt die gewählte Farbe an
    ''' </summary>
    Private Sub cbxColors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxColors.SelectedIndexChanged
        cbxColors.ForeColor = Color.FromName(cbxColors.Text)
    End Sub

    ''' <summary>
    ''' Übergibt die gewählte Farbe an Form1 und schließt das Fenster
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Form1.DialogResultStr = cbxColors.Text
        Me.Close()
    End Sub

End Class
