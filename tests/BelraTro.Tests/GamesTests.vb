Public Class GamesTests

    ' Tetris: a landed piece clears the full row (100 points) and at game over the score reaches the others' chat.
    <Fact>
    Public Sub TetrisScoreReachesChat()
        Using server As New TestServer()
            Dim peer As TestClient = server.Login("0001", "admin1")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "0002", "user2")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  ClientHarness.Click(f.games.btn_tetris)
                                  peer.WaitFor("#Bernd#2")
                                  Dim t As BelraTro.TetrisGame = f.TetrisGame
                                  ' Bottom row full, rows 2 to 18 full but for column 0: the first piece lands on top and clears one row.
                                  For x As Integer = 0 To 9
                                      For y As Integer = 2 To 19
                                          If x > 0 OrElse y = 19 Then t.Feld(x, y) = 1
                                      Next
                                  Next
                                  For i As Integer = 1 To 50
                                      If Not t.Vorbei Then t.Fallen()
                                  Next
                                  Assert.True(t.Vorbei)
                                  Assert.Equal(100, t.Punkte)
                                  peer.WaitFor("!tetris|100")
                                  t.NeuesSpiel()
                                  Assert.DoesNotContain("Spiel vorbei", t.lbl_status.Text)
                                  t.Close()
                                  peer.WaitFor("#Bernd#1")
                              End Sub)
        End Using
    End Sub

    ' Ladebalkenrennen: the challenge opens lbalken, a press sends the own bar, the enemy's full bar ends the race and frees the player.
    <Fact>
    Public Sub LadebalkenrennenAgainstPeer()
        Using server As New TestServer()
            Dim peer As TestClient = server.Login("0001", "admin1")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "0002", "user2")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  peer.Send("/lbalken|Bernd")
                                  Assert.True(ClientHarness.Pump(Function() f.lbalken.Visible AndAlso f.lbalken.Label2.Text = "Anna"))
                                  ClientHarness.Click(f.lbalken.Button1)
                                  peer.WaitFor("--lrace|2")
                                  peer.Send("--lrace|Bernd|100")
                                  Assert.True(ClientHarness.Pump(Function() f.lbalken.lbl_result.Text = "Anna hat gewonnen!"))
                                  peer.WaitFor("[UNGAME] Bernd")
                              End Sub)
        End Using
    End Sub

    ' Stadt-Land-Fluss: the host creates and starts a game, two peers join, two rounds are answered and scored
    ' (5 for a shared answer, 10 for a unique one, 20 when no other answer counts) and the game ends.
    <Fact>
    Public Sub StadtLandFlussRoundsAreScored()
        Using server As New TestServer()
            Dim peer As TestClient = server.Login("0001", "admin1")
            Dim peer2 As TestClient = server.Login("0003", "user3")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "0002", "user2")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  ClientHarness.Click(f.games.btn_slf)
                                  Dim s As BelraTro.slf = f.slf
                                  s.Timer1.Interval = 10
                                  Dim enter As Action(Of String) = Sub(text)
                                                                       s.Label7.Text = text
                                                                       ClientHarness.KeyDown(s.TextBox1, Keys.Enter)
                                                                   End Sub
                                  enter("CREATE ABC 2")
                                  Assert.True(ClientHarness.Pump(Function() server.Output().Contains("Bernd created ABC")))
                                  peer.Send("--slf|ABC|JOIN")
                                  peer.WaitFor("--slf|ROUNDS|2")
                                  peer2.Send("--slf|ABC|JOIN")
                                  peer2.WaitFor("--slf|ROUNDS|2")
                                  Dim row As Func(Of String, BelraTro.SLFListItem) = Function(name) CType(s.Panel1.Controls(name), BelraTro.SLFListItem)
                                  ' Bernd types his part after the drawn letter, the peers answer; the points come after CALC.
                                  Dim play As Action(Of Integer, String, String, String) = Sub(round, mine, anna, clara)
                                                                                               Assert.True(ClientHarness.Pump(Function() s.Label8.Text.StartsWith(round & " ")))
                                                                                               Dim letter As String = s.Label4.Text
                                                                                               s.Label7.Text &= mine
                                                                                               ' The server keeps the words without a lock: each VAL is answered by getUsers before the next.
                                                                                               For Each answer As Tuple(Of TestClient, String) In {Tuple.Create(peer, anna), Tuple.Create(peer2, clara)}
                                                                                                   answer.Item1.Send("--slf|ABC|VAL|" & letter & answer.Item2)
                                                                                                   answer.Item1.Send("getUsers")
                                                                                                   answer.Item1.WaitFor("setUsers")
                                                                                               Next
                                                                                               Assert.True(ClientHarness.Pump(Function() s.Label6.Text = "0" AndAlso s.Label6.Enabled))
                                                                                               ClientHarness.Click(s.Label6)
                                                                                               Assert.True(ClientHarness.Pump(Function() row("Bernd").MyAnswer = letter & mine AndAlso row("Anna").MyAnswer = letter & anna AndAlso row("Clara").MyAnswer = letter & clara))
                                                                                           End Sub
                                  enter("START")
                                  play(1, "AUS", "AUS", "EIN")
                                  Assert.Equal({"5", "5", "10"}, {row("Bernd").MyPoints, row("Anna").MyPoints, row("Clara").MyPoints})
                                  enter("NEXT")
                                  ' Anna and Clara leave the letter alone, which counts for nothing.
                                  play(2, "AUS", "", "")
                                  Assert.Equal({"25", "5", "10"}, {row("Bernd").MyPoints, row("Anna").MyPoints, row("Clara").MyPoints})
                                  enter("NEXT")
                                  Assert.True(ClientHarness.Pump(Function() s.Label7.Text = "SPIELENDE"))
                              End Sub)
        End Using
    End Sub

    ' Zahlenraten: guessing by the hints finds the number and counts the success.
    <Fact>
    Public Sub ZahlenratenFindsNumber()
        ClientHarness.Run(Sub(f)
                              ClientHarness.Click(f.games.btn_zahlenraten)
                              Dim z As BelraTro.zahlenraten = f.zahlenraten
                              Dim low As Integer = 1, high As Integer = 100
                              For i As Integer = 1 To 7
                                  Dim g As Integer = (low + high) \ 2
                                  z.guess.Text = g.ToString()
                                  ClientHarness.KeyDown(z.guess, Keys.Enter)
                                  If z.guess.Text = "ERRATEN!" Then Exit For
                                  If z.guess.Text = "> > >" Then high = g - 1 Else low = g + 1
                              Next
                              Assert.Equal("ERRATEN!", z.guess.Text)
                              Assert.Equal("1", z.lbl_done.Text)
                          End Sub)
    End Sub

End Class
