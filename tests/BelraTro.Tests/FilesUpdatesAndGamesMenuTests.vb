Public Class FilesUpdatesAndGamesMenuTests

    ' A file sent from sendFiles reaches everyone, appears in the sendFiles list and saves to the same bytes.
    <Fact>
    Public Sub SendFilesSendsReceivesAndSaves()
        Dim source As String = IO.Path.GetTempFileName()
        Dim target As String = IO.Path.GetTempFileName()
        Dim bytes As Byte() = {0, 1, 2, 200, 255, 10, 13}
        IO.File.WriteAllBytes(source, bytes)
        Using server As New TestServer()
            Dim peer As TestClient = server.Login("0001", "admin1")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "0002", "user2")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  f.sendFiles.Send(source)
                                  peer.WaitFor("file§" & IO.Path.GetFileName(source) & "§" & Convert.ToBase64String(bytes) & "§.tmp§Bernd")
                                  Assert.True(ClientHarness.Pump(Function() f.sendFiles.lvw_files.Items.Count = 1))
                                  f.sendFiles.Save(CInt(f.sendFiles.lvw_files.Items(0).Tag), target)
                                  Assert.Equal(bytes, IO.File.ReadAllBytes(target))
                                  ' /save in MainWindow with a missing or unknown number saves nothing.
                                  For Each input As String In {"/save", "/save 9"}
                                      f.MainWindow.ClientWritten.Text = input
                                      ClientHarness.KeyDown(f.MainWindow.ClientWritten, Keys.Enter)
                                  Next
                              End Sub)
        End Using
    End Sub

    ' sendupdate uploads description and location (an admin's right); the uploader is told it is done, an older client is offered it.
    <Fact>
    Public Sub SendUpdateReachesOlderClient()
        Using server As New TestServer()
            Dim older As New TestClient()
            older.Send("0002:" & BitConverter.ToString(New Security.Cryptography.SHA1CryptoServiceProvider().ComputeHash(Text.Encoding.Default.GetBytes("user2"))) & ":7")
            older.WaitFor("/v/success")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "0001", "admin1")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  ' updateuploadfinished opens with ShowDialog; the timer reads and closes it.
                                  Dim shown As String = Nothing
                                  ClientHarness.WhileModal(Function()
                                                               If Not f.updateuploadfinished.Visible Then Return False
                                                               shown = f.updateuploadfinished.Label1.Text
                                                               f.updateuploadfinished.Close()
                                                               Return True
                                                           End Function)
                                  f.sendupdate.Show()
                                  f.sendupdate.txt_description.Text = "Version 9"
                                  f.sendupdate.txt_file.Text = "/tmp/BelraTro9.exe"
                                  ClientHarness.Click(f.sendupdate.btn_upload)
                                  Assert.True(ClientHarness.Pump(Function() shown IsNot Nothing))
                                  Assert.Equal("Upload abgeschlossen", shown)
                                  older.WaitFor("update§Version 9§/tmp/BelraTro9.exe")
                              End Sub)
        End Using
    End Sub

    ' Ctrl+G opens the games menu, whose buttons start a game as MainWindow's entertainment menu does.
    <Fact>
    Public Sub GamesMenuStartsGame()
        ClientHarness.Run(Sub(f)
                              ClientHarness.KeyDown(f.MainWindow.ClientWritten, Keys.Control Or Keys.G)
                              Assert.True(f.games.Visible)
                              ClientHarness.Click(f.games.btn_zahlenraten)
                              Assert.True(f.zahlenraten.Visible)
                          End Sub)
    End Sub

End Class
