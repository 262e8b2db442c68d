Public Class colors
    ' The window that opened this one; "FRM1" is the compact chat window Form1.
    Private ParentName As String = ""

    Public Sub SetParent(ByVal Parent As String)
        ParentName = Parent
    End Sub

    Private Sub colors_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each button shows its accent; its Tag holds the Scheme.Akzent name.
        For Each btn As Button In Me.Controls.OfType(Of Button)()
            btn.BackColor = MainWindow.SchemeBase.getAkzent(MainWindow.SchemeBase.getAkzentByName(CStr(btn.Tag)))
        Next
    End Sub

    Private Sub Akzent_Click(sender As Object, e As EventArgs) Handles btn_Orange.Click, btn_SP_JTurn.Click, btn_WP_Cobalt.Click, btn_WP_Green.Click, btn_WP_Red.Click, btn_iP5n_Graphite.Click
        Dim picked As Scheme.Akzent = MainWindow.SchemeBase.getAkzentByName(CStr(CType(sender, Button).Tag))
        If ParentName = "FRM1" Then
            ' MainWindow.PrismaAkzent is the accent that the user list and newPN show; MainWindow, not shown
            ' beside Form1, takes it in its own Load.
            MainWindow.PrismaAkzent = picked
            onlinelist.Desigual()
            Form1.RefreshAllColors(picked)
        End If
        Me.Close()
    End Sub
End Class
