Imports System.Reflection

Public Class ClientTests

    ' IP ID password True on the command line connects at once; the client ends when the server does.
    <Fact>
    Public Sub CommandLineConnectsAtOnce()
        Using server As New TestServer()
            Dim peer As TestClient = server.Login("0001", "admin1")
            peer.WaitFor("/v/success")
            Dim exe As String = IO.Path.Combine(TestServer.RepoRoot(), "002_BelraTro/src/bin/Debug/net48/BelraTro.exe")
            Dim client As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ 127.0.0.1 0002 user2 True") With {.UseShellExecute = False})
            Try
                peer.WaitFor("WWWBernd ist dem Chat beigetreten", 30000)
                ' The client logs in before it has hidden Form1; a connection that ends before that
                ' leaves Mono waiting for the hidden window, so the client gets time to finish starting.
                Threading.Thread.Sleep(2000)
                ' When the server ends, the client ends too.
                server.Dispose()
                Assert.True(client.WaitForExit(10000))
            Finally
                If Not client.HasExited Then client.Kill()
                client.WaitForExit()
            End Try
        End Using
    End Sub

    ' An empty password shows the warning picture and connects nowhere.
    <Fact>
    Public Sub EmptyPasswordShowsWarning()
        ClientHarness.Run(Sub(f)
                              ClientHarness.Login(f, "0002", "")
                              Assert.True(f.Form4.PictureBox1.Visible)
                              Assert.False(f.Form1.Visible)
                          End Sub)
    End Sub

    ' An "A" ID gets the compact Form1, sends and sees the others' messages; closing it leaves the chat.
    <Fact>
    Public Sub AIdChatsInForm1()
        Using server As New TestServer()
            Dim peer As TestClient = server.Login("0001", "admin1")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "A0003", "user3")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  Assert.True(f.Form1.Visible)
                                  Assert.False(f.MainWindow.Visible)
                                  peer.Send("Hallo Clara")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.Conversation.Text.Contains("Hallo Clara")))
                                  f.Form1.ClientWritten.Text = "Hallo Anna"
                                  ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.Enter)
                                  peer.WaitFor("Hallo Anna")
                                  ' Closing the window ends the connection also when the app-data folder is already gone.
                                  Dim appData As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "QUAVARIA Software")
                                  If IO.Directory.Exists(appData) Then IO.Directory.Delete(appData, True)
                                  f.Form1.Close()
                                  peer.WaitFor("Clara⁞ hat den Chat verlassen")
                              End Sub)
        End Using
    End Sub

    ' A normal ID gets MainWindow and the user list with one row per user and its state.
    <Fact>
    Public Sub UserListShowsStates()
        Using server As New TestServer()
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "0002", "user2")
                                  Assert.True(ClientHarness.Pump(Function() f.onlinelist.Panel1.Controls.Count = 4))
                                  Assert.True(f.MainWindow.Visible)
                                  Assert.False(f.Form1.Visible)
                                  Dim row As Func(Of String, BelraTro.userlistitem) = Function(name) CType(f.onlinelist.Panel1.Controls(name), BelraTro.userlistitem)
                                  Assert.Equal(1, row("Bernd").State)
                                  Assert.Equal(0, row("Anna").State)
                                  server.Login("0001", "admin1")
                                  Assert.True(ClientHarness.Pump(Function() row("Anna").State = 1))
                                  Dim peer As TestClient = server.Login("0003", "user3")
                                  peer.Send("Hallo Bernd")
                                  Assert.True(ClientHarness.Pump(Function() f.MainWindow.Conversation.Text.Contains("Hallo Bernd")))
                                  ' The server's bold lines show bold, without the tag.
                                  peer.Send("<b> fett")
                                  Assert.True(ClientHarness.Pump(Function() f.MainWindow.Conversation.Text.Contains("]: fett")))
                                  Assert.DoesNotContain("<b>", f.MainWindow.Conversation.Text)
                                  f.MainWindow.Conversation.Select(f.MainWindow.Conversation.Text.IndexOf("]: fett"), 7)
                                  Assert.True(f.MainWindow.Conversation.SelectionFont.Bold)
                              End Sub)
        End Using
    End Sub

    ' A client started by the jump list's -3 task hands it on and ends; the message reaches
    ' Form1.WndProc, which shows or hides the user list.
    <Fact>
    Public Sub ToggleListTaskHidesUserList()
        Dim exe As String = IO.Path.Combine(TestServer.RepoRoot(), "002_BelraTro/src/bin/Debug/net48/BelraTro.exe")
        Dim task As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ -3") With {.UseShellExecute = False})
        If Not task.WaitForExit(30000) Then task.Kill()
        Assert.Equal(0, task.ExitCode)
        ClientHarness.Run(Sub(f)
                              BelraTro.Program.HandleCmdLineArgs()
                              Dim wndProc As MethodInfo = GetType(Form).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
                              Dim m As Message = Message.Create(f.Form1.Handle, BelraTro.WindowsMessageHelper.ToggleList, IntPtr.Zero, IntPtr.Zero)
                              wndProc.Invoke(f.Form1, {m})
                              Assert.False(f.Form1.showList)
                              Assert.Equal(FormWindowState.Minimized, f.onlinelist.WindowState)
                          End Sub)
    End Sub

End Class
