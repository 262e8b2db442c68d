Public Class TetrisGame

    Const Breite As Integer = 10
    Const Hoehe As Integer = 20
    Const Zelle As Integer = 20
    ' Die sieben Steine (I, O, T, J, L, S, Z) als Felder um den Drehpunkt (0, 0).
    Dim Formen As Point()() = {
        New Point() {New Point(-1, 0), New Point(0, 0), New Point(1, 0), New Point(2, 0)},
        New Point() {New Point(0, 0), New Point(1, 0), New Point(0, 1), New Point(1, 1)},
        New Point() {New Point(-1, 0), New Point(0, 0), New Point(1, 0), New Point(0, 1)},
        New Point() {New Point(-1, 0), New Point(0, 0), New Point(1, 0), New Point(1, 1)},
        New Point() {New Point(-1, 0), New Point(0, 0), New Point(1, 0), New Point(-1, 1)},
        New Point() {New Point(0, 0), New Point(1, 0), New Point(-1, 1), New Point(0, 1)},
        New Point() {New Point(-1, 0), New Point(0, 0), New Point(0, 1), New Point(1, 1)}}
    Dim Farben As Color() = {Color.Cyan, Color.Gold, Color.MediumPurple, Color.RoyalBlue, Color.Orange, Color.LimeGreen, Color.Crimson}
    Dim Zufall As New Random
    Dim Art As Integer
    Friend Feld(Breite - 1, Hoehe - 1) As Integer
    Friend Stein As Point()
    Friend Position As Point
    Friend Punkte As Integer
    Friend Vorbei As Boolean

    Private Sub TetrisGame_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        NeuesSpiel()
    End Sub

    Friend Sub NeuesSpiel()
        Array.Clear(Feld, 0, Feld.Length)
        Punkte = 0
        Vorbei = False
        lbl_punkte.Text = "Punkte: 0"
        lbl_status.Text = "← → bewegen" & vbNewLine & "↑ drehen" & vbNewLine & "↓ schneller" & vbNewLine & "Leertaste fallen lassen"
        NeuerStein()
        Timer1.Start()
    End Sub

    Private Sub NeuerStein()
        Art = Zufall.Next(Formen.Length)
        Stein = Formen(Art)
        Position = New Point(Breite \ 2 - 1, 0)
        If Not Passt(Stein, Position) Then SpielEnde()
        Spielfeld.Invalidate()
    End Sub

    Private Function Passt(Teile As Point(), Pos As Point) As Boolean
        For Each p As Point In Teile
            Dim x As Integer = Pos.X + p.X
            Dim y As Integer = Pos.Y + p.Y
            If x < 0 OrElse x >= Breite OrElse y < 0 OrElse y >= Hoehe OrElse Feld(x, y) <> 0 Then Return False
        Next
        Return True
    End Function

    Private Function Bewegen(dx As Integer, dy As Integer) As Boolean
        Dim Neu As New Point(Position.X + dx, Position.Y + dy)
        If Vorbei OrElse Not Passt(Stein, Neu) Then Return False
        Position = Neu
        Spielfeld.Invalidate()
        Return True
    End Function

    Private Sub Drehen()
        ' Der O-Stein bleibt, wie er ist.
        If Vorbei OrElse Art = 1 Then Return
        Dim Neu As Point() = Stein.Select(Function(p) New Point(-p.Y, p.X)).ToArray()
        If Passt(Neu, Position) Then
            Stein = Neu
            Spielfeld.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Ein Schritt nach unten; geht es nicht weiter, bleibt der Stein liegen, volle Reihen
    ''' verschwinden und der nächste Stein kommt.
    ''' </summary>
    Friend Sub Fallen()
        If Vorbei OrElse Bewegen(0, 1) Then Return
        For Each p As Point In Stein
            Feld(Position.X + p.X, Position.Y + p.Y) = Art + 1
        Next
        ReihenLoeschen()
        NeuerStein()
    End Sub

    Private Sub ReihenLoeschen()
        Dim Anzahl As Integer = 0
        Dim y As Integer = Hoehe - 1
        While y >= 0
            Dim Voll As Boolean = True
            For x As Integer = 0 To Breite - 1
                If Feld(x, y) = 0 Then Voll = False
            Next
            If Voll Then
                For yy As Integer = y To 1 Step -1
                    For x As Integer = 0 To Breite - 1
                        Feld(x, yy) = Feld(x, yy - 1)
                    Next
                Next
                For x As Integer = 0 To Breite - 1
                    Feld(x, 0) = 0
                Next
                Anzahl += 1
            Else
                y -= 1
            End If
        End While
        Punkte += {0, 100, 300, 500, 800}(Anzahl)
        lbl_punkte.Text = "Punkte: " & Punkte
    End Sub

    Private Sub SpielEnde()
        Vorbei = True
        Timer1.Stop()
        lbl_status.Text = "Spiel vorbei!" & vbNewLine & Punkte & " Punkte" & vbNewLine & vbNewLine & "Enter: neues Spiel"
        Form1.SubmitTetrisScore(Punkte)
    End Sub

    Private Sub TetrisGame_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Opening the game sent "|state|2"; the player is free again.
        Form1.Write("|state|1")
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Fallen()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Left
                Bewegen(-1, 0)
            Case Keys.Right
                Bewegen(1, 0)
            Case Keys.Up
                Drehen()
            Case Keys.Down
                Fallen()
            Case Keys.Space
                Do While Bewegen(0, 1)
                Loop
                Fallen()
            Case Keys.Enter
                If Vorbei Then NeuesSpiel()
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
        Return True
    End Function

    Private Sub Spielfeld_Paint(sender As Object, e As PaintEventArgs) Handles Spielfeld.Paint
        For x As Integer = 0 To Breite - 1
            For y As Integer = 0 To Hoehe - 1
                If Feld(x, y) <> 0 Then Zeichnen(e.Graphics, x, y, Farben(Feld(x, y) - 1))
            Next
        Next
        If Not Vorbei AndAlso Stein IsNot Nothing Then
            For Each p As Point In Stein
                Zeichnen(e.Graphics, Position.X + p.X, Position.Y + p.Y, Farben(Art))
            Next
        End If
    End Sub

    Private Sub Zeichnen(g As Graphics, x As Integer, y As Integer, c As Color)
        Using b As New SolidBrush(c)
            g.FillRectangle(b, x * Zelle, y * Zelle, Zelle - 1, Zelle - 1)
        End Using
    End Sub
End Class
