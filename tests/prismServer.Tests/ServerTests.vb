Imports INILib
Imports Xunit

' The built server on 127.0.0.1:41100 with temp copies of the sample data, spoken to over TCP.
Public Class ServerTests

    ' Each row of four: sender, line it sends (Nothing: none), receiver, text the receiver must get next (Nothing: none).
    Private Shared Sub Expect(ParamArray rows As Object())
        For i As Integer = 0 To rows.Length - 1 Step 4
            If rows(i + 1) IsNot Nothing Then CType(rows(i), TestClient).Send(CStr(rows(i + 1)))
            If rows(i + 2) IsNot Nothing Then CType(rows(i + 2), TestClient).WaitFor(CStr(rows(i + 3)))
        Next
    End Sub

    <Fact>
    Public Sub StartsWithArgumentsOrThroughPrompts()
        For Each viaPrompts As Boolean In {False, True}
            Using s As New TestServer(viaPrompts)
                s.Login("0002", "user2").WaitFor("/v/success")
                Assert.Contains(If(viaPrompts, "[202] Accepted. Das Rechts-System", "[100] Continue. Das Rechts-System"), s.Output())
                Assert.Contains("<==== IP ====>", s.Output())
                Assert.Equal(viaPrompts, s.Output().Contains("[404] Not Found"))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub LoginChecksIdAndPassword()
        Using s As New TestServer
            Dim bernd = s.Login("0002", "user2")
            bernd.WaitFor("/v/success")
            bernd.WaitFor("/w Willkommen bei S!Prisma Bernd")
            s.Login("0003", "user3")
            bernd.WaitFor("WWWClara ist dem Chat beigetreten")
            s.Login("0003", "falsch").WaitFor("/v/dex")
            s.Login("0042", "user2").WaitFor("/v/dex")
            s.Login("0001", "admin1", "7").WaitFor("/v/success")
            s.Login("0000", "monitor").WaitFor("Anna (ID: 0001) >>> benutzt eine veraltete Version")
            ' A silent client, one that closes at once and one without a whole login line don't stop the next login.
            Dim silent As New TestClient, closed As New TestClient, broken As New TestClient
            closed.Close()
            broken.Send("kaputt")
            s.Login("0002", "user2").WaitFor("/v/success", 15000)
        End Using
    End Sub

    <Fact>
    Public Sub RelaysChatLines()
        Using s As New TestServer
            Dim b = s.Login("0002", "user2"), c = s.Login("0003", "user3")
            c.WaitFor("/v/success")
            Expect(c, "hallo", b, "!§Green§Clara [", c, "/i wichtig", b, "/i !§Green§Clara [<T>]:§ [",
                   c, "@|Bernd|psst", b, "/pn|Clara| [", Nothing, Nothing, c, "/apnsend|Bernd|",
                   c, "/ipn |Bernd|achtung", b, "/ipn |Clara| [",
                   c, "/r rot", b, "/rClara [", c, "/y gelb", b, "/yClara [", c, "/g grün", b, "/gClara [",
                   c, "<b>fett", b, "<b>Clara [", c, "<i>schräg", b, "<i>Clara [",
                   c, "/mq|%Me tippt", b, "/mq|Clara tippt", c, "/-tipp Hallo", b, "/-tipp Hallo",
                   c, "/flash|Bernd|1|0", b, "/flash|1", c, "|state|1", b, "#Clara#1", c, "#Bernd#0", b, "#Bernd#0",
                   c, "file§a.txt§QUJD§.txt", b, "file§a.txt§QUJD§.txt§Clara",
                   c, "getUsers", c, "setUsers§Bernd§Clara",
                   c, "getAllUser", c, "setNames§Monitor§Anna§Bernd§Clara", Nothing, Nothing, c, "setStates§0§0§1§1")
        End Using
    End Sub

    <Fact>
    Public Sub ModerationByRights()
        Using s As New TestServer
            Dim a = s.Login("0001", "admin1"), b = s.Login("0002", "user2"), c = s.Login("0003", "user3"), m = s.Login("0000", "monitor")
            m.WaitFor("/v/success")
            Expect(b, "/kick Clara", b, "You don't have access", Nothing, Nothing, a, "Bernd (ID: 0002) tried to use /kick",
                   b, "/bcast hallo", b, "You don't have access", b, "/mrequest", a, "[REQUEST]: Bernd (ID: 0002) asked for demute",
                   b, "/imtheroot", a, "Bernd (ID: 0002) tried to use /imtheroot", b, "/sd", a, "(ID: ᴧ₀0002⁞) wollte den Server beenden",
                   b, "$pex infobyname Clara", a, "Bernd (ID: 0002) tried to use $pex", a, "$pex infobyname Clara", a, "$pex info Clara/0003 * user Green",
                   b, "/mute", Nothing, Nothing, b, "getUsers", b, "setUsers",
                   a, "/imtheroot", a, "You are the session-root!", a, "/bcast hallo", c, "[SERVER] Broadcast: hallo",
                   m, "/imtheroot", a, "Monitor tried to became the session-root", a, "/msg|Clara|Info|Titel|Text", c, "/msg|Info|Titel|Text",
                   a, "/mute Clara", c, "/v/mute", Nothing, Nothing, a, "/v/newmute/Clara", a, "/demute|Clara", c, "/v/demute",
                   a, "/sudo|Clara|/bcast psst", c, "[SERVER]: psst", a, "/prefix|Clara|Chefin:|Red", Nothing, Nothing,
                   a, "/who", b, "[3] Bernd", c, "neu", b, "!§Red§Chefin:§ neu", a, "/?", a, "[?]: /bcast",
                   a, "/pex", a, "openpex", a, "/clsall", b, "/cls", a, "/closeall", b, "/close", a, "/vshow", b, "/v/show",
                   a, "/imabot|Bot|1.0|piep", b, "!§Bot§1.0§ [", a, "/mute Anna", a, "could not be muted",
                   a, "/bann Clara", c, "/v/bann", Nothing, Nothing, b, "Clara⁞ wurde gebannt", a, "getUsers", a, "setUsers",
                   c, "trotzdem", Nothing, Nothing, c, "/brequest", a, "[REQUEST]: Clara (ID: 0003) asked for deban")
            ' A banned user's lines reach nobody, and the chat no longer reaches them.
            Assert.Throws(Of TimeoutException)(Function() b.WaitFor("trotzdem", 1000))
            Expect(a, "/bcast psst", b, "psst")
            Assert.Throws(Of TimeoutException)(Function() c.WaitFor("psst", 1000))
            ' Coming back while banned, Clara can still ask for the deban, and chats once debanned.
            c.Close()
            b.WaitFor("Clara⁞ hat den Chat verlassen.")
            ' The server drops the leaver's spam detector only after this notice.
            Threading.Thread.Sleep(1000)
            Dim again = s.Login("0003", "user3")
            again.WaitFor("/v/bann")
            Expect(again, "/brequest", a, "[REQUEST]: Clara (ID: 0003) asked for deban",
                   a, "/debann|Clara", b, "Clara⁞ wurde entbannt.", a, "/kick Bernd", b, "/v/kick", again, "wieder da", b, "§ wieder da",
                   a, "$pex group 0003 admin", a, "$pex group Clara admin", a, "$pex color 0002 Purple", a, "$pex color Bernd Purple",
                   a, "/who", a, "USERLISTE ENDE")
            ' The session root's /sd ends the server after saving everybody offline.
            a.Send("/sd")
            Assert.Equal(0, s.WaitForExit())
            Dim saved As New IniFile
            saved.LoadFile(s.UserFile)
            Assert.Equal("False", saved.Sections("online").KeyValues("0001").Value)
        End Using
    End Sub

    <Fact>
    Public Sub SixthIdenticalMessageMutes()
        Using s As New TestServer
            Dim a = s.Login("0001", "admin1"), b = s.Login("0002", "user2")
            b.WaitFor("/v/success")
            For i As Integer = 1 To 6
                b.Send("nochmal")
            Next
            Expect(Nothing, Nothing, b, "/v/mute", Nothing, Nothing, a, "Bernd⁞ wurde wegen Spam gemutet",
                   b, "|active|", a, "Bernd⁞ ist wieder da.", Nothing, Nothing, a, "/v/delmute/Bernd",
                   a, "/imtheroot", a, "session-root")
            For i As Integer = 1 To 6
                a.Send("root")
            Next
            ' After /detect the sender's lines still get through.
            Expect(a, "/detect", a, "[DETECT] You deactivated your detector.", a, "danach", b, "danach")
            Assert.Contains("Bernd wurde wegen Spam gemutet", s.Output())
            Assert.DoesNotContain("Anna wurde wegen Spam", s.Output())
        End Using
    End Sub

    <Fact>
    Public Sub HostsGames()
        Using s As New TestServer
            Dim a = s.Login("0001", "admin1"), b = s.Login("0002", "user2"), c = s.Login("0003", "user3")
            c.WaitFor("/v/success")
            Expect(b, "/lbalken|Clara", c, "//lbalken|Bernd", Nothing, Nothing, b, "[GAME] ᴧ₀Bernd⁞ spielt Ladebalkenrennen gegen ᴧ₀Clara⁞",
                   c, "/lbalken|Bernd", c, "/msg|Error|Fehler|Bernd spielt gerade!",
                   b, "--lrace|Clara|7", c, "--lrace|7", b, "stoppedplay", c, "[UNGAME] Bernd",
                   b, "--slf|ABC|CREATE|1", Nothing, Nothing, b, "getUsers", b, "setUsers", a, "--slf|ABC|JOIN", a, "--slf|ROUNDS|1",
                   c, "--slf|ABC|JOIN", c, "--slf|ROUNDS|1", a, "--slf|XYZ|CREATE|1", Nothing, Nothing, a, "getUsers", a, "setUsers",
                   b, "--slf|ABC|START", c, "--slf|START|§Bernd§Anna§Clara", c, "--slf|XYZ|JOIN", c, "--slf|ROUNDS|1",
                   b, "--slf|ABC|NEXT|1|K|0", c, "--slf|NEXT|1|K|0",
                   b, "--slf|ABC|VAL|Köln", Nothing, Nothing, b, "getUsers", b, "setUsers", c, "--slf|ABC|VAL|Kiel", Nothing, Nothing, c, "getUsers", c, "setUsers",
                   b, "--slf|ABC|CALC", c, "--slf|VAL|§Clara$Kiel§Bernd$Köln", b, "--slf|ABC|NEXT|2|L|0", b, "--slf|END")
        End Using
    End Sub

    <Fact>
    Public Sub UpdateStoredAndPushed()
        Using s As New TestServer
            Dim old = s.Login("0003", "user3", "7"), a = s.Login("0001", "admin1"), b = s.Login("0002", "user2")
            b.WaitFor("/v/success")
            Expect(b, "updatedescription§Falsch", Nothing, Nothing, b, "update§WFla", b, "You don't have access",
                   a, "updatedescription§Neue Version", Nothing, Nothing, a, "update§QUJD", a, "updatesuccess",
                   Nothing, Nothing, old, "update§Neue Version§QUJD")
            s.Login("0000", "monitor", "7").WaitFor("update§Neue Version§QUJD")
        End Using
    End Sub

    <Fact>
    Public Sub ConsoleCommands()
        Using s As New TestServer
            Dim b = s.Login("0002", "user2")
            Expect(b, "getUsers", b, "setUsers§Bernd")
            Dim file As String = IO.Path.Combine(IO.Path.GetDirectoryName(s.UserFile), "gruss.txt")
            IO.File.WriteAllText(file, "ABC")
            For Each line As String In {"/list", "/time", "Hallo alle", "/muteall", "/demuteall", "/demute|Bernd", "/reload", "/clearroot", "/file", file, "/save"}
                s.Command(line)
            Next
            For Each text As String In {"[1] Bernd", "[SERVER] Es ist", "[SERVER] Broadcast: Hallo alle", "/v/mute", "You are demuted", "Demute from Server", "file§gruss.txt§QUJD§.txt§Server"}
                b.WaitFor(text)
            Next
            Dim limit As Date = Now.AddSeconds(5)
            While Not s.Output().Contains("gespeichert") AndAlso Now < limit
                Threading.Thread.Sleep(100)
            End While
            Assert.Contains("Root Cleared", s.Output())
            ' The user file is loaded, changed (0002 online) and saved in the same form.
            Dim original As New IniFile, saved As New IniFile
            original.LoadFile(IO.Path.Combine(TestServer.RepoRoot(), "001_prismServer/data/user.festival"))
            saved.LoadFile(s.UserFile)
            Assert.Equal(original.Sections.Select(Function(x) x.SectionName & ":" & String.Join(",", x.KeyValues.Select(Function(k) k.Key))),
                         saved.Sections.Select(Function(x) x.SectionName & ":" & String.Join(",", x.KeyValues.Select(Function(k) k.Key))))
            Assert.Equal("True", saved.Sections("online").KeyValues("0002").Value)
            s.Command("/shutdown")
            Assert.Equal(0, s.WaitForExit())
            saved.LoadFile(s.UserFile)
            Assert.Equal("False", saved.Sections("online").KeyValues("0002").Value)
        End Using
    End Sub

    <Fact>
    Public Sub IsAllowed_StarGroupsAndNegatedRules()
        Dim file As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(file, {"[def]", "MUT=Stummschalten", "[alle]", "***=True", "MUT=False", "[wenige]", "LST=True", "RED=False"})
        Module1.iniPermissions.LoadFile(file)
        Module1.getAllGroups()
        Assert.True(Module1.isAllowed("KCK", "alle"))
        Assert.False(Module1.isAllowed("MUT", "alle"))
        Assert.True(Module1.isAllowed("LST", "wenige"))
        Assert.False(Module1.isAllowed("RED", "wenige"))
        Assert.False(Module1.isAllowed("KCK", "wenige"))
        Assert.False(Module1.isAllowed("LST", "def"))
    End Sub

    <Fact>
    Public Sub SpamDetector_FlagsTheSixthIdenticalLineButNoGameLines()
        Dim d As New SpamDetector.Detector("Bernd")
        d.SetLast("")
        For i As Integer = 1 To 5
            Assert.False(d.isSpam("hallo"))
            d.SetLast("hallo")
        Next
        Assert.True(d.isSpam("hallo"))
        For Each line As String In {"--lrace|Anna|1", "--slf|ABC|VAL|Kiel", "/lbalken|Anna", "|active|", "#Anna#1", "getAllUser", "file§a§QUJD§.txt"}
            For i As Integer = 0 To 5
                d.SetLast(line)
            Next
            Assert.False(d.isSpam(line))
        Next
        d.Deactivate()
        Assert.False(d.isSpam("hallo"))
    End Sub

End Class
