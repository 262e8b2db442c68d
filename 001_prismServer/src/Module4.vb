Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Runtime.InteropServices
Imports INILib
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

''' <summary>
''' Runs a line-based TCP chat server whose accounts, bans, online flags and game flags live in a
''' user INI file, with group permissions read from a second INI file. Main3 loads both files and
''' the lookup lists, then checks each client's login line in turn and starts a ListenToConnection
''' thread for it. Each listener passes incoming lines through the user's spam detector and then a
''' chain of command checks, each gated by isAllowed. Every send goes through SendToAllClients or
''' SendToOneClient over the shared connection list, which is replaced under listlock, while
''' ListenToConsole handles operator commands.
''' </summary>
Module Module4
    ''' <summary>
    ''' A value type, so the copy added to list and the copy handed to the listener thread are
    ''' separate. A change to one never reaches the other, and ListenToConnection removes its entry
    ''' by field-wise equality with the copy it got. Fields are filled during login and not
    ''' reassigned afterwards.
    ''' </summary>
    Private Structure Connection
        Public stream As NetworkStream
        Public streamw As StreamWriter
        Public streamr As StreamReader
        ''' <summary>
        ''' Display name taken from the 'numbers' section at login. Every targeted command finds
        ''' connections by comparing this to a nick, and root holds one of these values.
        ''' </summary>
        Public nick As String
        Public nickshort As String
        ''' <summary>
        ''' Account key from the login line, with any leading V removed. It is the key into every
        ''' per-user INI section, such as 'bann', 'online', 'play', 'admin' and 'prefix'.
        ''' </summary>
        Public number As String
        ''' <summary>
        ''' Client version from the login line. It is compared with versions/latest to decide
        ''' whether the update offer is sent.
        ''' </summary>
        Public version As String
        ''' <summary>
        ''' Hash text exactly as the client sent it; it is compared once during login.
        ''' </summary>
        Public password As String
        ''' <summary>
        ''' Permission group name read from the 'admin' section at login, which isAllowed matches
        ''' against a section name of the permissions file. A later $pex group change does not alter
        ''' it for an open connection.
        ''' </summary>
        Public group As String
        ''' <summary>
        ''' True when the login number carried a leading V. Such a login is not announced to the
        ''' other users.
        ''' </summary>
        Public vanished As Boolean
        Public cid As String
    End Structure

    ''' <summary>
    ''' Replaced by every accepted socket in Main3's loop. The Catch and the rejection branches
    ''' there close the client that was accepted last, which is the one being handled, because
    ''' accepting is sequential.
    ''' </summary>
    Private client As New TcpClient
    ''' <summary>
    ''' Listens on every local interface, port 41100.
    ''' </summary>
    Private ipendpoint As New IPEndPoint(IPAddress.Any, 41100)
    Private server As TcpListener
    ' Replaced under listlock, never changed in place, so a loop on another thread keeps its own list.
    Private list As New List(Of Connection)
    ''' <summary>
    ''' Serialises only the replacements of list, so two joins, or a join and a leave, cannot lose
    ''' each other's change. Readers iterate whatever list reference they read, without taking it.
    ''' </summary>
    Private listlock As New Object
    Private list2 As New List(Of NewConnection)
    ''' <summary>
    ''' numberlist and nicklist are filled side by side from the 'numbers' section, so index i of
    ''' each belongs to the same account. numberlist decides at login whether a number exists at
    ''' all, and nicklist gives the position used to pick a color.
    ''' </summary>
    Private numberlist As New List(Of String)
    Private nicklist As New List(Of String)
    ''' <summary>
    ''' Colors in the order of the 'color' section. Chat lines pick
    ''' colorlist(nicklist.IndexOf(nick)), so this relies on the 'color' entries following the same
    ''' order as the 'numbers' entries. It is rebuilt by the console's /reload and by $pex color.
    ''' </summary>
    Private colorlist As New List(Of String)
    Private prefixlist As New List(Of String)
    ''' <summary>
    ''' Every SendToMonitor message, in order. The whole list is replayed to account 0000 at each of
    ''' its logins and is never trimmed.
    ''' </summary>
    Private protocol As New List(Of String)
    ''' <summary>
    ''' Games of the --slf| commands, matched by their three-character id. Games are added here but
    ''' never removed.
    ''' </summary>
    Private SLFGames As New List(Of SLF)
    ''' <summary>
    ''' One spam detector per nick, created at a login that is not banned. A line from a user is
    ''' processed only inside the loop over a detector that regards that user.
    ''' </summary>
    Private Detectors As New List(Of SpamDetector.Detector)
    ''' <summary>
    ''' Download text from the last authorized update§ command. It is sent together with udesc to
    ''' clients whose version differs from versions/latest.
    ''' </summary>
    Private update As String = String.Empty
    ''' <summary>
    ''' Path of the user INI file, and the target of every userini.Save. Pfad2 is the permissions
    ''' file, which is only ever read.
    ''' </summary>
    Private Pfad As String
    Private Pfad2 As String
    ''' <summary>
    ''' True only when both paths came from the command line, which skips the interactive prompts.
    ''' </summary>
    Private usingparams As Boolean
    ''' <summary>
    ''' Update description set by updatedescription§. It is sent as the middle field of
    ''' 'update§description§text'.
    ''' </summary>
    Private udesc As String
    ''' <summary>
    ''' One Usergroup per section of the permissions file, built once by getAllGroups. isAllowed
    ''' searches it by name.
    ''' </summary>
    Private groups As New List(Of Usergroup)

    ''' <summary>
    ''' Nick of the session root. It is empty until a member of a *** group sends /imtheroot, and
    ''' empty again after the console's /clearroot. That nick is exempt from spam muting, cannot be
    ''' muted, banned or kicked, and alone may use /closeall, /sd and $pex group.
    ''' </summary>
    Private root As String
    ''' <summary>
    ''' In-memory user database. Changes such as bans and online flags reach the disk only when some
    ''' path calls userini.Save(Pfad): the console commands /shutdown, /setoffline and /save, the
    ''' client command /sd, and $pex group and $pex color.
    ''' </summary>
    Private userini As New IniFile
    ''' <summary>
    ''' Permissions file; each of its section names is a group.
    ''' </summary>
    Private permini As New IniFile


    ''' <summary>
    ''' These six values configure RijndaelSimple.Decrypt, which turns the stored 'user' entries
    ''' back into passwords. Main3 sets them before its accept loop, and both the login check and
    ''' AnswerPex depend on that.
    ''' </summary>
    Private passPhrase As String
    Private saltValue As String
    Private hashAlgorithm As String
    Private passwordIterations As Integer
    Private initVector As String
    Private keySize As Integer


    ''' <summary>
    ''' Hashes the UTF-8 bytes of input and writes each byte as two lowercase hex digits, so the
    ''' 16-byte MD5 result becomes a 32-character string. A byte of 10 becomes '0a', so leading
    ''' zeros are kept.
    ''' </summary>
    Function GetMd5Hash(ByVal md5Hash As MD5, ByVal input As String) As String

        Dim data As Byte() = md5Hash.ComputeHash(Encoding.UTF8.GetBytes(input))
        Dim sBuilder As New StringBuilder()
        Dim i As Integer
        For i = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next
        Return sBuilder.ToString()
    End Function


    ''' <summary>
    ''' Writes one line to every connection in the list snapshot that For Each reads at the start.
    ''' It skips those whose nick equals exclude and those whose account is 'True' in 'bann', so a
    ''' banned user who is still connected gets no broadcasts. A write failure on one client is
    ''' swallowed and the loop goes on, so one dead socket does not stop delivery to the rest.
    ''' </summary>
    Private Sub SendToAllClients(ByVal s As String, Optional ByVal exclude As String = "")
        For Each co As Connection In list
            If Not co.nick = exclude AndAlso userini.Sections("bann").KeyValues(co.number).Value <> "True" Then
                Try
                    co.streamw.WriteLine(s)
                    co.streamw.Flush()
                Catch
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the first connection in the current list with that exact nick. If none matches, the
    ''' function ends without a Return, which for this structure yields a Connection whose fields
    ''' are all Nothing.
    ''' </summary>
    Private Function GetConnection(ByVal _nick As String) As Connection
        For Each co As Connection In list
            If co.nick = _nick Then
                Return co
            End If
        Next
    End Function

    Private Sub SendToOneClient(ByVal Type As Integer, ByVal c As Connection, ByVal s As String, Optional ByVal sender As String = "")
        If Type = 0 Then
            Try
                c.streamw.WriteLine("/v" & s)
                c.streamw.Flush()
            Catch ex As Exception
            End Try
        End If
        If Type = 1 Then
            Try
                c.streamw.WriteLine("@" & s & "@" & sender)
                c.streamw.Flush()
            Catch ex As Exception
            End Try
        End If
        If Type = 2 Then
            Try
                c.streamw.WriteLine(s)
                c.streamw.Flush()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same three shapes as the Connection overload, written through the NewConnection's wStream
    ''' instead.
    ''' </summary>
    Private Sub SendToOneClient(ByVal Type As Integer, ByVal c As NewConnection, ByVal s As String, Optional ByVal sender As String = "")
        If Type = 0 Then
            Try
                c.wStream.WriteLine("/v" & s)
                c.wStream.Flush()
            Catch ex As Exception
            End Try
        End If
        If Type = 1 Then
            Try
                c.wStream.WriteLine("@" & s & "@" & sender)
                c.wStream.Flush()
            Catch ex As Exception
            End Try
        End If
        If Type = 2 Then
            Try
                c.wStream.WriteLine(s)
                c.wStream.Flush()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the user-file path from the first command-line argument and the permissions-file path
    ''' from the second. Index 0 is the program itself, so with no arguments args(1) throws, the
    ''' empty Catch swallows it, and usingparams keeps its default False. With only one argument,
    ''' Pfad is set but args(2) throws before usingparams becomes True, so Main3 still prompts for
    ''' both files.
    ''' </summary>
    Public Sub ExecuteParameter()
        Try
            Dim args() As String
            args = Environment.GetCommandLineArgs
            If args(1) <> Nothing Then
                Pfad = args(1)
                Pfad2 = args(2)
                usingparams = True
            Else
                usingparams = False
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Starts the server. It sets the decryption parameters, loads the two INI files, fills the
    ''' lookup lists and groups, and starts the console thread. It then accepts and checks clients
    ''' forever on the calling thread. Each client is handled until its listener starts before the
    ''' next AcceptTcpClient, so logins are processed strictly one after another.
    ''' </summary>
    Sub Main3()
        ' Must be set before any login, because the password check below decrypts the stored
        ' 'user' value with exactly these parameters.
        passPhrase = "<passphrase>"
        saltValue = "<salt>"
        hashAlgorithm = "SHA1"
        passwordIterations = 2
        initVector = "IV_PLACEHOLDER16"
        keySize = 256

        Console.Title = "S!Prisma Server V 3"
        Console.ForegroundColor = ConsoleColor.White
        ExecuteParameter()
        Dim userloaded = False
        ' Keeps asking until IO.File.Exists accepts the entered line as a path; only then is the
        ' file loaded.
        If usingparams = False Then
            While userloaded = False
                Console.WriteLine("Ziehen sie die Datei 'user.contoso' in dieses Fenster und drücken sie Enter")
                Pfad = Console.ReadLine()
                If IO.File.Exists(Pfad) Then
                    userini.LoadFile(Pfad)
                    userloaded = True
                    Console.Clear()
                    Console.ForegroundColor = ConsoleColor.Green
                    Console.WriteLine("[202] Accepted. " & "Die Userverwaltung verwendet " + Pfad + ".")
                    Console.ForegroundColor = ConsoleColor.White
                    Console.WriteLine()
                Else
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine("[404] Not Found. " & "Diese Datei existiert nicht.")
                    Console.ForegroundColor = ConsoleColor.White
                End If
            End While
        End If

        If usingparams = False Then
            Dim permloaded = False
            While permloaded = False
                Console.WriteLine("Ziehen sie die Datei 'permissions.contoso' in dieses Fenster und drücken sie Enter")
                Pfad2 = Console.ReadLine()
                If IO.File.Exists(Pfad2) Then
                    permini.LoadFile(Pfad2)
                    permloaded = True
                    Console.Clear()
                    Console.ForegroundColor = ConsoleColor.Green
                    Console.WriteLine("[202] Accepted. " & "Das Rechts-System verwendet " + Pfad2 + ".")
                    Console.ForegroundColor = ConsoleColor.White
                    Console.WriteLine()
                Else
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine("[404] Not Found. " & "Diese Datei existiert nicht.")
                    Console.ForegroundColor = ConsoleColor.White
                End If
            End While
        Else
            ' Paths from the command line are loaded without the File.Exists check that the
            ' prompts use.
            userini.LoadFile(Pfad)
            permini.LoadFile(Pfad2)
            Console.Clear()
            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine("[100] Continue. " & "Die Userverwaltung verwendet " + Pfad + ".")
            Console.ForegroundColor = ConsoleColor.White
            Console.WriteLine()
            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine("[100] Continue. " & "Das Rechts-System verwendet " + Pfad2 + ".")
            Console.ForegroundColor = ConsoleColor.White
            Console.WriteLine()
        End If

        ' The key is the account number and the value the nick, so numberlist(i) and nicklist(i)
        ' describe the same account. Login checks numberlist, and chat lines use positions in
        ' nicklist.
        For Each item As IniFileKeyValuePair In userini.Sections.Item("numbers").KeyValues
            nicklist.Add(item.Value)
            numberlist.Add(item.Key)
        Next
        ' Only the values are kept. Their positions must line up with nicklist for the color
        ' lookup on chat lines.
        For Each item As IniFileKeyValuePair In userini.Sections.Item("color").KeyValues
            colorlist.Add(item.Value)
        Next

        Console.Write("S!PrismaServer V 3 (c) CONTOSO - Status:")
        ' Only reports whether a network is available; the listener starts either way.
        If My.Computer.Network.IsAvailable Then
            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine(" [201] Created")
            Console.ForegroundColor = ConsoleColor.White
        Else
            Console.ForegroundColor = ConsoleColor.Red
            Console.WriteLine(" [500] Internel Error")
            Console.ForegroundColor = ConsoleColor.White
        End If
        ' The groups must exist before any isAllowed call, which happens as soon as the first user
        ' logs in.
        getAllGroups()
        Console.WriteLine()
        Console.WriteLine("<==== IP ====>")
        Console.ForegroundColor = ConsoleColor.Blue
        ' Shows the first IPv4 address of this host; IPv6 entries are passed over by the filter.
        Console.WriteLine(Dns.GetHostEntry(Dns.GetHostName).AddressList.ToList.Find(Function(ip As Net.IPAddress) ip.AddressFamily = Net.Sockets.AddressFamily.InterNetwork).ToString)
        Console.ForegroundColor = ConsoleColor.White
        Console.WriteLine("<============>")
        Console.WriteLine()

        server = New TcpListener(ipendpoint)
        server.Start()

        ' Console commands run on their own thread because the loop below blocks in
        ' AcceptTcpClient.
        Dim t As New Threading.Thread(AddressOf ListenToConsole)
        t.Start()

        ' Accept loop: one client at a time is read and checked, and is then either rejected or
        ' given its own listener thread.
        While True
            client = server.AcceptTcpClient()
            Dim c As New Connection
            c.stream = client.GetStream
            c.streamr = New StreamReader(c.stream)
            c.streamw = New StreamWriter(c.stream)
            Try
                ' A client that sends no login line holds up the next logins for 5 seconds at most.
                client.ReceiveTimeout = 5000
                ' The login line has the form number:password:version. 'V0042:HASH:3.1' gives
                ' number 0042, vanished True and version 3.1; a number without the leading
                ' upper-case V is taken as it is. Fewer than three colon-separated fields make an
                ' index throw, which lands in the Catch below.
                Dim nachricht = c.streamr.ReadLine
                If nachricht.Split(":"c)(0).StartsWith("V") Then
                    c.number = nachricht.Split(":"c)(0).Remove(0, 1)
                    c.vanished = True
                Else
                    c.number = nachricht.Split(":"c)(0)
                End If

                c.password = nachricht.Split(":"c)(1)
                c.version = nachricht.Split(":"c)(2)
                ' Sets the timeout back to 0, which means no limit, so the listener thread can
                ' wait as long as it needs for the user's next line.
                client.ReceiveTimeout = 0
            Catch
                ' Closed, silent or without a whole login line: only this connection ends.
                client.Close()
                Continue While
            End Try

            ' Unknown numbers and wrong passwords both get '/v/dex' and are closed, so the client
            ' cannot tell which check failed.
            If numberlist.Contains(c.number) Then
                Dim hashsystem As New SHA1CryptoServiceProvider
                ' The stored 'user' value is decrypted to the plain password and hashed with SHA1
                ' over its Encoding.Default bytes. BitConverter formats the hash as upper-case hex
                ' pairs joined by hyphens, and the client's field must match that text exactly.
                ' The 20-byte hash gives 40 hex digits plus 19 hyphens, 59 characters in all, such
                ' as 'A1-B2-...'.
                If c.password = BitConverter.ToString(hashsystem.ComputeHash(Text.Encoding.Default.GetBytes(RijndaelSimple.Decrypt(userini.Sections.Item("user").KeyValues.Item(c.number).Value, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)))) Then
                    c.nick = userini.Sections.Item("numbers").KeyValues.Item(c.number).Value
                    ' Only the exact text 'False' admits a normal login. Any other value, such as
                    ' 'True', takes the banned path below.
                    If userini.Sections.Item("bann").KeyValues.Item(c.number).Value = "False" Then
                        c.group = userini.Sections("admin").KeyValues(c.number).Value

                        ' A new list is built with c appended and then swapped in, so a thread
                        ' already iterating the old list is not disturbed.
                        SyncLock listlock
                            list = New List(Of Connection)(list) From {c}
                        End SyncLock
                        Console.ForegroundColor = ConsoleColor.Green
                        Console.WriteLine("[201] Created. " & c.nick & " (ID: " & c.number & ")")
                        Console.WriteLine("[+] " & c.nick & " has joined. (ID: " & c.number & ")")
                        Console.ForegroundColor = ConsoleColor.White
                        ' A vanished login is announced to nobody; only the user is told.
                        If Not c.vanished = True Then
                            SendToAllClients("WWW" & c.nick & " ist dem Chat beigetreten. (ID: " & c.number & ")")
                        Else
                            SendToOneClient(2, c, "[SERVER] You are vanished.")
                        End If

                        ' Confirms the login as '/v/success'. The next line tells the client, as
                        ' '/v/list/True' or '/v/list/False', whether its group holds LST.
                        SendToOneClient(0, c, "/success")
                        SendToOneClient(2, c, "/w Willkommen bei S!Prisma " & c.nick)
                        SendToOneClient(0, c, "/list/" & isAllowed("LST", c.group))
                        ' A detector is created every time but stored only when none exists for
                        ' this nick. A user whose detector survived a disconnect (groups with CMC
                        ' keep theirs) goes on with the old one and its last-message state.
                        Dim d As New SpamDetector.Detector(c.nick)
                        d.SetLast("")
                        If Not Detectors.Exists(Function(x) x.isRegarding(c.nick)) Then Detectors.Add(d)

                        ' Account 0000 receives the monitor lines. At login it gets every message
                        ' SendToMonitor has stored so far.
                        If c.number = "0000" Then
                            For Each item As String In protocol.ToArray()
                                SendToOneClient(2, c, item)
                            Next
                        End If
                        ' Marked online in memory only; the file keeps its old value until a save.
                        userini.Sections("online").KeyValues(c.number).Value = "True"

                        ' An outdated client is offered the current update when one has been set.
                        ' Otherwise the mismatch is only logged to the console and the monitor,
                        ' and the client stays connected.
                        If Not c.version = userini.Sections("versions").KeyValues("latest").Value Then
                            If update IsNot String.Empty Then
                                SendToOneClient(2, c, "update§" & udesc & "§" & update)
                            Else
                                Console.ForegroundColor = ConsoleColor.Red
                                Console.WriteLine("[505] Version Not Supported. " & c.nick & " (ID: " & c.number & ")")
                                Console.WriteLine("[426] Upgrade required.")
                                SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & c.nick & " (ID: " & c.number & ") >>> benutzt eine veraltete Version")
                                Console.ForegroundColor = ConsoleColor.White
                            End If
                        End If
                    Else
                        ' A banned user is still added to the list and gets a listener, but is
                        ' told '/v/bann'. SendToAllClients skips such users, and their listener
                        ' ignores every line except /brequest.
                        SyncLock listlock
                            list = New List(Of Connection)(list) From {c}
                        End SyncLock
                        Console.WriteLine("[423] Locked.")
                        Console.WriteLine("[444] No Response.")
                        Console.WriteLine(c.nick & " has tried to join. (ID: " & c.number & ")")
                        Report(c.nick & " has tried to join. (ID: " & c.number & ")")
                        SendToOneClient(0, c, "/success")
                        SendToOneClient(2, c, "/v/bann")
                    End If

                    ' The thread receives its own copy of c. That copy must stay equal to the list
                    ' entry, because the removal on disconnect compares by value.
                    Try
                        Dim Thread As New Thread(AddressOf ListenToConnection)
                        Thread.Start(c)
                    Catch ex As Exception
                        Console.ForegroundColor = ConsoleColor.Red
                        Console.WriteLine("[444] No Response.")
                        Console.WriteLine("[!] Somebody failed to join.")
                        Console.ForegroundColor = ConsoleColor.White
                    End Try
                Else
                    ' Wrong password: answered with '/v/dex' and closed without starting a
                    ' listener.
                    SendToOneClient(2, c, "/v/dex")
                    client.Close()
                End If
            Else
                SendToOneClient(2, c, "/v/dex")
                client.Close()
            End If
        End While
    End Sub

    ''' <summary>
    ''' Reads operator commands from the console forever. Any line that is not a known command is
    ''' broadcast to all clients that are not banned, as a server message. The state it changes
    ''' (online and play flags, root, colors) is the same in-memory data the client threads use.
    ''' </summary>
    Private Sub ListenToConsole()
        While True
            Dim s As String = Console.ReadLine
            ' /shutdown marks every account offline and not playing, and saves the user file. It
            ' then deletes the prismServer folder under the roaming application-data directory and
            ' ends the process with End, which stops all threads.
            If s = "/shutdown" Then
                For Each item As IniFileKeyValuePair In userini.Sections.Item("online").KeyValues
                    item.Value = "False"
                Next
                For Each item As IniFileKeyValuePair In userini.Sections.Item("play").KeyValues
                    item.Value = "False"
                Next
                Console.ForegroundColor = ConsoleColor.Green

                Console.WriteLine("[410] Gone.")
                Console.WriteLine("Alle User sind nun offline.")
                userini.Save(Pfad)
                Console.WriteLine("Die Userliste wurde unter " & Pfad & " gespeichert.")
                Console.ForegroundColor = ConsoleColor.White
                Console.WriteLine()

                IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\prismServer\", True)
                End
            ElseIf s = "/reload" Then
                ' /reload rebuilds the colors from the in-memory user data, not from disk, so it
                ' picks up only changes already made through this process.
                colorlist.Clear()
                For Each item As IniFileKeyValuePair In userini.Sections.Item("color").KeyValues
                    colorlist.Add(item.Value)
                Next

            ElseIf s = "/recover" Then
                ' /recover opens the current user's application-data folder with the shell's
                ' default handler.
                Process.Start(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
            ElseIf s = "/setoffline" Then
                ' /setoffline does the same reset and save as /shutdown but keeps the server
                ' running. Connected users stay connected even though the file now says they are
                ' offline.
                For Each item As IniFileKeyValuePair In userini.Sections.Item("online").KeyValues
                    item.Value = "False"
                Next
                For Each item As IniFileKeyValuePair In userini.Sections.Item("play").KeyValues
                    item.Value = "False"
                Next
                Console.ForegroundColor = ConsoleColor.Green

                Console.WriteLine("Alle User sind nun offline.")
                userini.Save(Pfad)
                Console.WriteLine("Die Userliste wurde unter " & Pfad & " gespeichert.")
                Console.ForegroundColor = ConsoleColor.White
                Console.WriteLine()
            ElseIf s = "/save" Then
                userini.Save(Pfad)
                Console.ForegroundColor = ConsoleColor.Green
                Console.WriteLine("Die Userliste wurde unter " & Pfad & " gespeichert.")
                Console.ForegroundColor = ConsoleColor.White
                Console.WriteLine()
            ElseIf s = "/clearroot" Then
                ' /clearroot frees the session-root slot, so the next /imtheroot from a member of
                ' a *** group succeeds.
                root = String.Empty
                Console.WriteLine("Root Cleared")
            ElseIf s = "/muteall" Then
                ' Sends the raw control line '/v/mute' and then a notice to every client that is
                ' not banned. No mute timer is told, and the server itself sends no later demute.
                SendToAllClients("/v/mute")
                SendToAllClients("You are muted by the server for maintenance. Please wait 1 Minute.")
            ElseIf s.StartsWith("/demute|") Then
                ' '/demute|Anna' sends the demute control line to every connection named Anna.
                Dim usr As String = s.Split("|"c)(1)
                For Each item As Connection In list
                    If item.nick = usr Then
                        SendToOneClient(2, item, vbCrLf & "/g[§] Demute from Server" & vbCrLf & "/v/demute")
                    End If
                Next
            ElseIf s = "/demuteall" Then
                SendToAllClients("/v/demute")
                SendToAllClients("You are demuted by the server. Thank you for your patience.")
            ElseIf s = "/list" Then
                ' /list numbers the online accounts from 1 and sends the list to all clients, not
                ' to the console. The nicks come from the 'numbers' section.
                SendToAllClients("[?] << USERLISTE START >>")
                Dim i As Integer = 1
                For Each item As IniFileKeyValuePair In userini.Sections.Item("online").KeyValues
                    If item.Value = "True" Then
                        SendToAllClients("[" & i & "] " & userini.Sections("numbers").KeyValues(item.Key).Value)
                        i += 1
                    End If
                Next
                SendToAllClients("[?] << USERLISTE ENDE >>")
                i = 1
            ElseIf s = "/time" Then
                SendToAllClients("[SERVER] Es ist " & Now.ToShortTimeString)
            Else
                ' Any other text, an empty line included, is broadcast as '[SERVER] Broadcast:
                ' text' and echoed in blue.
                SendToAllClients("[SERVER] Broadcast: " & s)
                Console.ForegroundColor = ConsoleColor.Blue
                Console.WriteLine("[302] Me: " & s)
                Console.ForegroundColor = ConsoleColor.White
            End If
        End While
    End Sub

    ''' <summary>
    ''' Runs on one thread per connection until reading fails. Each line is handled inside the loop
    ''' over detectors that regard this nick, so it is processed only when such a detector exists.
    ''' Spam is muted instead of relayed; other lines go through the command chain, where the order
    ''' matters because several checks are prefix matches. An error after a line was read skips just
    ''' that line; an error while reading removes the connection and ends the thread.
    ''' </summary>
    Private Sub ListenToConnection(ByVal con As Connection)
        While True
            ' Reset on each pass, so the Catch filter below sees Nothing whenever the failure
            ' happened in this ReadLine, not a line left over from an earlier pass.
            Dim s As String = Nothing
            Try
                ' At the end of the stream ReadLine gives Nothing, and s.Replace on the next line
                ' then throws, so a closed socket also takes the cleanup path.
                s = con.streamr.ReadLine
                ' Removes every '/bcast ' in the line, not just the leading one: '/bcast Hi /bcast
                ' x' becomes 'Hi x'.
                Dim bc As String = s.Replace("/bcast ", "")
                ' A banned user stays connected only to ask for the deban (/brequest) and to get /v/debann.
                If userini.Sections("bann").KeyValues(con.number).Value = "True" AndAlso s <> "/brequest" Then Continue While

                ' ToArray takes a snapshot, so detectors added or removed by other threads do not
                ' disturb this loop.
                For Each detector As SpamDetector.Detector In Detectors.ToArray()
                    If detector.isRegarding(con.nick) Then
                        ' Spam from the session root is neither relayed nor punished. For anyone
                        ' else the mute is announced, the sender gets '/v/mute', the mute timers
                        ' are told, and the line itself is dropped.
                        If detector.isSpam(s) Then
                            If con.nick = root Then
                            Else
                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & con.nick & "⁞" & " wurde wegen Spam gemutet")
                                Console.WriteLine("[421] Too Many.")
                                Console.WriteLine("[SERVER] Broadcast: " & con.nick & " wurde wegen Spam gemutet")
                                SendToOneClient(2, con, vbCrLf & "/r[!] Don't spam!" & vbCrLf & "/v/mute")
                                SendToAllMuteTimers(True, con.nick)
                            End If
                        Else
                            ' Game, file, update and status traffic is kept off the console log;
                            ' every other line is echoed in yellow.
                            If s.Contains("--lrace") OrElse s.Contains("--slf") Then
                            Else

                                If s.Contains("file§") OrElse s.Contains("update§") Then
                                Else
                                    If s.StartsWith("#") OrElse s.StartsWith("|state|") Then
                                    Else
                                        Console.ForegroundColor = ConsoleColor.Yellow
                                        Console.WriteLine("[302] " & con.nick & " : " & s)
                                    End If
                                End If
                            End If
                            Console.ForegroundColor = ConsoleColor.White

                            ' /closeall from the root hides every client; from anyone else it is
                            ' only reported to holders of NOT.
                            If s = "/closeall" Then
                                If con.nick = root Then
                                    SendToAllClients("/close")
                                    Report(vbCrLf & "[SERVER]: Benutzen sie bitte /vshow." & vbCrLf)
                                Else
                                    Report(vbCrLf & "[SERVER]: ᴧ₀" & con.nick & "⁞ " & "(ID: ᴧ₀" & con.number & "⁞) wollte alle Fenster schließen." & vbCrLf)
                                End If
                            ElseIf s.StartsWith("file§") Then
                                ' 'file§...' is relayed to all clients with the sender's nick
                                ' appended as a last § field.
                                SendToAllClients(s & "§" & con.nick)
                            ElseIf s = "getAllUser" Then

                                ' Builds two parallel lists: the nicks come from the keys of
                                ' 'names', and the states from 'online', keyed by number. The
                                ' states are 1 online, 2 playing, 5 banned and 0 anything else,
                                ' checked in that order, so an online banned account shows 1.
                                ' Pairing them by position relies on both sections listing the
                                ' accounts in the same order, and empty keys are skipped in both.
                                Dim lonick As New List(Of String)
                                For Each item As IniFileKeyValuePair In userini.Sections.Item("names").KeyValues
                                    If Not item.Key = String.Empty Then
                                        lonick.Add(item.Key)
                                    End If
                                Next

                                Dim lostates As New List(Of Integer)
                                For Each item As IniFileKeyValuePair In userini.Sections.Item("online").KeyValues
                                    If Not item.Key = String.Empty Then
                                        If item.Value = "True" Then
                                            lostates.Add(1)
                                        Else
                                            If userini.Sections("play").KeyValues(item.Key).Value = "True" Then
                                                lostates.Add(2)
                                            Else
                                                If userini.Sections("bann").KeyValues(item.Key).Value = "True" Then
                                                    lostates.Add(5)
                                                Else
                                                    lostates.Add(0)
                                                End If
                                            End If
                                        End If
                                    End If
                                Next

                                Dim names As String = String.Empty
                                For Each item As String In lonick
                                    names &= ("§" & item)
                                Next
                                ' Sent as 'setNames§Anna§Bob' and then 'setStates§1§0'. Each list
                                ' starts with §, so splitting on § yields an empty first field.
                                SendToOneClient(2, con, "setNames" & names)

                                Dim statesSend As String = String.Empty
                                For Each item As Integer In lostates
                                    statesSend &= "§" & item
                                Next
                                SendToOneClient(2, con, "setStates" & statesSend)
                            ElseIf s.StartsWith("updatedescription§") Then
                                ' Only a group whose permissions include *** (and not !***) may
                                ' set the description; anyone else is ignored without a reply.
                                If isAllowed("***", con.group) Then udesc = s.Split("§"c)(1)
                            ElseIf s.StartsWith("update§") Then
                                If Not isAllowed("***", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use update")
                                Else
                                    ' Stores the text after 'update§' as the update and pushes
                                    ' 'update§description§text' to every connected client whose
                                    ' version differs from versions/latest. Banned clients are
                                    ' included, because this loop does not go through
                                    ' SendToAllClients.
                                    update = s.Split("§"c)(1)
                                    SendToOneClient(2, con, "updatesuccess")

                                    For Each item As Connection In list
                                        If Not item.version = userini.Sections("versions").KeyValues("latest").Value Then
                                            SendToOneClient(2, item, "update§" & udesc & "§" & update)
                                        End If
                                    Next
                                End If

                            ElseIf s.StartsWith("/r") Then
                                ' The color commands need a space after the two-letter tag: '/r
                                ' Hallo' from Anna is relayed as '/rAnna [12:00]: Hallo'. A bare
                                ' '/r' makes Remove(0, 3) throw, and the line is skipped. The /y
                                ' and /g branches follow the same pattern, and so do <b> and <i>,
                                ' with four characters removed.
                                If Not isAllowed("RED", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /r")
                                Else
                                    Console.WriteLine(con.nick & ": " & s)
                                    SendToAllClients("/r" & con.nick & " [" & Now.ToShortTimeString & "]: " & s.Remove(0, 3))
                                End If
                            ElseIf s.StartsWith("/y") Then
                                If Not isAllowed("YEL", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /y")
                                Else
                                    Console.WriteLine(con.nick & ": " & s)
                                    SendToAllClients("/y" & con.nick & " [" & Now.ToShortTimeString & "]: " & s.Remove(0, 3))
                                End If
                            ElseIf s.StartsWith("<b>") Then
                                If Not isAllowed("BOL", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use <b>")
                                Else
                                    Console.WriteLine(con.nick & ": " & s)
                                    SendToAllClients("<b>" & con.nick & " [" & Now.ToShortTimeString & "]: " & s.Remove(0, 4))
                                End If
                            ElseIf s.StartsWith("<i>") Then
                                If Not isAllowed("ITA", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use <i>")
                                Else
                                    Console.WriteLine(con.nick & ": " & s)
                                    SendToAllClients("<i>" & con.nick & " [" & Now.ToShortTimeString & "]: " & s.Remove(0, 4))
                                End If
                            ElseIf s.StartsWith("/g") Then
                                If Not isAllowed("GRE", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /g")
                                Else
                                    Console.WriteLine(con.nick & ": " & s)
                                    SendToAllClients("/g" & con.nick & " [" & Now.ToShortTimeString & "]: " & s.Remove(0, 3))
                                End If
                            ElseIf s.StartsWith("/bcast") Then
                                If Not isAllowed("BCA", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /bcast")
                                Else
                                    ' Relays bc, the line with every '/bcast ' removed, as a
                                    ' server broadcast to the console and to all clients.
                                    Console.WriteLine("[SERVER] Broadcast: " & bc)
                                    SendToAllClients("[SERVER] Broadcast: " & bc)
                                End If
                            ElseIf s = "/clsall" Then
                                If Not isAllowed("CLS", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /clsall")
                                Else
                                    ' Makes every client that is not banned clear its history
                                    ' through '/cls'.
                                    SendToAllClients("/cls")
                                End If
                            ElseIf s = "/detect" Then
                                If Not isAllowed("DCT", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /detect")
                                Else
                                    ' Turns off only the sender's own detector through Deactivate
                                    ' and confirms; no other user is affected.
                                    For Each item As SpamDetector.Detector In Detectors
                                        If item.isRegarding(con.nick) Then
                                            item.Deactivate()
                                            SendToOneClient(2, con, "[DETECT] You deactivated your detector.")
                                        End If
                                    Next
                                End If
                            ElseIf s = "/?" Then
                                If Not isAllowed("HEL", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /?")
                                Else
                                    ' The fixed help text goes to the sender only.
                                    SendToOneClient(2, con, vbCrLf & "[?]: /bcast [TEXT]: Schreibt als Server" & vbCrLf & "[?]: /clsall: Löscht den Verlauf" & vbCrLf & "[?]: /closeall: Versteckt alle Clients" & vbCrLf & "[?]: /?: Ruft alle Befehle ab" & vbCrLf & "[?]: /r [TEXT]: Schreibt rot" & vbCrLf & "[?]: /y [TEXT]: Schreibt gelb" & vbCrLf & "[?]: /g [TEXT]: Schreibt grün" & vbCrLf & "[?]: /mute [USER]: Mutet [USER] für 1 Min" & vbCrLf & "[?]: /kick [USER]: Kickt [USER]" & vbCrLf & "[?]: /warn [USER]: Verwarnt [USER]" & vbCrLf & "[?]: \pn: PN" & vbCrLf & "[?] /who: Listet die User die Online sind" & vbCrLf & "[?] <b> [TEXT]: Schreibt Fett" & vbCrLf & "[?] <i> [TEXT]: Schreibt Schräg" & vbCrLf)
                                End If
                            ElseIf s = "/who" Then
                                ' Same listing as the console's /list, but any user can trigger
                                ' it, and it still goes to every client.
                                Console.WriteLine("[200] OK.")
                                SendToAllClients("[?] << USERLISTE START >>")
                                Dim i As Integer = 1
                                For Each item As IniFileKeyValuePair In userini.Sections.Item("online").KeyValues
                                    If item.Value = "True" Then
                                        SendToAllClients("[" & i & "] " & userini.Sections("numbers").KeyValues(item.Key).Value)
                                        i += 1
                                    End If
                                Next
                                SendToAllClients("[?] << USERLISTE ENDE >>")
                                i = 1
                            ElseIf s = "/imtheroot" Then
                                ' Only *** groups may claim the root, and the first claim wins.
                                ' Later claims are refused and reported to the current root.
                                If Not isAllowed("***", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /imtheroot")
                                ElseIf root = String.Empty Then
                                    Console.WriteLine("[200] OK.")
                                    SendToOneClient(2, con, "[SERVER] You are the session-root!")
                                    root = con.nick
                                Else
                                    SendToOneClient(2, con, "[SERVER] Session-root already exists!")
                                    For Each item As Connection In list
                                        If item.nick = root Then
                                            SendToOneClient(2, item, "[SERVER] " & con.nick & " tried to became the session-root.")
                                        End If
                                    Next
                                End If
                            ElseIf s.StartsWith("/imabot") Then
                                ' '/imabot|user|version|text' is relayed as a chat line under
                                ' whatever user name the sender supplies. Any connection may send
                                ' it.
                                Dim user As String = s.Split("|"c)(1)
                                Dim version As String = s.Split("|"c)(2)
                                Dim text As String = s.Split("|"c)(3)
                                Console.WriteLine(con.nick & ": " & s)
                                SendToAllClients("!§" & user & "§" & version & "§ [" & Now.ToShortTimeString & "]: " & text)

                            ElseIf s.StartsWith("/lbalken|") Then
                                ' '/lbalken|Bob' challenges Bob; the 9-character prefix is cut
                                ' off, and a challenge against oneself is refused. If Bob's 'play'
                                ' flag, found through 'names' to his number, is 'False', both
                                ' players are told their opponent and both flags become 'True'.
                                ' Nothing is sent when no connection is named Bob.
                                Dim enemy As String = s.Remove(0, 9)
                                If enemy = con.nick Then
                                    Console.WriteLine("[409] Conflict.")
                                    SendToOneClient(2, con, "/msg|Error|Fehler|Du kannst nicht gegen dich selber spielen!")
                                Else
                                    For Each item As Connection In list
                                        If item.nick = enemy Then
                                            If userini.Sections("play").KeyValues(userini.Sections("names").KeyValues(enemy).Value).Value = "False" Then
                                                SendToOneClient(2, item, "//lbalken|" & con.nick)
                                                SendToOneClient(2, con, "//lbalken|" & enemy)
                                                SendToAllClients("[GAME] ᴧ₀" & con.nick & "⁞ spielt Ladebalkenrennen gegen ᴧ₀" & enemy & "⁞")
                                                userini.Sections("play").KeyValues(con.number).Value = "True"
                                                userini.Sections("play").KeyValues(userini.Sections("names").KeyValues(enemy).Value).Value = "True"
                                            Else
                                                SendToOneClient(2, con, "/msg|Error|Fehler|" & enemy & " spielt gerade!")
                                            End If
                                        End If
                                    Next
                                End If
                            ElseIf s = "stoppedplay" Then
                                ' Clears only the sender's 'play' flag and announces '[UNGAME]
                                ' nick' to all clients.
                                userini.Sections("play").KeyValues(con.number).Value = "False"
                                SendToAllClients("[UNGAME] " & con.nick)
                            ElseIf s.StartsWith("--lrace") Then
                                ' '--lrace|Bob|3' forwards level 3 to Bob. The level goes through
                                ' an implicit Integer conversion, so text that is not a number
                                ' throws and the line is skipped.
                                Dim destuser As String = s.Split("|"c)(1)
                                Dim level As Integer = s.Split("|"c)(2)
                                For Each item As Connection In list
                                    If item.nick = destuser Then
                                        SendToOneClient(2, item, "--lrace|" & level)
                                    End If
                                Next

                            ElseIf s.StartsWith("--slf|") Then

                                ' Expects '--slf|' followed by a three-character game id, one
                                ' separator and the instruction. For '--slf|A12|CREATE|3', the
                                ' rest is 'A12|CREATE|3', id keeps its first three characters
                                ' 'A12', and instrukt starts at index 4: 'CREATE|3'.
                                Dim withoutinstrukt As String = s.Remove(0, 6)
                                Dim id As String = withoutinstrukt.Remove(3, withoutinstrukt.Length - 3)
                                Dim instrukt As String = withoutinstrukt.Remove(0, 4)
                                If instrukt.StartsWith("CREATE|") Then
                                    ' CREATE starts a game with the sender as creator and first
                                    ' member. The id is not checked for duplicates, so later
                                    ' instructions act on every game that shares it.
                                    Dim rounds As Integer = Integer.Parse(instrukt.Remove(0, 7))
                                    Dim slf As New SLF(con.nick, id, rounds)
                                    SLFGames.Add(slf)
                                    Console.WriteLine(con.nick & " created " & slf.Identifier)
                                    slf.User.Add(con.nick)
                                ElseIf instrukt = "JOIN" Then
                                    ' A user can join only before START; the joiner learns the
                                    ' round count as '--slf|ROUNDS|n'.
                                    For Each item As SLF In SLFGames
                                        If item.Identifier = id Then
                                            If item.Running = False Then
                                                item.User.Add(con.nick)
                                                SendToOneClient(2, con, "--slf|ROUNDS|" & item.Rounds)
                                                Console.WriteLine(con.nick & " joined " & item.Identifier)
                                            Else
                                            End If
                                        End If
                                    Next
                                ElseIf instrukt.StartsWith("VAL|") Then
                                    ' 'VAL|word' passes the text after the tag to SetWord for the
                                    ' sender.
                                    For Each item As SLF In SLFGames
                                        If item.Identifier = id Then
                                            item.SetWord(con.nick, instrukt.Remove(0, 4))
                                        End If
                                    Next
                                ElseIf instrukt = "CALC" Then
                                    For Each item As SLF In SLFGames
                                        If item.Identifier = id Then
                                            item.SendPoints()
                                        End If

                                    Next
                                ElseIf instrukt.StartsWith("NEXT|") Then
                                    For Each item As SLF In SLFGames
                                        If item.Identifier = id Then
                                            Try
                                                ' NEXT carries three '|' fields after the tag. A
                                                ' failure inside SendRound is printed to the console
                                                ' instead of the line being skipped silently.
                                                item.SendRound(instrukt.Split("|"c)(1), instrukt.Split("|"c)(2), instrukt.Split("|"c)(3))
                                            Catch ex As Exception
                                                Console.WriteLine(ex.Message)
                                                If ex.InnerException IsNot Nothing Then
                                                    Console.WriteLine(ex.InnerException.Message)
                                                End If
                                            End Try
                                        End If
                                    Next
                                ElseIf instrukt = "START" Then
                                    ' START marks the game running even with a single member,
                                    ' which stops further joins. It broadcasts
                                    ' '--slf|START|§Anna§Bob' only when at least two members have
                                    ' joined.
                                    For Each item As SLF In SLFGames.Where(Function(g) g.Identifier = id)
                                        item.Running = True
                                        If item.User.Count > 1 Then
                                            Dim sended As String = String.Empty
                                            For Each u As String In item.User
                                                sended &= "§" & u
                                            Next
                                            Console.WriteLine("--slf|START|" & sended)
                                            SendToAllClients("--slf|START|" & sended)
                                        End If
                                    Next
                                End If

                            ElseIf s.StartsWith("$pex") Then
                                ' '$pex ' is five characters long, so pex holds the subcommand,
                                ' such as 'infobyname Anna'. The PEX check comes before any
                                ' subcommand runs.
                                Dim pex As String = s.Remove(0, 5)
                                If Not isAllowed("PEX", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use $pex")
                                ElseIf pex.StartsWith("infobyname") Then
                                    Dim targetuser As String = pex.Remove(0, 11)
                                    Dim id As String = userini.Sections("names").KeyValues(targetuser).Value
                                    If con.nick = "root" Then
                                        AnswerPex(con.nick, "Info", targetuser, userini.Sections("names").KeyValues(targetuser).Value, userini.Sections("user").KeyValues(id).Value, userini.Sections("admin").KeyValues(id).Value, userini.Sections("color").KeyValues(id).Value)
                                    Else
                                        AnswerPex(con.nick, "Info", targetuser, userini.Sections("names").KeyValues(targetuser).Value, "*", userini.Sections("admin").KeyValues(id).Value, userini.Sections("color").KeyValues(id).Value)
                                    End If

                                ElseIf pex.StartsWith("infobyid") Then
                                    ' 'infobyid 0042' drops 9 characters and works the same way,
                                    ' starting from the number.
                                    Dim targetid As String = pex.Remove(0, 9)
                                    If con.nick = "root" Then
                                        AnswerPex(con.nick, "Info", userini.Sections("numbers").KeyValues(targetid).Value, targetid, userini.Sections("user").KeyValues(targetid).Value, userini.Sections("admin").KeyValues(targetid).Value, userini.Sections("color").KeyValues(targetid).Value)
                                    Else
                                        AnswerPex(con.nick, "Info", userini.Sections("numbers").KeyValues(targetid).Value, targetid, "*", userini.Sections("admin").KeyValues(targetid).Value, userini.Sections("color").KeyValues(targetid).Value)
                                    End If

                                ElseIf pex.StartsWith("group") Then
                                    ' 'group 0042 Mods' is split on spaces. Account 0001 cannot be
                                    ' changed, only the session root may change the others, and
                                    ' the file is saved at once. An open connection of that
                                    ' account keeps its old group until it logs in again, because
                                    ' its Connection copy is not updated.
                                    Dim targetid As String = pex.Split(" "c)(1)
                                    If Not targetid = "0001" Then
                                        If con.nick = root Then
                                            userini.Sections("admin").KeyValues(targetid).Value = pex.Split(" "c)(2)
                                            userini.Save(Pfad)
                                            AnswerPex(con.nick, "Group", userini.Sections("numbers").KeyValues(targetid).Value, targetid, "", userini.Sections("admin").KeyValues(targetid).Value, "")
                                        End If
                                    End If
                                ElseIf pex.StartsWith("color") Then
                                    ' 'color 0042 red' needs only PEX. It saves the file and
                                    ' rebuilds colorlist, so the new color applies from the next
                                    ' chat line.
                                    Dim targetid As String = pex.Split(" "c)(1)
                                    userini.Sections("color").KeyValues(targetid).Value = pex.Split(" "c)(2)
                                    userini.Save(Pfad)
                                    colorlist.Clear()
                                    For Each item As IniFileKeyValuePair In userini.Sections.Item("color").KeyValues
                                        colorlist.Add(item.Value)
                                    Next

                                    AnswerPex(con.nick, "Color", userini.Sections("numbers").KeyValues(targetid).Value, targetid, "", "", userini.Sections("color").KeyValues(targetid).Value)
                                End If

                            ElseIf s = "/mrequest" Then
                                ' Requests for demute and deban are only reported to holders of
                                ' NOT; nothing changes automatically.
                                Report("[REQUEST]: " & con.nick & " (ID: " & con.number & ") asked for demute.")
                            ElseIf s = "/brequest" Then
                                Report("[REQUEST]: " & con.nick & " (ID: " & con.number & ") asked for deban.")

                            ElseIf s = "/pex" Then
                                ' Answers 'openpex' to holders of PEX; anyone else is refused and
                                ' reported.
                                If isAllowed("PEX", con.group) Then
                                    SendToOneClient(2, con, "openpex")
                                Else
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /pex")
                                End If

                            ElseIf s.StartsWith("/msg") Then
                                ' '/msg|Bob|type|title|text' is forwarded to Bob with its fields
                                ' in the same order. Fewer than five fields make an index throw,
                                ' and the line is skipped.
                                If Not isAllowed("MSG", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /msg")
                                Else
                                    Dim goal As String = s.Split("|"c)(1)
                                    Dim type As String = s.Split("|"c)(2)
                                    Dim title As String = s.Split("|"c)(3)
                                    Dim content As String = s.Split("|"c)(4)
                                    For Each item As Connection In list
                                        If item.nick = goal Then
                                            SendToOneClient(2, item, "/msg|" & type & "|" & title & "|" & content)
                                        End If
                                    Next
                                End If
                            ElseIf s.StartsWith("/mute") Then
                                ' '/mute Bob' cuts six characters. The session root cannot be
                                ' muted, and the refusal goes to the sender only. Otherwise Bob
                                ' gets '/v/mute' and the holders of MTR get a new mute entry.
                                Dim target As String = s.Remove(0, 6)
                                If Not isAllowed("MUT", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /mute")
                                Else
                                    For Each item As Connection In list
                                        If item.nick = target Then
                                            If target = root Then
                                                Console.WriteLine("[423] Locked.")
                                                SendToOneClient(2, con, "/r[§]: This user could not be muted.")
                                            Else
                                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & target & "⁞ wurde für 1 Min gemutet")
                                                Console.WriteLine("[SERVER] Broadcast: " & target & " wurde für 1 Min gemutet")
                                                SendToOneClient(2, item, "/v/mute")
                                                SendToAllMuteTimers(True, target)
                                            End If
                                        End If
                                    Next
                                End If

                            ElseIf s.StartsWith("/bann") Then
                                ' '/bann Bob|reason' keeps only the part before the first '|'. Bob
                                ' is told '/v/bann', and his 'bann' entry, found through 'names',
                                ' becomes 'True' in memory. From then on broadcasts skip him and
                                ' his listener ignores his lines except /brequest. Attempts on the
                                ' root are refused and reported to the root.
                                Dim target As String = s.Remove(0, 6).Split("|"c)(0)
                                If Not isAllowed("BAN", con.group) Then
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /bann")
                                Else
                                    If target = root Then
                                        Console.WriteLine("[423] Locked.")
                                        SendToOneClient(2, con, "/r[§]: This user could not be banned.")
                                        For Each item As Connection In list
                                            If item.nick = root Then
                                                SendToOneClient(2, item, "[SERVER] " & con.nick & " tried to bann you.")
                                            End If
                                        Next
                                    Else
                                        For Each item As Connection In list
                                            If item.nick = target Then
                                                SendToOneClient(2, item, "/v/bann")
                                            End If
                                        Next
                                        SendToAllClients("[SERVER] Broadcast: ᴧ₀" & target & "⁞ wurde gebannt")
                                        Console.WriteLine("[SERVER] Broadcast: " & target & " wurde gebannt")
                                        userini.Sections.Item("bann").KeyValues(userini.Sections("names").KeyValues(target).Value).Value = "True"
                                    End If
                                End If

                            ElseIf s = "|active|" Then
                                ' Announces that the sender is back and tells the holders of MTR
                                ' to drop its mute entry.
                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & con.nick & "⁞ ist wieder da.")
                                Console.WriteLine("[SERVER] Broadcast: " & con.nick & " ist wieder da.")
                                SendToAllMuteTimers(False, con.nick)
                            ElseIf s.StartsWith("|state|") Then
                                ' '|state|away' splits into '', 'state' and 'away', so
                                ' '#Anna#away' is broadcast.
                                SendToAllClients("#" & con.nick & "#" & s.Split("|"c)(2))
                            ElseIf s.StartsWith("#") Then
                                ' '#Bob#text' splits into '', 'Bob' and 'text'; Bob and the sender
                                ' both get '#Bob#text'.
                                For Each item As Connection In list
                                    If item.nick = s.Split("#"c)(1) Then
                                        SendToOneClient(2, item, "#" & item.nick & "#" & s.Split("#"c)(2))
                                        SendToOneClient(2, con, "#" & item.nick & "#" & s.Split("#"c)(2))
                                    End If
                                Next
                            ElseIf s.StartsWith("/kick") Then
                                ' '/kick Bob' cuts six characters. Only a connection with that
                                ' nick is announced and sent '/v/kick', so an unknown name
                                ' produces no output at all. The root cannot be kicked.
                                Dim target As String = s.Remove(0, 6)
                                If Not isAllowed("KCK", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /kick")
                                Else
                                    If target = root Then
                                        Console.WriteLine("[423] Locked.")
                                        SendToOneClient(2, con, "/r[§]: This user could not be kicked.")
                                        For Each item As Connection In list
                                            If item.nick = root Then
                                                SendToOneClient(2, item, "[SERVER] ᴧ₀" & con.nick & "⁞ tried to kick you.")
                                            End If
                                        Next
                                    Else
                                        For Each item As Connection In list
                                            If item.nick = target Then
                                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & target & "⁞ wurde gekickt")
                                                Console.WriteLine("[SERVER] Broadcast: " & target & " wurde gekickt")
                                                SendToOneClient(2, item, "/v/kick")
                                            End If
                                        Next
                                    End If
                                End If

                            ElseIf s = "/sd" Then
                                ' /sd from the root resets the online and play flags, saves and
                                ' ends the process. Unlike the console's /shutdown, it leaves the
                                ' application-data folder in place. From anyone else it is only
                                ' reported.
                                If con.nick = root Then
                                    For Each item As IniFileKeyValuePair In userini.Sections.Item("online").KeyValues
                                        item.Value = "False"
                                    Next
                                    For Each item As IniFileKeyValuePair In userini.Sections.Item("play").KeyValues
                                        item.Value = "False"
                                    Next
                                    userini.Save(Pfad)
                                    End
                                Else
                                    Report(vbCrLf & "[SERVER]: ᴧ₀" & con.nick & "⁞ " & "(ID: ᴧ₀" & con.number & "⁞) wollte den Server beenden." & vbCrLf)
                                End If
                            ElseIf s.StartsWith("/-tipp") Then
                                ' Relayed to all clients unchanged.
                                SendToAllClients(s)
                            ElseIf s = "/vshow" Then
                                ' Any connection may broadcast '/v/show'; the report that
                                ' /closeall sends points to this command.
                                SendToAllClients("/v/show")
                            ElseIf s = "getUsers" Then
                                ' Answers the sender alone with 'setUsers§Anna§Bob', the nicks of
                                ' the accounts marked online.
                                Dim allsended As String = String.Empty
                                For Each item As IniFileKeyValuePair In userini.Sections.Item("online").KeyValues
                                    If item.Value = "True" Then
                                        allsended &= "§" & userini.Sections("numbers").KeyValues(item.Key).Value
                                    End If
                                Next
                                Console.WriteLine("[200] OK.")
                                SendToOneClient(2, con, "setUsers" & allsended)
                            ElseIf s.StartsWith("/sudo") Then
                                ' '/sudo|Bob|/mute' runs a fixed action on Bob on the sender's
                                ' authority. Target and action are split before the permission
                                ' check, so a line with too few fields is skipped even for holders
                                ' of SUD. An unknown action does nothing, and nothing happens
                                ' unless Bob is connected.
                                Dim target As String = s.Split("|"c)(1)
                                Dim msg As String = s.Split("|"c)(2)
                                If Not isAllowed("SUD", con.group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /sudo")
                                Else

                                    For Each item As Connection In list
                                        If item.nick = target Then

                                            If msg.StartsWith("/bcast") Then
                                                ' '/bcast Hi' loses its seven-character '/bcast '
                                                ' and reaches Bob alone as '[SERVER]: Hi'.
                                                Dim message As String = msg.Remove(0, 7)
                                                For Each item1 As Connection In list
                                                    If item1.nick = target Then
                                                        SendToOneClient(2, item1, "[SERVER]: " & message)
                                                    End If
                                                Next
                                            ElseIf msg = "/spam" Then
                                                For Each item1 As Connection In list
                                                    If item1.nick = target Then
                                                        SendToAllClients("[SERVER] Broadcast: " & item1.nick & " wurde wegen Spam gemutet")
                                                        Console.WriteLine("[SERVER] Broadcast: " & item1.nick & " wurde wegen Spam gemutet")
                                                        SendToOneClient(2, item1, vbCrLf & "/r[!] Don't spam!" & vbCrLf & "/v/mute")
                                                        SendToAllMuteTimers(True, target)
                                                    End If
                                                Next
                                            ElseIf msg = "/mute" Then
                                                For Each item1 As Connection In list
                                                    If item1.nick = target Then
                                                        SendToAllClients("[SERVER] Broadcast: " & item1.nick & " wurde gemutet")
                                                        Console.WriteLine("[SERVER] Broadcast: " & item1.nick & " wurde gemutet")
                                                        SendToOneClient(2, item1, vbCrLf & "/r[!] PUNISHMENT [!]" & vbCrLf & "/v/mute")
                                                        SendToAllMuteTimers(True, target)
                                                    End If
                                                Next
                                            ElseIf msg = "/demute" Then
                                                For Each item1 As Connection In list
                                                    If item1.nick = target Then
                                                        SendToOneClient(2, item1, vbCrLf & "/g[§] Demute from " & con.nick & vbCrLf & "/v/demute")
                                                    End If
                                                Next
                                            ElseIf msg = "/debann" Then
                                                For Each item1 As Connection In list
                                                    If item1.nick = target Then
                                                        SendToOneClient(2, item1, vbCrLf & "/g[§] Deban from " & con.nick & vbCrLf & "/v/debann")
                                                    End If
                                                Next
                                                ' Announces the deban to all and clears Bob's 'bann'
                                                ' flag, found through 'names', in memory.
                                                SendToAllClients("[SERVER] Broadcast: " & target & " wurde entbannt.")
                                                userini.Sections.Item("bann").KeyValues(userini.Sections("names").KeyValues(target).Value).Value = "False"
                                            ElseIf msg = "/kick" Then
                                                For Each item1 As Connection In list
                                                    If item1.nick = target Then
                                                        SendToAllClients("[SERVER] Broadcast: " & target & " wurde gekickt")
                                                        Console.WriteLine("[SERVER] Broadcast: " & target & " wurde gekickt")
                                                        SendToOneClient(2, item1, "/v/kick")
                                                    End If
                                                Next
                                            ElseIf msg = "/?" Then
                                                For Each item1 As Connection In list
                                                    If item1.nick = target Then
                                                        SendToOneClient(2, item1, vbCrLf & "[SUDO] Command from " & con.nick, )
                                                        SendToOneClient(2, item1, vbCrLf & "[SUDO] /debann: Entbannt User" & vbCrLf & "[SUDO] /spam: Mutet User" & vbCrLf & "[SUDO] /bcast: Schreibt dem User als Server" & vbCrLf & "[SUDO] /mute: Wie /spam" & vbCrLf & "[SUDO] /demute: Demutet den User" & vbCrLf & "[SUDO] /?: Zeigt alle SUDO-Commands" & vbCrLf)
                                                    End If
                                                Next
                                            End If

                                        End If
                                    Next
                                End If


                            ElseIf s.StartsWith("/demute") Then
                                ' '/demute|Bob' needs DMT. It only tells Bob's client to unmute;
                                ' the mute timers are not told.
                                If isAllowed("DMT", con.group) Then
                                    For Each item As Connection In list
                                        If item.nick = s.Split("|"c)(1) Then
                                            SendToOneClient(2, item, vbCrLf & "/g[§] Demute from " & con.nick & vbCrLf & "/v/demute")
                                        End If
                                    Next
                                Else
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /demute")
                                End If
                            ElseIf s.StartsWith("/debann") Then
                                ' '/debann|Bob' needs DBN. Bob's flag is cleared even when he is
                                ' offline, because the flag update sits outside the connection
                                ' loop.
                                If isAllowed("DBN", con.group) Then
                                    For Each item As Connection In list
                                        If item.nick = s.Split("|"c)(1) Then
                                            SendToOneClient(2, item, vbCrLf & "/g[§] Deban from " & con.nick & vbCrLf & "/v/debann")
                                        End If
                                    Next
                                    SendToAllClients("[SERVER] Broadcast: ᴧ₀" & s.Split("|"c)(1) & "⁞" & " wurde entbannt.")
                                    userini.Sections.Item("bann").KeyValues(userini.Sections("names").KeyValues(s.Split("|"c)(1)).Value).Value = "False"
                                Else
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbCrLf & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.nick & " (ID: " & con.number & ") >>> " & s)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.nick & " (ID: " & con.number & ") tried to use /debann")
                                End If

                            ElseIf s.StartsWith("/flash|") Then
                                ' '/flash|Bob|text' reaches Bob as '/flash|text'; any connection
                                ' may send it.
                                Dim ziel As String = s.Split("|"c)(1)
                                Dim inhalt As String = s.Split("|"c)(2)
                                For Each item As Connection In list
                                    If item.nick = ziel Then
                                        SendToOneClient(2, item, "/flash|" & inhalt)
                                    End If
                                Next
                            ElseIf s.StartsWith("/mq|") Then
                                ' Every '%Me' in the line is replaced by the sender's nick before
                                ' broadcasting.
                                SendToAllClients(s.Replace("%Me", con.nick))

                            ElseIf s.StartsWith("@") Then
                                ' '@|Bob|Hi' sends Bob '/pn|Anna| [12:00]: Hi' and confirms to
                                ' Anna with '/apnsend|Bob| [12:00]: Hi'. When Bob is not
                                ' connected, nothing is sent, not even a confirmation.
                                Dim txt As String = s.Split("|"c)(2)
                                Dim an As String = s.Split("|"c)(1)
                                For Each item As Connection In list
                                    If item.nick = an Then
                                        SendToOneClient(2, item, "/pn|" & con.nick & "| [" & Now.ToShortTimeString & "]: " & txt)
                                        SendToOneClient(2, con, "/apnsend|" & an & "| [" & Now.ToShortTimeString & "]: " & txt)
                                    End If
                                Next

                            ElseIf s.StartsWith("/ipn ") Then
                                ' Works like the @ form once the five-character '/ipn ' is
                                ' removed, so '/ipn |Bob|Hi' splits into '', 'Bob' and 'Hi'. The
                                ' recipient's tag is '/ipn |'.
                                s = s.Remove(0, 5)
                                Dim txt As String = s.Split("|"c)(2)
                                Dim an As String = s.Split("|"c)(1)
                                For Each item As Connection In list
                                    If item.nick = an Then
                                        SendToOneClient(2, item, "/ipn |" & con.nick & "| [" & Now.ToShortTimeString & "]: " & txt)
                                        SendToOneClient(2, con, "/apnsend|" & an & "| [" & Now.ToShortTimeString & "]: " & txt)
                                    End If
                                Next

                            ElseIf s.StartsWith("/i ") Then
                                ' Important line: after '/i ' is cut off, it is broadcast as '/i
                                ' !§color§prefix§ [time]: text'. The color is picked by the
                                ' sender's position in nicklist, and the prefix comes from the
                                ' 'prefix' section.
                                Console.WriteLine("[IMPORTANT] " & con.nick & ": " & s)
                                SendToAllClients("/i !§" & colorlist(nicklist.IndexOf(con.nick)) & "§" & userini.Sections("prefix").KeyValues(con.number).Value & "§ [" & Now.ToShortTimeString & "]: " & s.Remove(0, 3))
                            Else
                                ' Plain chat. A nick missing from nicklist gives IndexOf -1,
                                ' colorlist(-1) throws, and the line is skipped.
                                Console.WriteLine(con.nick & ": " & s)
                                SendToAllClients("!§" & colorlist(nicklist.IndexOf(con.nick)) & "§" & userini.Sections("prefix").KeyValues(con.number).Value & "§ [" & Now.ToShortTimeString & "]: " & s)
                            End If
                        End If
                        ' Runs after the dispatch, spam or not, so the detector can compare the
                        ' next line with this one. It is skipped when the dispatch threw.
                        detector.SetLast(s)
                    End If
                Next
            Catch When s IsNot Nothing
                ' A line was read, so the connection is alive: a command with missing or unknown parts is skipped.
            Catch
                ' A filtered copy replaces the list. Equals on the structure compares field by
                ' field, so exactly the entries identical to this thread's copy are dropped.
                SyncLock listlock
                    list = list.Where(Function(x) Not x.Equals(con)).ToList()
                End SyncLock
                Console.ForegroundColor = ConsoleColor.Red
                Console.WriteLine("[410] Gone.")
                Console.WriteLine("[<] " & con.nick & " has left.")
                Console.ForegroundColor = ConsoleColor.White
                SendToAllClients("[<] ᴧ₀" & con.nick & "⁞" & " hat den Chat verlassen.")
                ' Only the in-memory flag changes; the file still says online until a save.
                userini.Sections("online").KeyValues(con.number).Value = "False"
                con.stream.Close()

                ' Groups with CMC keep their detector across reconnects, so their next login
                ' reuses it instead of the new one.
                If Not isAllowed("CMC", con.group) Then
                    For Each item As SpamDetector.Detector In Detectors.ToArray()
                        If item.isRegarding(con.nick) Then
                            Detectors.Remove(item)
                            Exit For
                        End If
                    Next
                End If
                ' Ends the thread; nothing else reads from this connection.
                Exit While
            End Try
        End While

    End Sub


    ''' <summary>
    ''' Sends a $pex answer to every connection with the destination nick. The password is decrypted
    ''' with the module's parameters unless it is '*', so an Info answer carries either plain text
    ''' or '*'. For an Info answer the format is '$pex info Anna/0042 pw Mods red'. Group and Color
    ''' answers send only the name and the changed value.
    ''' </summary>
    Public Sub AnswerPex(ByVal destinationuser As String, ByVal type As String, ByVal user As String, Optional ByVal id As String = "", Optional ByVal passwort As String = "", Optional ByVal group As String = "", Optional ByVal color As String = "")
        For Each item As Connection In list
            If item.nick = destinationuser Then

                If Not passwort = "*" Then
                    passwort = RijndaelSimple.Decrypt(passwort, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                Else

                End If
                Select Case type
                    Case "Info"
                        SendToOneClient(2, item, "$pex info " & user & "/" & id & " " & passwort & " " & group & " " & color)
                    Case "Group"
                        SendToOneClient(2, item, "$pex group " & user & " " & group)
                    Case "Color"
                        SendToOneClient(2, item, "$pex color " & user & " " & color)
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates one Usergroup per section of the permissions file, named after that section. It is
    ''' called once from Main3.
    ''' </summary>
    Public Sub getAllGroups()
        For Each group As INILib.IniFileSection In permini.Sections
            Dim g As New Usergroup(group.SectionName)
            groups.Add(g)
        Next
    End Sub
    ''' <summary>
    ''' The first group whose name equals usergroup decides. A group whose permissions contain ***
    ''' allows every command except one also listed as '!' plus the command, so '!BAN' denies BAN.
    ''' Any other group allows only the commands it contains. When no group has that name, the
    ''' function ends without a Return and yields False.
    ''' </summary>
    Public Function isAllowed(ByVal command As String, usergroup As String) As Boolean
        For Each item As Usergroup In groups
            If item.Name = usergroup Then
                If item.Permission.Contains("***") Then
                    If item.Permission.Contains("!" & command) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    If item.Permission.Contains(command) Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Sends the message to every connection whose group holds NOT; failed permission attempts and
    ''' join requests reach staff this way.
    ''' </summary>
    Public Sub Report(ByVal _Message As String)
        For Each item As Connection In list
            If isAllowed("NOT", item.group) Then
                SendToOneClient(2, item, _Message)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sends the message to every connection of account 0000. It also keeps the message in
    ''' protocol, so that account sees it again at its next login.
    ''' </summary>
    Public Sub SendToMonitor(ByVal _Message As String)
        For Each item As Connection In list
            If item.number = "0000" Then
                SendToOneClient(2, item, _Message)
            End If
        Next
        protocol.Add(_Message)
    End Sub

    ''' <summary>
    ''' Tells every holder of MTR about a mute change. Type 0 adds the '/v' prefix, so the lines
    ''' arrive as '/v/newmute/Anna' or '/v/delmute/Anna'.
    ''' </summary>
    Public Sub SendToAllMuteTimers(ByVal Mute As Boolean, ByVal Muteuser As String)
        Select Case Mute
            Case True
                For Each item As Connection In list
                    If isAllowed("MTR", item.group) Then
                        SendToOneClient(0, item, "/newmute/" & Muteuser)
                    End If
                Next
            Case False
                For Each item As Connection In list
                    If isAllowed("MTR", item.group) Then
                        SendToOneClient(0, item, "/delmute/" & Muteuser)
                    End If
                Next
        End Select

    End Sub

End Module
