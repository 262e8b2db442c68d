Public Class credits

    Private Sub credits_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Every close of this thanks window shows FirstMenu again.
        FirstMenu.Show()
    End Sub
End Class
