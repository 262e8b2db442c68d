Public Class games
    ' Each button runs the matching item of MainWindow's entertainment menu, so both start a game
    ' the same way.

    Private Sub btn_tetris_Click(sender As Object, e As EventArgs) Handles btn_tetris.Click
        Me.Hide()
        MainWindow.ToolStripMenuItem1.PerformClick()
    End Sub

    Private Sub btn_zahlenraten_Click(sender As Object, e As EventArgs) Handles btn_zahlenraten.Click
        Me.Hide()
        MainWindow.ZahlenratenToolStripMenuItem.PerformClick()
    End Sub

    Private Sub btn_slf_Click(sender As Object, e As EventArgs) Handles btn_slf.Click
        Me.Hide()
        MainWindow.StadtLandFlussToolStripMenuItem.PerformClick()
    End Sub

    Private Sub btn_lbalken_Click(sender As Object, e As EventArgs) Handles btn_lbalken.Click
        Me.Hide()
        MainWindow.NyäToolStripMenuItem.PerformClick()
    End Sub
End Class
