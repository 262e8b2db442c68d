Public Class MessagesModerationAndLooksTests

    ' /pn asks the server who is online, fills the receivers and sends the text as a private message.
    <Fact>
    Public Sub PnDialogSendsToOnlineUser()
        Using server As New TestServer()
            Dim peer As TestClient = server.Login("0002", "user2")
            peer.WaitFor("/v/success")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "A0001", "admin1")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  WhileModal(Function()
                                                 If Not f.pn.receiver.Items.Contains("Bernd") Then Return False
                                                 f.pn.receiver.SelectedItem = "Bernd"
                                                 f.pn.pntext.Text = "geheim"
                                                 ClientHarness.Click(f.pn.sendPn)
                                                 Return True
                                             End Function)
                                  f.Form1.ClientWritten.Text = "/pn"
                                  ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.Enter)
                                  Assert.Contains("]: geheim", peer.WaitFor("/pn|Anna|"))
                              End Sub)
        End Using
    End Sub

    ' /pex opens the pex window; its input line asks the server and the answer is shown there.
    <Fact>
    Public Sub PexWindowShowsServerAnswers()
        Using server As New TestServer()
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "A0001", "admin1")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  f.Form1.ClientWritten.Text = "/pex"
                                  ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.Enter)
                                  Assert.True(ClientHarness.Pump(Function() f.pex.Visible))
                                  f.pex.ClientWritten.Text = "infobyname Clara"
                                  ClientHarness.KeyDown(f.pex.ClientWritten, Keys.Enter)
                                  Assert.True(ClientHarness.Pump(Function() f.pex.Conversation.Text.Contains("Gruppe: user")))
                                  Assert.Contains("Username/ID: Clara/0003", f.pex.Conversation.Text)
                              End Sub)
        End Using
    End Sub

    ' A ban hides the chat behind the ban window, whose button asks the admins for a deban; a deban brings the chat back.
    <Fact>
    Public Sub BanWindowRequestsDeban()
        Using server As New TestServer()
            Dim admin As TestClient = server.Login("0001", "admin1")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "0002", "user2")
                                  Assert.True(ClientHarness.Pump(Function() f.MainWindow.Visible AndAlso f.Form1.ClientWritten.Enabled))
                                  admin.Send("/bann|Bernd")
                                  Assert.True(ClientHarness.Pump(Function() f.maybanned.Visible))
                                  Assert.False(f.MainWindow.Visible)
                                  ClientHarness.Click(f.maybanned.Button1)
                                  admin.WaitFor("[REQUEST]: Bernd (ID: 0002) asked for deban.")
                                  admin.Send("/debann|Bernd")
                                  Assert.True(ClientHarness.Pump(Function() f.MainWindow.Visible AndAlso Not f.maybanned.Visible))
                              End Sub)
        End Using
    End Sub

    ' F1 asks the server who is online; the user picked in selectuser is written into the input line. F5 and /?S pick the accent.
    <Fact>
    Public Sub SelectUserPicksOnlineUser()
        Using server As New TestServer()
            Dim clara As TestClient = server.Login("0003", "user3")
            clara.WaitFor("/v/success")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "A0001", "admin1")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  WhileModal(Function()
                                                 If Not f.selectuser.ComboBox1.Items.Contains("Clara") Then Return False
                                                 f.selectuser.ComboBox1.SelectedItem = "Clara"
                                                 ClientHarness.Click(f.selectuser.Button1)
                                                 Return True
                                             End Function)
                                  ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.F1)
                                  Assert.Equal("Clara", f.Form1.ClientWritten.Text)
                                  Assert.Equal("Clara", f.MainWindow.str_selectedUser)
                                  ' F5 and /?S in Form1 after a bold line (MainWindow never shown): the user list's menu takes the accent, and later lines still arrive.
                                  clara.Send("<b> eins")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.Conversation.Text.Contains("eins")))
                                  ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.F5)
                                  ClientHarness.Click(f.colors.btn_WP_Green)
                                  Assert.Equal(f.MainWindow.SchemeBase.getAkzent(BelraTro.Scheme.Akzent.WP_Green), f.onlinelist.ContextMenuStrip1.ForeColor)
                                  f.Form1.ClientWritten.Text = "/?S"
                                  ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.Enter)
                                  f.SPSettings.cbx_akzent.SelectedItem = "WP_Red"
                                  ClientHarness.Click(f.SPSettings.Button1)
                                  Assert.Equal(f.MainWindow.SchemeBase.getAkzent(BelraTro.Scheme.Akzent.WP_Red), f.onlinelist.ContextMenuStrip1.ForeColor)
                                  clara.Send("zwei")
                                  clara.Close()
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.Conversation.Text.Contains("verlassen")))
                              End Sub)
        End Using
    End Sub

    ' The settings from MainWindow's menu switch both chat windows to the dark background and set the accent; later lines still show.
    <Fact>
    Public Sub SettingsSetBackgroundAndAccent()
        Using server As New TestServer()
            Dim anna As TestClient = server.Login("0001", "admin1")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "0002", "user2")
                                  Assert.True(ClientHarness.Pump(Function() f.MainWindow.Visible AndAlso f.Form1.ClientWritten.Enabled))
                                  anna.Send("vorher")
                                  Assert.True(ClientHarness.Pump(Function() f.MainWindow.Conversation.Text.Contains("vorher")))
                                  f.MainWindow.tsmi_einstellungen.PerformClick()
                                  Assert.True(f.SPSettings.Visible)
                                  f.SPSettings.rb_dunkel.Checked = True
                                  f.SPSettings.cbx_akzent.SelectedItem = "WP_Red"
                                  ClientHarness.Click(f.SPSettings.Button1)
                                  Try
                                      Assert.Equal(BelraTro.Scheme.Akzent.WP_Red, f.MainWindow.PrismaAkzent)
                                      Assert.NotEqual(Drawing.Color.White.ToArgb(), f.MainWindow.Conversation.BackColor.ToArgb())
                                      Assert.Equal(f.MainWindow.Conversation.BackColor, f.Form1.Conversation.BackColor)
                                      For Each line As String In {"/imabot|Wetterbot|1.2|Regen", "/imabot|Wetterbot|1.2|Sonne", "danach"}
                                          anna.Send(line)
                                          Assert.True(ClientHarness.Pump(Function() f.MainWindow.Conversation.Text.Contains(line.Split("|"c).Last())), line)
                                      Next
                                  Finally
                                      f.SPSettings.rb_hell.Checked = True
                                      ClientHarness.Click(f.SPSettings.Button1)
                                  End Try
                                  Assert.Equal(Drawing.Color.White.ToArgb(), f.Form1.Conversation.BackColor.ToArgb())
                              End Sub)
        End Using
    End Sub

    ' /prismaten opens the bot menu, which sends its name, version and text as a bot line to everyone.
    <Fact>
    Public Sub BotMenuSendsBotLine()
        Using server As New TestServer()
            Dim peer As TestClient = server.Login("0002", "user2")
            ClientHarness.Run(Sub(f)
                                  ClientHarness.Login(f, "A0001", "admin1")
                                  Assert.True(ClientHarness.Pump(Function() f.Form1.ClientWritten.Enabled))
                                  f.Form1.ClientWritten.Text = "/prismaten"
                                  ClientHarness.KeyDown(f.Form1.ClientWritten, Keys.Enter)
                                  Assert.True(f.bot_menu.Visible)
                                  f.bot_menu.botname.Text = "Robo"
                                  f.bot_menu.botversion.Text = "1.0"
                                  f.bot_menu.bottext.Text = "Piep"
                                  ClientHarness.Click(f.bot_menu.Button1)
                                  Assert.EndsWith("]: Piep", peer.WaitFor("!§Robo§1.0§"))
                              End Sub)
        End Using
    End Sub

End Class
