Public Class InputAndNoticeTests

    ' Answers the next open or save dialog with path, as a user typing the name and pressing its button.
    Private Sub AnswerDialog(path As String)
        ClientHarness.WhileModal(Function()
                                     Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(d) d.AcceptButton IsNot Nothing)
                                     If dialog Is Nothing Then Return False
                                     dialog.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() = GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                     CType(dialog.AcceptButton, Button).PerformClick()
                                     Return True
                                 End Function)
    End Sub

    ' F2 sends the file with its name; every client lists it and /save writes the same bytes.
    <Fact>
    Public Sub F2FileArrivesAndSaves()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "i6" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim bytes As Byte() = Enumerable.Range(0, 256).Select(Function(i) CByte(i)).ToArray()
        IO.File.WriteAllBytes(IO.Path.Combine(dir, "daten.bin"), bytes)
        Using server As New TestServer()
            Dim peer As TestClient = server.Login("0002", "user2")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "A0003", "user3")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  AnswerDialog(IO.Path.Combine(dir, "daten.bin"))
                                  ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.F2)
                                  Assert.Equal("file§daten.bin§" & Convert.ToBase64String(bytes) & "§.bin§Clara", peer.WaitFor("file§"))
                                  Assert.True(ClientHarness.Pump(Function() f.sendFiles.lvw_files.Items.Count = 1))
                                  Assert.Equal("daten.bin", f.sendFiles.lvw_files.Items(0).SubItems(1).Text)
                                  ' MainWindow's "datei versenden" sends the name too.
                                  AnswerDialog(IO.Path.Combine(dir, "daten.bin"))
                                  f.MainWindow.ToolStripMenuItem2.PerformClick()
                                  Assert.StartsWith("file§daten.bin§", peer.WaitFor("file§"))
                                  ' A missing or unknown number saves nothing.
                                  For Each input As String In {"/save", "/save 9"}
                                      f.Form1.ClientWritten.Text = input
                                      ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.Enter)
                                  Next
                                  AnswerDialog(IO.Path.Combine(dir, "kopie.bin"))
                                  f.Form1.ClientWritten.Text = "/save 0"
                                  ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.Enter)
                                  Assert.Equal(bytes, IO.File.ReadAllBytes(IO.Path.Combine(dir, "kopie.bin")))
                              End Sub)
        End Using
    End Sub

    ' The user list follows a join, a mute, a return, a game start and a leave.
    <Fact>
    Public Sub UserListFollowsServerNotices()
        Using server As New TestServer()
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "A0003", "user3")
                                  Assert.True(ClientHarness.Pump(Function() f.onlinelist.Panel1.Controls.Count = 4))
                                  Dim row As Func(Of String, BelraTro.userlistitem) = Function(name) CType(f.onlinelist.Panel1.Controls(name), BelraTro.userlistitem)
                                  Dim bernd As TestClient = server.Login("0002", "user2")
                                  Assert.True(ClientHarness.Pump(Function() row("Bernd").State = 1))
                                  Dim anna As TestClient = server.Login("0001", "admin1")
                                  Assert.True(ClientHarness.Pump(Function() row("Anna").State = 1))
                                  anna.Send("/mute Bernd")
                                  Assert.True(ClientHarness.Pump(Function() row("Bernd").State = 4))
                                  bernd.Send("|active|")
                                  Assert.True(ClientHarness.Pump(Function() row("Bernd").State = 1))
                                  anna.Send("/lbalken|Bernd")
                                  Assert.True(ClientHarness.Pump(Function() row("Anna").State = 2 AndAlso row("Bernd").State = 2))
                                  ' Ignoring hides the user's lines (their prefix holds the name); "Beachten" gives back the current state.
                                  f.onlinelist.userNameItem.Text = "Bernd"
                                  f.onlinelist.ToolStripComboBox1.SelectedItem = "Ignorieren"
                                  Assert.Equal(3, row("Bernd").State)
                                  bernd.Send("geheim")
                                  anna.WaitFor("geheim")
                                  anna.Send("offen")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.Conversation.Text.Contains("offen")))
                                  Assert.DoesNotContain("geheim", f.Form1.Conversation.Text)
                                  f.onlinelist.ToolStripComboBox1.SelectedItem = "Beachten"
                                  Assert.Equal(2, row("Bernd").State)
                                  bernd.Close()
                                  Assert.True(ClientHarness.Pump(Function() row("Bernd").State = 0))
                              End Sub)
        End Using
    End Sub

    ' \cfg nfy on lets new messages show a notification, \cfg nfy off stops it again.
    <Fact>
    Public Sub CfgNfyTurnsNotificationsOnAndOff()
        Using server As New TestServer()
            Dim peer As TestClient = server.Login("0001", "admin1")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "A0003", "user3")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  Dim say As Func(Of String, Boolean) = Function(text)
                                                                           peer.Send("/r " & text)
                                                                           Return ClientHarness.Pump(Function() f.Form1.Conversation.Text.Contains(text))
                                                                       End Function
                                  Dim type As Action(Of String) = Sub(text)
                                                                      f.Form1.ClientWritten.Text = text
                                                                      ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.Enter)
                                                                  End Sub
                                  type("\cfg nfy on")
                                  Assert.True(say("Eins"))
                                  Assert.False(f.Form1.showni)
                                  type("\cfg nfy off")
                                  Assert.True(say("Zwei"))
                                  Assert.True(f.Form1.showni)
                              End Sub)
        End Using
    End Sub

End Class
